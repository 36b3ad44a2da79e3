' Loads a customs container list XML file into three in-memory tables and binds them to the form's
' header, detail and seal grids. Each DocumentControl element becomes one header row. Before that
' row is built, its ship agents are looked up by tax number in the shipagent table and inserted
' when missing, and its call sign is checked against the callsign table. Each GoodsShipment
' becomes one detail row built from its ContainerInfo, port fields and gross weight, and each
' ContainerDetail under it becomes one seal row. Database work goes through the shared Conn,
' SqlConn, ds and dt members, opening and closing a connection around each group of queries.
Imports eMANFunction.BLFunction
Imports System.Xml
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Partial Public Class frmImportXML
    Inherits Form

    ''' <summary>
    ''' Takes a full file path and rebuilds all three grids from that file. There are two ways out
    ''' without binding: an Exit Sub when a required element is missing, which leaves the grids and
    ''' lbDet as they were, and an emtryGrid call on the two rejection paths at the end.
    ''' </summary>
    Private Sub ImportCLIS_xml(ByVal path As String)
        checkFileT(path)
        ' LastIndexOf is zero-based and Mid is one-based, so adding 2 starts just after the dot:
        ' for "C:\a\b.xml" the dot is at index 6 and Mid starts at position 8, giving "xml". With
        ' no dot, LastIndexOf returns -1, Mid starts at 1, and the whole path is returned.
        Dim fileType = Mid(path, path.LastIndexOf(".") + 2)
        Dim fileName As String = Mid(path, path.LastIndexOf("\") + 2)
        ' The comparison is made on the upper-cased extension, so "file.Xml" and "FILE.XML" are
        ' both accepted.
        If UCase(fileType) = "XML" Then

            Dim root As XmlNode
            Dim rootShowBack As XmlNodeList
            Dim newdoc As New XmlDocument
            ' Load parses the whole file at once, and malformed XML raises an exception that is
            ' not caught in this method.
            newdoc.Load(path)

            ' Only DocumentControl elements directly under a CustomsContainerList root are
            ' matched. A file without them falls through to the layout-mismatch message at the
            ' end.
            rootShowBack = newdoc.SelectNodes("/CustomsContainerList/DocumentControl")

            If rootShowBack.Count > 0 Then

                Dim CallSign As String = ""
                Dim VoyageNumber As String = ""
                Dim DocumentControl As String = ""
                Dim PartyTaxNumber As String = ""
                Dim PartyBranch As String = ""
                Dim DocumentControlBack As String = ""
                Dim UserID As String = ""

                ' UserID comes from the first profile row whose flag is '1', and it is written
                ' into every header row. If no such row exists, Rows(0) raises an exception, and
                ' the Finally block still closes the connection.
                SqlConn = Conn.OpenConnection(StrConn)
                Try
                    ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                    dt = ds.Tables("profile")
                    UserID = dt.Rows(0).Item("xml_user_id").ToString()
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try

                ' All three tables are filled by column index, not by name. Header positions are:
                ' 0 voyage number, 1 call sign, 2 received control number, 4 ship agent tax
                ' number, 5 branch, and 7 user id. Positions 3, 6, 8 and 9 are set to empty
                ' strings.
                Dim tableHead As New DataTable("HCLIS")
                tableHead.Columns.Add("col1", GetType(String))
                tableHead.Columns.Add("col2", GetType(String))
                tableHead.Columns.Add("col3", GetType(String))
                tableHead.Columns.Add("col4", GetType(String))
                tableHead.Columns.Add("col5", GetType(String))
                tableHead.Columns.Add("col6", GetType(String))
                tableHead.Columns.Add("col7", GetType(String))
                tableHead.Columns.Add("col8", GetType(String))
                tableHead.Columns.Add("col9", GetType(String))
                tableHead.Columns.Add("col10", GetType(String))

                ' Detail positions are: 0–2 container number, tax number and branch; 3–12 port and
                ' routing fields; 13–23 container size, action, status, type, material, reefer
                ' temperature and the five over-dimension values; 24–27 e-seal, UN number, IMO
                ' class and commodity; 28–29 weight and unit; 30 remark; 31 last entry; 32 blank.
                Dim tableDetail As New DataTable("DCLIS")
                tableDetail.Columns.Add("col1", GetType(String))
                tableDetail.Columns.Add("col2", GetType(String))
                tableDetail.Columns.Add("col3", GetType(String))
                tableDetail.Columns.Add("col4", GetType(String))
                tableDetail.Columns.Add("col5", GetType(String))
                tableDetail.Columns.Add("col6", GetType(String))
                tableDetail.Columns.Add("col7", GetType(String))
                tableDetail.Columns.Add("col8", GetType(String))
                tableDetail.Columns.Add("col9", GetType(String))
                tableDetail.Columns.Add("col10", GetType(String))
                tableDetail.Columns.Add("col11", GetType(String))
                tableDetail.Columns.Add("col12", GetType(String))
                tableDetail.Columns.Add("col13", GetType(String))
                tableDetail.Columns.Add("col14", GetType(String))
                tableDetail.Columns.Add("col15", GetType(String))
                tableDetail.Columns.Add("col16", GetType(String))
                tableDetail.Columns.Add("col17", GetType(String))
                tableDetail.Columns.Add("col18", GetType(String))
                tableDetail.Columns.Add("col19", GetType(String))
                tableDetail.Columns.Add("col20", GetType(String))
                tableDetail.Columns.Add("col21", GetType(String))
                tableDetail.Columns.Add("col22", GetType(String))
                tableDetail.Columns.Add("col23", GetType(String))
                tableDetail.Columns.Add("col24", GetType(String))
                tableDetail.Columns.Add("col25", GetType(String))
                tableDetail.Columns.Add("col26", GetType(String))
                tableDetail.Columns.Add("col27", GetType(String))
                tableDetail.Columns.Add("col28", GetType(String))
                tableDetail.Columns.Add("col29", GetType(String))
                tableDetail.Columns.Add("col30", GetType(String))
                tableDetail.Columns.Add("col31", GetType(String))
                tableDetail.Columns.Add("col32", GetType(String))
                tableDetail.Columns.Add("col33", GetType(String))

                ' Seal positions are: 0 number, 1 status, 2 rack indicator, 3 last entry, 4 blank,
                ' and 5 a running sequence number within the GoodsShipment.
                Dim tableSealDetail As New DataTable("SCLIS")
                tableSealDetail.Columns.Add("col1", GetType(String))
                tableSealDetail.Columns.Add("col2", GetType(String))
                tableSealDetail.Columns.Add("col3", GetType(String))
                tableSealDetail.Columns.Add("col4", GetType(String))
                tableSealDetail.Columns.Add("col5", GetType(String))
                tableSealDetail.Columns.Add("col6", GetType(String))

                ' containerno is declared outside both loops and only used in messages, so it
                ' keeps the last container number read even across GoodsShipment elements.
                Dim containerno As String = ""
                Dim CountData As Integer = 0
                Dim CountCont As Integer = 0

                ' Produces exactly one header row per DocumentControl element, in document order.
                For Each root In rootShowBack

                    SqlConn = Conn.OpenConnection(StrConn)

                    Dim ShipAgentList As System.Xml.XmlNodeList
                    ' This path is absolute, so every ShipAgentInfo in the whole document is
                    ' checked on each DocumentControl pass, not only this element's own. An agent
                    ' inserted on the first pass is found on later passes and is not inserted
                    ' again.
                    ShipAgentList = newdoc.SelectNodes("/CustomsContainerList/DocumentControl/ShipAgentInfo")
                    For Each ShipAgentRoot In ShipAgentList
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then

                        Else
                            ' The tax number fills shipagent_code, tax_id and company_tax_id
                            ' alike, and the branch is always '000000'. Any Branch element in the
                            ' XML is not used for this insert.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "','" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "','" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                        End If
                    Next

                    Conn.CloseConnection(SqlConn)

                    SetgridHeaderStyle(dghead)

                    Dim NewRowH As DataRow = tableHead.NewRow
                    ' VoyageNumber, Callsign and ReceivedControlNumber are read without a presence
                    ' check. Each must exist in every DocumentControl, or InnerText is called on
                    ' Nothing.
                    NewRowH.Item(0) = root.Item("VoyageNumber").InnerText

                    SqlConn = Conn.OpenConnection(StrConn)

                    ' Single quotes in the XML value are doubled so the value stays inside the SQL
                    ' string literal. A count above 0 is taken to mean the call sign exists.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(root.Item("Callsign").InnerText, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        NewRowH.Item(1) = root.Item("Callsign").InnerText
                    Else
                        ' An unknown call sign only shows a message per DocumentControl. The
                        ' import goes on with the call sign column blank.
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        NewRowH.Item(1) = ""
                    End If

                    Conn.CloseConnection(SqlConn)
                    NewRowH.Item(2) = root.Item("ReceivedControlNumber").InnerText
                    NewRowH.Item(3) = ""

                    SqlConn = Conn.OpenConnection(StrConn)

                    ' From here the path is relative to the current DocumentControl, so only its
                    ' own agents fill columns 4 and 5. With no ShipAgentInfo under it, those two
                    ' columns stay DBNull.
                    ShipAgentList = root.SelectNodes("ShipAgentInfo")
                    ' With several ShipAgentInfo elements, columns 4 and 5 are overwritten each
                    ' time, so the last agent in this DocumentControl wins.
                    For Each ShipAgentRoot In ShipAgentList
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                            NewRowH.Item(4) = ShipAgentRoot.Item("TaxNumber").InnerText
                            ' An absent Branch element defaults to "000000", while a present but
                            ' empty one gives an empty string.
                            If ShipAgentRoot.Item("Branch") Is Nothing Then
                                NewRowH.Item(5) = "000000"
                            Else
                                NewRowH.Item(5) = ShipAgentRoot.Item("Branch").InnerText
                            End If
                        Else
                            ' A newly inserted agent always gets branch "000000" in the row, even
                            ' when the XML supplies a Branch.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "','" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "','" & Replace(ShipAgentRoot.Item("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                            NewRowH.Item(4) = ShipAgentRoot.Item("TaxNumber").InnerText
                            NewRowH.Item(5) = "000000"
                        End If

                    Next

                    Conn.CloseConnection(SqlConn)

                    NewRowH.Item(6) = ""
                    NewRowH.Item(7) = UserID
                    NewRowH.Item(8) = ""
                    NewRowH.Item(9) = ""
                    tableHead.Rows.Add(NewRowH)
                Next

                Dim CountRoot As System.Xml.XmlNodeList
                CountRoot = newdoc.SelectNodes("/CustomsContainerList/GoodsShipment")

                If CountRoot.Count > 0 Then

                    ' Produces one detail row per GoodsShipment, and CountData counts them for the
                    ' label set at the end.
                    For Each root In CountRoot

                        CountData = CountData + 1

                        Dim TotalCount As Integer = 0
                        ' Resetting CountCont here makes the seal sequence restart at 1 for each
                        ' GoodsShipment.
                        CountCont = 0

                        Dim NewRow As DataRow = tableDetail.NewRow

                        Dim ContainerInfoRoot As System.Xml.XmlNodeList
                        ' ".//" matches ContainerInfo at any depth under this GoodsShipment. Every
                        ' match writes into the same NewRow, so with several matches the last
                        ' one's values win. With none, columns 0–2 and 13–23 stay DBNull.
                        ContainerInfoRoot = root.SelectNodes(".//ContainerInfo")
                        For Each ContainerInfo In ContainerInfoRoot

                            NewRow.Item(0) = ContainerInfo.Item("Number").InnerText
                            containerno = ContainerInfo.Item("Number").InnerText

                            ' Number and TaxNumber are required inside each ContainerInfo, since
                            ' they are read without a presence check.
                            NewRow.Item(1) = ContainerInfo.Item("TaxNumber").InnerText
                            If ContainerInfo.Item("Branch") Is Nothing Then
                                NewRow.Item(2) = "000000"
                            Else
                                NewRow.Item(2) = ContainerInfo.Item("Branch").InnerText
                            End If

                            If Not ContainerInfo.Item("SizeAndTypeCode") Is Nothing Then
                                NewRow.Item(13) = ContainerInfo.Item("SizeAndTypeCode").InnerText
                            Else
                                MsgBox("Element 'SizeAndTypeCode' Not found in Container : " & containerno)
                                ' Leaving here discards all three partly built tables before any
                                ' DataSource is assigned. Header rows already built for this file
                                ' are therefore never shown either.
                                Exit Sub
                            End If

                            If Not ContainerInfo.Item("Action") Is Nothing Then
                                NewRow.Item(14) = Trim(ContainerInfo.Item("Action").InnerText)
                            Else
                                NewRow.Item(14) = ""
                            End If

                            If Not ContainerInfo.Item("Status") Is Nothing Then
                                NewRow.Item(15) = Trim(ContainerInfo.Item("Status").InnerText)
                            Else
                                MsgBox("Element 'Status' Not found in Container : " & containerno)
                                Exit Sub
                            End If

                            ' An explicit Type always wins. Only when it is absent or blank can
                            ' the over-dimension checks below fill column 16, and the first
                            ' positive value in the order height, fore, after, right, left decides
                            ' it.
                            If Not ContainerInfo.Item("Type") Is Nothing Then
                                NewRow.Item(16) = Trim(ContainerInfo.Item("Type").InnerText)
                            Else
                                NewRow.Item(16) = ""
                            End If

                            If Not ContainerInfo.Item("Material") Is Nothing Then
                                NewRow.Item(17) = ContainerInfo.Item("Material").InnerText
                            Else
                                ' Material defaults to "S" when the element is absent.
                                NewRow.Item(17) = "S"
                            End If

                            If Not ContainerInfo.Item("ReeferTemperature") Is Nothing Then
                                NewRow.Item(18) = Trim(ContainerInfo.Item("ReeferTemperature").InnerText)
                            Else
                                NewRow.Item(18) = ""
                            End If

                            ' Each over-dimension value is kept only when greater than 0. Empty or
                            ' non-numeric text is blanked, and CInt rounds decimals, so "0.4" counts
                            ' as 0 and is blanked.
                            If Not ContainerInfo.Item("Overheight") Is Nothing Then
                                ' Worked case: Type absent, Overheight "0", OverlenghtFore "15",
                                ' OverwidthRight "20". Overheight is blanked. Fore is kept and
                                ' sets column 16 to "OL". Right is kept, but column 16 is no
                                ' longer blank, so it stays "OL".
                                If IsNumeric(ContainerInfo.Item("Overheight").InnerText) AndAlso CInt(ContainerInfo.Item("Overheight").InnerText) > 0 Then
                                    NewRow.Item(19) = Trim(ContainerInfo.Item("Overheight").InnerText)
                                    If Trim(NewRow.Item(16)) = "" Then
                                        NewRow.Item(16) = "OH"
                                    End If
                                Else
                                    NewRow.Item(19) = ""
                                End If
                            Else
                                NewRow.Item(19) = ""
                            End If

                            If Not ContainerInfo.Item("OverlenghtFore") Is Nothing Then
                                If IsNumeric(ContainerInfo.Item("OverlenghtFore").InnerText) AndAlso CInt(ContainerInfo.Item("OverlenghtFore").InnerText) > 0 Then
                                    NewRow.Item(20) = Trim(ContainerInfo.Item("OverlenghtFore").InnerText)
                                    If Trim(NewRow.Item(16)) = "" Then
                                        NewRow.Item(16) = "OL"
                                    End If
                                Else
                                    NewRow.Item(20) = ""
                                End If
                            Else
                                NewRow.Item(20) = ""
                            End If

                            If Not ContainerInfo.Item("OverlenghtAfter") Is Nothing Then
                                If IsNumeric(ContainerInfo.Item("OverlenghtAfter").InnerText) AndAlso CInt(ContainerInfo.Item("OverlenghtAfter").InnerText) > 0 Then
                                    NewRow.Item(21) = Trim(ContainerInfo.Item("OverlenghtAfter").InnerText)
                                    If Trim(NewRow.Item(16)) = "" Then
                                        NewRow.Item(16) = "OL"
                                    End If
                                Else
                                    NewRow.Item(21) = ""
                                End If
                            Else
                                NewRow.Item(21) = ""
                            End If

                            If Not ContainerInfo.Item("OverwidthRight") Is Nothing Then
                                If IsNumeric(ContainerInfo.Item("OverwidthRight").InnerText) AndAlso CInt(ContainerInfo.Item("OverwidthRight").InnerText) > 0 Then
                                    NewRow.Item(22) = Trim(ContainerInfo.Item("OverwidthRight").InnerText)
                                    If Trim(NewRow.Item(16)) = "" Then
                                        NewRow.Item(16) = "OW"
                                    End If
                                Else
                                    NewRow.Item(22) = ""
                                End If
                            Else
                                NewRow.Item(22) = ""
                            End If

                            If Not ContainerInfo.Item("OverwidthLeft") Is Nothing Then
                                If IsNumeric(ContainerInfo.Item("OverwidthLeft").InnerText) AndAlso CInt(ContainerInfo.Item("OverwidthLeft").InnerText) > 0 Then
                                    NewRow.Item(23) = Trim(ContainerInfo.Item("OverwidthLeft").InnerText)
                                    If Trim(NewRow.Item(16)) = "" Then
                                        NewRow.Item(16) = "OW"
                                    End If
                                Else
                                    NewRow.Item(23) = ""
                                End If
                            Else
                                NewRow.Item(23) = ""
                            End If

                        Next

                        ' The three port checks below stop the import when their element is
                        ' missing. The message names containerno, which may come from an earlier
                        ' GoodsShipment if this one had no ContainerInfo.
                        If Not root.Item("PortOfLoading") Is Nothing Then
                            NewRow.Item(3) = Trim(root.Item("PortOfLoading").InnerText)
                        Else
                            MsgBox("Element 'Port Of Loading' Not found in Container : " & containerno)
                            Exit Sub
                        End If

                        If Not root.Item("PlaceOfOrigin") Is Nothing Then
                            NewRow.Item(4) = Trim(root.Item("PlaceOfOrigin").InnerText)
                        Else
                            MsgBox("Element 'Place Of Origin' Not found in Container : " & containerno)
                            Exit Sub
                        End If

                        If Not root.Item("PortOfDischarge") Is Nothing Then
                            NewRow.Item(5) = Trim(root.Item("PortOfDischarge").InnerText)
                        Else
                            MsgBox("Element 'Port Of Discharge' Not found in Container : " & containerno)
                            Exit Sub
                        End If

                        If Not root.Item("PlaceOfDelivery") Is Nothing Then
                            NewRow.Item(6) = Trim(root.Item("PlaceOfDelivery").InnerText)
                        Else
                            NewRow.Item(6) = ""
                        End If

                        ' ShedNumberReleasePort has no presence check, unlike the fields around
                        ' it, so it must exist in every GoodsShipment.
                        NewRow.Item(7) = Trim(root.Item("ShedNumberReleasePort").InnerText)

                        If Not root.Item("PortOfTransited") Is Nothing Then
                            NewRow.Item(8) = Trim(root.Item("PortOfTransited").InnerText)
                        Else
                            NewRow.Item(8) = ""
                        End If

                        If Not root.Item("FinalPort") Is Nothing Then
                            NewRow.Item(9) = Trim(root.Item("FinalPort").InnerText)
                        Else
                            NewRow.Item(9) = ""
                        End If

                        If Not root.Item("StowagePosition") Is Nothing Then
                            NewRow.Item(10) = Trim(root.Item("StowagePosition").InnerText)
                        Else
                            NewRow.Item(10) = ""
                        End If

                        If Not root.Item("SecondCallsign") Is Nothing Then
                            NewRow.Item(11) = Trim(root.Item("SecondCallsign").InnerText)
                        Else
                            NewRow.Item(11) = ""
                        End If

                        If Not root.Item("SecondVoyageNumber") Is Nothing Then
                            NewRow.Item(12) = Trim(root.Item("SecondVoyageNumber").InnerText)
                        Else
                            NewRow.Item(12) = ""
                        End If

                        If Not root.Item("eSealNumber") Is Nothing Then
                            NewRow.Item(24) = Trim(root.Item("eSealNumber").InnerText)
                        Else
                            NewRow.Item(24) = ""
                        End If

                        If Not root.Item("UNDGNumber") Is Nothing Then
                            NewRow.Item(25) = Trim(root.Item("UNDGNumber").InnerText)
                        Else
                            NewRow.Item(25) = ""
                        End If

                        If Not root.Item("IMOClass") Is Nothing Then
                            NewRow.Item(26) = Trim(root.Item("IMOClass").InnerText)
                        Else
                            NewRow.Item(26) = ""
                        End If

                        If Not root.Item("CommodityName") Is Nothing Then
                            NewRow.Item(27) = Trim(root.Item("CommodityName").InnerText)
                        Else
                            NewRow.Item(27) = ""
                        End If

                        Dim TotalGrossWeightRoot As System.Xml.XmlNodeList
                        ' Only the last TotalGrossWeightInfo found counts, because each one
                        ' overwrites columns 28 and 29. With none, both columns stay DBNull.
                        TotalGrossWeightRoot = root.SelectNodes(".//TotalGrossWeightInfo")
                        For Each TotalWRoot In TotalGrossWeightRoot
                            NewRow.Item(28) = gen.FormatNumber(Trim(TotalWRoot.Item("Weight").InnerText), "1")
                            NewRow.Item(29) = Trim(TotalWRoot.Item("UnitCode").InnerText)
                        Next

                        If Not root.Item("Remark") Is Nothing Then
                            NewRow.Item(30) = Trim(root.Item("Remark").InnerText)
                        Else
                            NewRow.Item(30) = ""
                        End If

                        ' LastEntry is also read without a presence check.
                        NewRow.Item(31) = Trim(Trim(root.Item("LastEntry").InnerText))
                        NewRow.Item(32) = ""

                        ' The detail row is added before its seal rows are built. An Exit Sub
                        ' above this point is the only way a GoodsShipment's row is dropped.
                        tableDetail.Rows.Add(NewRow)

                        Dim PackingRoot As System.Xml.XmlNodeList
                        ' Every ContainerDetail under this GoodsShipment, at any depth, becomes a
                        ' seal row. Number, Status, RackIndicator and LastEntry must all be
                        ' present.
                        PackingRoot = root.SelectNodes(".//ContainerDetail")
                        For Each PackingItem In PackingRoot

                            CountCont = CountCont + 1

                            Dim NewRowSeal As DataRow = tableSealDetail.NewRow

                            NewRowSeal.Item(0) = PackingItem.Item("Number").InnerText
                            NewRowSeal.Item(1) = PackingItem.Item("Status").InnerText
                            NewRowSeal.Item(2) = PackingItem.Item("RackIndicator").InnerText
                            NewRowSeal.Item(3) = PackingItem.Item("LastEntry").InnerText
                            NewRowSeal.Item(4) = ""
                            ' Example: two GoodsShipments with two and three ContainerDetail
                            ' elements give sequence values 1, 2, then 1, 2, 3.
                            NewRowSeal.Item(5) = CountCont

                            tableSealDetail.Rows.Add(NewRowSeal)

                        Next
                    Next
                End If

                dghead.DataSource = tableHead
                dghead.Columns(0).ReadOnly = False
                dghead.Columns(2).ReadOnly = False
                dghead.Columns(6).ReadOnly = False
                dgdetail.DataSource = tableDetail
                dgsdetail.DataSource = tableSealDetail
                ' The count is of GoodsShipment elements, not ContainerDetail rows. A file with no
                ' GoodsShipment still binds empty detail and seal tables and shows "0
                ' Container(s)".
                lbDet.Text = CountData.ToString + " Container(s)"
            Else
                ' Unlike the Exit Sub paths, both rejection branches call emtryGrid after the
                ' message.
                MsgBox("Import File Not Match in XML Layout !!!")
                emtryGrid()
            End If

        Else
            MsgBox("Import File Not XML File !!!")
            emtryGrid()
        End If

    End Sub

End Class
