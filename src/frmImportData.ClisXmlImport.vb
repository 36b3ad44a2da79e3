' Reads a customs container list XML file into three in-memory tables and binds them to the form's
' grids for review. The tables hold one header row per DocumentControl, one detail row per
' distinct container number from the GoodsShipment nodes, and one sub-detail row per
' ContainerDetail. Along the way the method checks ship agents against the shipagent table and
' inserts any that are missing. It also checks call signs against the callsign table and takes the
' XML user id from the active profile row. The grids are bound only at the very end, so an early
' exit on a missing required element leaves them unchanged, while agent inserts already issued
' remain. A wrong extension or a file without DocumentControl nodes shows a message and calls
' emtryGrid instead.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' checkFileT runs on the path first. The extension test then works on the path text alone.
    ''' HCLIS is filled from the DocumentControl nodes, and after that DCLIS and SCLIS are filled
    ''' together from the GoodsShipment nodes of the same loaded document.
    ''' </summary>
    Private Sub ImportCLIS_xml(ByVal path As String)

        checkFileT(path)

        Dim strtype As String
        Dim namefile As String
        ' Mid is 1-based and LastIndexOf is 0-based, so adding 2 starts just after the last dot.
        ' For "C:\in\list.xml" the dot is at index 10, so Mid starts at position 12 and gives
        ' "xml". With no dot, LastIndexOf returns -1, the whole path is taken, and the XML check
        ' then fails.
        strtype = Mid(path, path.LastIndexOf(".") + 2)
        namefile = Mid(path, path.LastIndexOf("\") + 2)

        ' UCase makes the comparison ignore case, so ".Xml" and ".XML" are accepted as well.
        If UCase(strtype) = "XML" Then

            Dim item, itemd As Xml.XmlNode
            Dim list As Xml.XmlNodeList
            Dim xmldoc As New System.Xml.XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched
            ' while it loads.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(path)

            ' A file counts as this layout only when its root is CustomsContainerList with at
            ' least one DocumentControl child. Anything else goes to the mismatch message further
            ' down.
            list = xmldoc.SelectNodes("/CustomsContainerList/DocumentControl")
            If list.Count > 0 Then

                Dim drow, drow_detail As DataRow
                Dim containerno As String
                Dim table_detail, table_detail_s As DataTable
                Dim Buydetail As String
                Dim table_head As DataTable
                Dim list_d, list_c, listcon As Xml.XmlNodeList
                Dim Count_detail As Integer
                Dim le_stdetail, lo_stdetail As Integer
                Dim Sqt, desti, msg2 As String
                Dim cmm As String
                Dim liscontainer() As DataRow
                Dim item_detail, item_weight, item_sdetail As Xml.XmlNodeList
                Dim itemc, itemagent, itemcon, itemcd, itemweight, itemsd As Object
                Dim list_math As String
                Dim ncode As String

                list_math = ""
                desti = ""
                msg2 = ""
                Sqt = ""

                ' The profile flagged '1' supplies the XML user id written into col8 of every
                ' header row. At least one such row must exist, because Rows(0) is read without a
                ' check. With several matching rows, the first one returned is used.
                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                Conn.CloseConnection(SqlConn)
                dt = ds.Tables("profile")
                ncode = dt.Rows(0)("xml_user_id").ToString()

                ' HCLIS has one row per DocumentControl, and every column is a string. By 0-based
                ' index: 0 is the voyage number, 1 the call sign, 2 the received control number, 4
                ' and 5 the ship agent tax number and branch, and 7 the profile user id. Indexes
                ' 3, 6, 8 and 9 start blank.
                table_head = New DataTable("HCLIS")
                table_head.Columns.Add("col1", Type.GetType("System.String"))
                table_head.Columns.Add("col2", Type.GetType("System.String"))
                table_head.Columns.Add("col3", Type.GetType("System.String"))
                table_head.Columns.Add("col4", Type.GetType("System.String"))
                table_head.Columns.Add("col5", Type.GetType("System.String"))
                table_head.Columns.Add("col6", Type.GetType("System.String"))
                table_head.Columns.Add("col7", Type.GetType("System.String"))
                table_head.Columns.Add("col8", Type.GetType("System.String"))
                table_head.Columns.Add("col9", Type.GetType("System.String"))
                table_head.Columns.Add("col10", Type.GetType("System.String"))


                ' DCLIS has one row per distinct container number. By index: 0 to 2 are container
                ' number, tax number and branch; 3 to 12 are ports, places, shed, stowage and
                ' second call sign and voyage. Then 13 to 23 are size/type code, action, status,
                ' type, material, reefer temperature and the five over-dimension values. Next, 24
                ' to 27 are e-seal, UN DG number, IMO class and commodity, 28 and 29 are weight
                ' and unit, 30 is the remark, 31 the last entry and 32 is blank.
                table_detail = New DataTable("DCLIS")
                table_detail.Columns.Add("col1", Type.GetType("System.String"))
                table_detail.Columns.Add("col2", Type.GetType("System.String"))
                table_detail.Columns.Add("col3", Type.GetType("System.String"))
                table_detail.Columns.Add("col4", Type.GetType("System.String"))
                table_detail.Columns.Add("col5", Type.GetType("System.String"))
                table_detail.Columns.Add("col6", Type.GetType("System.String"))
                table_detail.Columns.Add("col7", Type.GetType("System.String"))
                table_detail.Columns.Add("col8", Type.GetType("System.String"))
                table_detail.Columns.Add("col9", Type.GetType("System.String"))
                table_detail.Columns.Add("col10", Type.GetType("System.String"))
                table_detail.Columns.Add("col11", Type.GetType("System.String"))
                table_detail.Columns.Add("col12", Type.GetType("System.String"))
                table_detail.Columns.Add("col13", Type.GetType("System.String"))
                table_detail.Columns.Add("col14", Type.GetType("System.String"))
                table_detail.Columns.Add("col15", Type.GetType("System.String"))
                table_detail.Columns.Add("col16", Type.GetType("System.String"))
                table_detail.Columns.Add("col17", Type.GetType("System.String"))
                table_detail.Columns.Add("col18", Type.GetType("System.String"))
                table_detail.Columns.Add("col19", Type.GetType("System.String"))
                table_detail.Columns.Add("col20", Type.GetType("System.String"))
                table_detail.Columns.Add("col21", Type.GetType("System.String"))
                table_detail.Columns.Add("col22", Type.GetType("System.String"))
                table_detail.Columns.Add("col23", Type.GetType("System.String"))
                table_detail.Columns.Add("col24", Type.GetType("System.String"))
                table_detail.Columns.Add("col25", Type.GetType("System.String"))
                table_detail.Columns.Add("col26", Type.GetType("System.String"))
                table_detail.Columns.Add("col27", Type.GetType("System.String"))
                table_detail.Columns.Add("col28", Type.GetType("System.String"))
                table_detail.Columns.Add("col29", Type.GetType("System.String"))
                table_detail.Columns.Add("col30", Type.GetType("System.String"))
                table_detail.Columns.Add("col31", Type.GetType("System.String"))
                table_detail.Columns.Add("col32", Type.GetType("System.String"))
                table_detail.Columns.Add("col33", Type.GetType("System.String"))


                ' SCLIS has one row per ContainerDetail. Its columns are number, status, rack
                ' indicator, last entry, the owning container number from the shipment, and a
                ' 1-based sequence within that shipment.
                table_detail_s = New DataTable("SCLIS")
                table_detail_s.Columns.Add("col1", Type.GetType("System.String"))
                table_detail_s.Columns.Add("col2", Type.GetType("System.String"))
                table_detail_s.Columns.Add("col3", Type.GetType("System.String"))
                table_detail_s.Columns.Add("col4", Type.GetType("System.String"))
                table_detail_s.Columns.Add("col5", Type.GetType("System.String"))
                table_detail_s.Columns.Add("col6", Type.GetType("System.String"))

                ' le_stdetail counts distinct containers across the whole file, while lo_stdetail
                ' is reset for each shipment below.
                Buydetail = ""
                le_stdetail = 0
                lo_stdetail = 0

                ' Each DocumentControl produces exactly one header row.
                For Each item In list

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' This path is absolute, so each DocumentControl pass checks every
                    ' ShipAgentInfo in the whole file, not only its own. A missing agent is
                    ' inserted with its tax number as code, tax id and company tax id, and with
                    ' branch '000000'.
                    list_c = xmldoc.SelectNodes("/CustomsContainerList/DocumentControl/ShipAgentInfo")

                    For Each itemc In list_c

                        ' Single quotes in the tax number are doubled so the value can sit inside
                        ' the SQL string literal. A SelectData result above zero is taken to mean
                        ' the agent already exists.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(itemc("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)" & _
                            "values('" & Replace(itemc("TaxNumber").InnerText, "'", "''") & "','" & Replace(itemc("TaxNumber").InnerText, "'", "''") & "','" & Replace(itemc("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                        End If

                    Next
                    Conn.CloseConnection(SqlConn)

                    ' The header style is applied again on every pass, before the grid is bound at
                    ' the end.
                    SetgridHeaderStyle(dghead)

                    drow = table_head.NewRow
                    drow(0) = item("VoyageNumber").InnerText

                    SqlConn = Conn.OpenConnection(StrConn)

                    ' A call sign missing from the callsign table triggers a warning and is
                    ' blanked in the row, and the import goes on rather than stopping.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(item("Callsign").InnerText, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        drow(1) = item("Callsign").InnerText

                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        drow(1) = ""

                    End If
                    Conn.CloseConnection(SqlConn)

                    drow(2) = item("ReceivedControlNumber").InnerText

                    drow(3) = ""

                    SqlConn = Conn.OpenConnection(StrConn)
                    list_c = item.SelectNodes("ShipAgentInfo")

                    ' Only the agents under the current DocumentControl are used. With several
                    ' agents, col5 and col6 end up holding the last agent's tax number and branch.
                    For Each itemagent In list_c

                        ' The file-wide pass above has already issued inserts for missing agents,
                        ' so this loop mainly fills index 4 and 5. An agent without a Branch
                        ' element gets '000000', and so does any agent inserted here.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(itemagent("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then

                            drow(4) = itemagent("TaxNumber").InnerText
                            'check branch
                            If itemagent("Branch") Is Nothing Then
                                drow(5) = "000000"
                            Else
                                drow(5) = itemagent("Branch").InnerText
                            End If
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)" & _
                            "values('" & Replace(itemagent("TaxNumber").InnerText, "'", "''") & "','" & Replace(itemagent("TaxNumber").InnerText, "'", "''") & "','" & Replace(itemagent("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)

                            drow(4) = itemagent("TaxNumber").InnerText
                            drow(5) = "000000"
                        End If

                    Next
                    Conn.CloseConnection(SqlConn)
                    ' Indexes 6, 8 and 9 start empty. Grid column 6 is made editable after binding
                    ' so it can be filled in by hand.
                    drow(6) = ""
                    drow(7) = ncode
                    drow(8) = ""
                    drow(9) = ""

                    table_head.Rows.Add(drow)
                Next

                ' GoodsShipment nodes are read separately from DocumentControl, and nothing links
                ' a detail row to a header row.
                list_d = xmldoc.SelectNodes("/CustomsContainerList/GoodsShipment")
                If list_d.Count > 0 Then

                    For Each itemd In list_d

                        ' Resetting lo_stdetail here makes SCLIS sequence numbers run 1, 2, 3…
                        ' within one shipment and start again at 1 for the next.
                        Count_detail = 0
                        lo_stdetail = 0

                        ' With several ContainerInfo nodes, containerno ends up as the last one's
                        ' number. With none, it keeps the value left from the previous shipment.
                        listcon = itemd.SelectNodes(".//ContainerInfo")
                        For Each itemcon In listcon
                            containerno = itemcon("Number").InnerText
                        Next

                        ' The lookup keys on col1, the container number. A container already added
                        ' by an earlier shipment therefore gets no second detail row, but its
                        ' ContainerDetail rows below are still added. Example: two shipments for
                        ' the same container give one DCLIS row and a count of 1, yet SCLIS rows
                        ' from both.
                        cmm = "col1 = '" & containerno & "'"
                        liscontainer = table_detail.Select(cmm)
                        If liscontainer.Length = 0 Then

                            ' Counted only for containers not yet listed, matching the detail rows.
                            le_stdetail += 1

                            drow_detail = table_detail.NewRow

                            item_detail = itemd.SelectNodes(".//ContainerInfo")
                            ' Number and TaxNumber are read without a presence check, so every
                            ' ContainerInfo must carry both. When a shipment has several
                            ' ContainerInfo nodes, the later node's values overwrite the earlier
                            ' ones in the same row.
                            For Each itemcd In item_detail

                                drow_detail(0) = itemcd("Number").InnerText
                                containerno = itemcd("Number").InnerText

                                drow_detail(1) = itemcd("TaxNumber").InnerText

                                If itemcd("Branch") Is Nothing Then
                                    drow_detail(2) = "000000"
                                Else
                                    drow_detail(2) = itemcd("Branch").InnerText
                                End If

                                If Not (itemcd("SizeAndTypeCode") Is Nothing) Then
                                    drow_detail(13) = itemcd("SizeAndTypeCode").InnerText
                                Else
                                    ' A missing SizeAndTypeCode or Status ends the whole import.
                                    ' Exit Sub leaves before the grids are bound, so the rows
                                    ' built so far are never shown.
                                    MsgBox("Element 'SizeAndTypeCode' Not found in Container : " & containerno)
                                    Exit Sub
                                End If

                                If itemcd("Action") IsNot Nothing Then
                                    drow_detail(14) = Trim(itemcd("Action").InnerText)
                                Else
                                    drow_detail(14) = ""
                                End If

                                If itemcd("Status") IsNot Nothing Then
                                    drow_detail(15) = Trim(itemcd("Status").InnerText)
                                Else
                                    MsgBox("Element 'Status' Not found in Container : " & containerno)
                                    Exit Sub
                                End If

                                If itemcd("Type") IsNot Nothing Then
                                    drow_detail(16) = Trim(itemcd("Type").InnerText)
                                Else
                                    drow_detail(16) = ""
                                End If

                                If itemcd("Material") IsNot Nothing Then
                                    drow_detail(17) = itemcd("Material").InnerText
                                Else
                                    ' Material defaults to "S" when the element is absent.
                                    drow_detail(17) = "S"
                                End If

                                If itemcd("ReeferTemperature") IsNot Nothing Then
                                    drow_detail(18) = Trim(itemcd("ReeferTemperature").InnerText)
                                Else
                                    drow_detail(18) = ""
                                End If


                                ' The over-dimension checks run in this order: height, fore
                                ' length, after length, right width, left width. Each one sets the
                                ' type only while it is still blank, so an explicit Type is kept
                                ' and otherwise the first positive dimension decides. Example: no
                                ' Type, Overheight 0, OverlenghtFore 15 and OverwidthRight 10 give
                                ' type "OL", index 20 "15", index 22 "10" and index 19 blank.
                                If itemcd("Overheight") IsNot Nothing Then
                                    ' CInt rounds numeric text, so "0.4" counts as zero and leaves
                                    ' the column blank. Non-numeric text raises an exception, the
                                    ' same as in the four checks below.
                                    If CInt(itemcd("Overheight").InnerText) > 0 Then
                                        drow_detail(19) = Trim(itemcd("Overheight").InnerText)
                                        If Trim(drow_detail(16)) = "" Then

                                            drow_detail(16) = "OH"

                                        End If
                                    Else
                                        drow_detail(19) = ""
                                    End If
                                Else
                                    drow_detail(19) = ""
                                End If

                                If itemcd("OverlenghtFore") IsNot Nothing Then
                                    If CInt(itemcd("OverlenghtFore").InnerText) > 0 Then
                                        drow_detail(20) = Trim(itemcd("OverlenghtFore").InnerText)
                                        If Trim(drow_detail(16)) = "" Then

                                            drow_detail(16) = "OL"

                                        End If

                                    Else
                                        drow_detail(20) = ""
                                    End If

                                Else
                                    drow_detail(20) = ""
                                End If

                                If itemcd("OverlenghtAfter") IsNot Nothing Then
                                    If CInt(itemcd("OverlenghtAfter").InnerText) > 0 Then
                                        drow_detail(21) = Trim(itemcd("OverlenghtAfter").InnerText)


                                        If Trim(drow_detail(16)) = "" Then

                                            drow_detail(16) = "OL"

                                        End If

                                    Else
                                        drow_detail(21) = ""
                                    End If

                                Else
                                    drow_detail(21) = ""
                                End If

                                If itemcd("OverwidthRight") IsNot Nothing Then
                                    If CInt(itemcd("OverwidthRight").InnerText) > 0 Then
                                        drow_detail(22) = Trim(itemcd("OverwidthRight").InnerText)


                                        If Trim(drow_detail(16)) = "" Then

                                            drow_detail(16) = "OW"

                                        End If

                                    Else
                                        drow_detail(22) = ""
                                    End If

                                Else
                                    drow_detail(22) = ""
                                End If

                                If itemcd("OverwidthLeft") IsNot Nothing Then
                                    If CInt(itemcd("OverwidthLeft").InnerText) > 0 Then
                                        drow_detail(23) = Trim(itemcd("OverwidthLeft").InnerText)


                                        If Trim(drow_detail(16)) = "" Then

                                            drow_detail(16) = "OW"

                                        End If

                                    Else
                                        drow_detail(23) = ""
                                    End If

                                Else
                                    drow_detail(23) = ""
                                End If

                            Next


                            ' Port of loading, place of origin, port of discharge and shed number
                            ' are required. A missing one shows the container number and ends the
                            ' import without binding the grids. The other shipment-level elements
                            ' default to blank.
                            If Not (itemd("PortOfLoading") Is Nothing) Then
                                drow_detail(3) = Trim(itemd("PortOfLoading").InnerText)
                            Else
                                MsgBox("Element 'Port Of Loading' Not found in Container : " & containerno)
                                Exit Sub
                            End If

                            If Not (itemd("PlaceOfOrigin") Is Nothing) Then
                                drow_detail(4) = Trim(itemd("PlaceOfOrigin").InnerText)
                            Else
                                MsgBox("Element 'Place Of Origin' Not found in Container : " & containerno)
                                Exit Sub
                            End If

                            If Not (itemd("PortOfDischarge") Is Nothing) Then
                                drow_detail(5) = Trim(itemd("PortOfDischarge").InnerText)
                            Else
                                MsgBox("Element 'Port Of Discharge' Not found in Container : " & containerno)
                                Exit Sub
                            End If

                            If Not (itemd("PlaceOfDelivery") Is Nothing) Then
                                drow_detail(6) = Trim(itemd("PlaceOfDelivery").InnerText)
                            Else

                                drow_detail(6) = ""
                            End If

                            If Not (itemd("ShedNumberReleasePort") Is Nothing) Then
                                drow_detail(7) = Trim(itemd("ShedNumberReleasePort").InnerText)
                            Else
                                MsgBox("Element 'ShedNumberReleasePort' Not found in Container : " & containerno)
                                Exit Sub
                            End If

                            If Not (itemd("PortOfTransited") Is Nothing) Then
                                drow_detail(8) = Trim(itemd("PortOfTransited").InnerText)
                            Else

                                drow_detail(8) = ""
                            End If

                            If Not (itemd("FinalPort") Is Nothing) Then
                                drow_detail(9) = Trim(itemd("FinalPort").InnerText)
                            Else

                                drow_detail(9) = ""
                            End If

                            If Not (itemd("StowagePosition") Is Nothing) Then
                                drow_detail(10) = Trim(itemd("StowagePosition").InnerText)
                            Else

                                drow_detail(10) = ""
                            End If

                            If Not (itemd("SecondCallsign") Is Nothing) Then
                                drow_detail(11) = Trim(itemd("SecondCallsign").InnerText)
                            Else

                                drow_detail(11) = ""
                            End If

                            If Not (itemd("SecondVoyageNumber") Is Nothing) Then
                                drow_detail(12) = Trim(itemd("SecondVoyageNumber").InnerText)
                            Else

                                drow_detail(12) = ""
                            End If


                            If Not (itemd("eSealNumber") Is Nothing) Then
                                drow_detail(24) = Trim(itemd("eSealNumber").InnerText)
                            Else

                                drow_detail(24) = ""
                            End If

                            If Not (itemd("UNDGNumber") Is Nothing) Then
                                drow_detail(25) = Trim(itemd("UNDGNumber").InnerText)
                            Else

                                drow_detail(25) = ""
                            End If

                            If Not (itemd("IMOClass") Is Nothing) Then
                                drow_detail(26) = Trim(itemd("IMOClass").InnerText)
                            Else

                                drow_detail(26) = ""
                            End If


                            If Not (itemd("CommodityName") Is Nothing) Then
                                drow_detail(27) = Trim(itemd("CommodityName").InnerText)
                            Else

                                drow_detail(27) = ""
                            End If


                            ' Every TotalGrossWeightInfo node must have both Weight and UnitCode.
                            ' With several nodes the last one wins; with none, indexes 28 and 29
                            ' stay DBNull.
                            item_weight = itemd.SelectNodes(".//TotalGrossWeightInfo")
                            For Each itemweight In item_weight
                                drow_detail(28) = gen.FormatNumber(Trim(itemweight("Weight").InnerText), "1")
                                drow_detail(29) = Trim(itemweight("UnitCode").InnerText)
                            Next

                            If Not (itemd("Remark") Is Nothing) Then
                                drow_detail(30) = Trim(itemd("Remark").InnerText)
                            Else

                                drow_detail(30) = ""
                            End If

                            ' LastEntry is read without a check, so any shipment that adds a new
                            ' container must carry it.
                            drow_detail(31) = Trim(Trim(itemd("LastEntry").InnerText))
                            drow_detail(32) = ""

                            table_detail.Rows.Add(drow_detail)

                        End If

                        ' ContainerDetail rows are added for every shipment, including one whose
                        ' container was a duplicate. Each row is tied to containerno, the
                        ' shipment's last ContainerInfo number.
                        item_sdetail = itemd.SelectNodes(".//ContainerDetail")
                        For Each itemsd In item_sdetail

                            ' The counter is incremented before use, so a shipment's first
                            ' ContainerDetail gets 1. The integer is stored as text in the string
                            ' column.
                            lo_stdetail += 1

                            drow_detail = table_detail_s.NewRow
                            ' Number, Status, RackIndicator and LastEntry are read without checks
                            ' and must exist in each ContainerDetail.
                            drow_detail(0) = itemsd("Number").InnerText
                            drow_detail(1) = itemsd("Status").InnerText
                            drow_detail(2) = itemsd("RackIndicator").InnerText
                            drow_detail(3) = itemsd("LastEntry").InnerText
                            drow_detail(4) = containerno
                            drow_detail(5) = lo_stdetail
                            table_detail_s.Rows.Add(drow_detail)

                        Next

                    Next

                End If

                ' All three tables are bound only here, after they are complete. Header columns 0,
                ' 2 and 6 (voyage, control number and the blank seventh column) are set editable.
                dghead.DataSource = table_head
                dghead.Columns(0).ReadOnly = False
                dghead.Columns(2).ReadOnly = False
                dghead.Columns(6).ReadOnly = False

                dgdetail.DataSource = table_detail

                dgsdetail.DataSource = table_detail_s
                ' The label counts only containers that produced a DCLIS row, so a container
                ' repeated across shipments counts once.
                lbDet.Text = le_stdetail.ToString & " Container(s)"

            Else
                ' Both rejections, a layout mismatch or a non-XML extension, show a message and
                ' then call emtryGrid.
                MsgBox("Import File Not Match in XML Layout !!!")
                emtryGrid()
            End If

        Else

            MsgBox("Import File Not XML File !!!")
            emtryGrid()

        End If


    End Sub

End Class
