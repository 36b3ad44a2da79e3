' Loads a customs ship-agent-operator XML file into two grids for review: one header row per
' DocumentControl element in dghead and one detail row per GoodsShipment element in dgdetail.
' Before the header rows are built, every CompanyInfo and ShipAgentInfo tax number found under any
' DocumentControl is added to the shipagent table if missing. Lookups and inserts share the form's
' SqlConn, Conn, ds and dt members, and the connection is opened and closed around each group of
' queries. The profile row with flag '1' supplies the user id written into every header row.
Imports System.Xml

Partial Public Class frmImportData
    Inherits Form

#Region "ImportSAOPER_xml"
    ''' <summary>
    ''' Rejects a path whose extension is not XML, and a document with no DocumentControl element.
    ''' In both cases it shows a message and calls emtryGrid. An unknown ship agent ends the import
    ''' before either grid is bound.
    ''' </summary>
    Private Sub ImportSAOPER_xml(ByVal path As String)
        checkFileT(path)

        ' Mid is 1-based while LastIndexOf is 0-based, so +2 starts just after the dot. For
        ' example, "C:\in\a.xml" has its dot at index 8, and Mid from position 10 gives "xml".
        ' With no dot, LastIndexOf returns -1 and the whole path is returned.
        Dim path1 As String = Mid(path, path.LastIndexOf(".") + 2)
        Dim FileName As String = Mid(path, path.LastIndexOf("\") + 2)

        ' UCase makes the extension test case-insensitive, so ".Xml" and ".XML" both pass.
        If UCase(path1) = "XML" Then
            Dim XmlDoc As New XmlDocument
            XmlDoc.Load(path)

            Dim XmlNode As XmlNode, XmlAdd As XmlNode
            Dim XmlNodeList As XmlNodeList
            Dim rows As DataRow

            XmlNodeList = XmlDoc.SelectNodes("/CustomsShipAgentOperator/DocumentControl")

            ' With no DocumentControl element the file is treated as the wrong layout.
            If XmlNodeList.Count > 0 Then
                Dim Vslcallsign As String = ""
                Dim permitno As String = ""
                Dim cusbooking As String = ""
                Dim buyerid As String = ""
                Dim shipagentid As String = ""
                Dim xml_user_id As String = ""
                Dim company_tax_id As String = ""
                Dim shipper_tax_no As String = ""

                'Get Default

                SqlConn = Conn.OpenConnection(StrConn)
                ' At least one profile row with flag '1' must exist, because Rows(0) is read
                ' without a check. If there are several, only the first is used.
                ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                Conn.CloseConnection(SqlConn)
                dt = ds.Tables("profile")
                xml_user_id = dt.Rows(0).Item("xml_user_id").ToString
                company_tax_id = dt.Rows(0).Item("company_tax_no").ToString

                ' The grid depends on these positions. In the header table they are 0 voyage, 1
                ' callsign, 2 received control number, 3 always blank, 4 and 5 company tax number
                ' and branch, 6 and 7 ship agent tax number and branch, 8 berth date, 9
                ' discharge/load port, and 10 profile user id.
                Dim dsHead As New DataTable("HSAOPER")
                dsHead.Columns.Add("col1", GetType(String))
                dsHead.Columns.Add("col2", GetType(String))
                dsHead.Columns.Add("col3", GetType(String))
                dsHead.Columns.Add("col4", GetType(String))
                dsHead.Columns.Add("col5", GetType(String))
                dsHead.Columns.Add("col6", GetType(String))
                dsHead.Columns.Add("col7", GetType(String))
                dsHead.Columns.Add("col8", GetType(String))
                dsHead.Columns.Add("col9", GetType(String))
                dsHead.Columns.Add("col10", GetType(String))
                dsHead.Columns.Add("col11", GetType(String))

                ' In the detail table the positions are 0 and 1 container operator tax number and
                ' branch, 2 house count, 3 container count, 4 and 5 gross weight and its unit, 6
                ' and 7 package amount and its unit, and 8 LastEntry.
                Dim dsDetail As New DataTable("DSAOPER")
                dsDetail.Columns.Add("col1", GetType(String))
                dsDetail.Columns.Add("col2", GetType(String))
                dsDetail.Columns.Add("col3", GetType(String))
                dsDetail.Columns.Add("col4", GetType(String))
                dsDetail.Columns.Add("col5", GetType(String))
                dsDetail.Columns.Add("col6", GetType(String))
                dsDetail.Columns.Add("col7", GetType(String))
                dsDetail.Columns.Add("col8", GetType(String))
                dsDetail.Columns.Add("col9", GetType(String))

                Conn.CloseConnection(SqlConn)


                ' Only the GoodsShipment loop increments this, so the label shows the number of
                ' detail rows, not header rows.
                Dim countHead As Integer = 0
                For Each XmlNode In XmlNodeList
                    SqlConn = Conn.OpenConnection(StrConn)

                    'RawTable
                    Dim XmlNodeList2 As XmlNodeList

                    ' The path starts from the document root, so every pass of the outer loop
                    ' rescans the CompanyInfo of all DocumentControl elements, not just the
                    ' current one. Single quotes are doubled so that a tax number such as O'B
                    ' stays inside the SQL literal.
                    XmlNodeList2 = XmlDoc.SelectNodes("/CustomsShipAgentOperator/DocumentControl/CompanyInfo")
                    For Each XmlNode2 In XmlNodeList2
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                        Else
                            ' A missing tax number is registered using the tax number itself as
                            ' shipagent_code, tax_id and company_tax_id, with branch '000000'.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                        End If
                    Next

                    ' ShipAgentInfo tax numbers are pre-registered in the same way, before the
                    ' per-row check further down looks them up.
                    XmlNodeList2 = XmlDoc.SelectNodes("/CustomsShipAgentOperator/DocumentControl/ShipAgentInfo")
                    For Each XmlNode2 In XmlNodeList2
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                        End If
                    Next

                    Conn.CloseConnection(SqlConn)


                    SetgridHeaderStyle(dghead)

                    rows = dsHead.NewRow()

                    rows(0) = XmlNode.Item("VoyageNumber").InnerText

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' A callsign missing from the callsign master does not stop the import. The
                    ' user is warned and the row keeps an empty callsign.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(XmlNode.Item("Callsign").InnerText, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        rows(1) = XmlNode.Item("Callsign").InnerText
                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        rows(1) = ""
                    End If
                    Conn.CloseConnection(SqlConn)

                    rows(2) = XmlNode.Item("ReceivedControlNumber").InnerText
                    rows(3) = ""

                    SqlConn = Conn.OpenConnection(StrConn)

                    ' Only children of the current DocumentControl are searched here. If there are
                    ' several CompanyInfo children, the last one overwrites columns 4 and 5. If
                    ' there are none, the columns stay DBNull.
                    XmlNodeList2 = XmlNode.SelectNodes("CompanyInfo")
                    For Each XmlNode2 In XmlNodeList2
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                            rows(4) = XmlNode2.Item("TaxNumber").InnerText
                            ' A missing Branch element defaults to head-office branch '000000',
                            ' the same value used for inserted shipagent rows.
                            If XmlNode2.Item("Branch") Is Nothing Then
                                rows(5) = "000000"
                            Else
                                rows(5) = XmlNode2.Item("Branch").InnerText
                            End If
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                            rows(4) = XmlNode2.Item("TaxNumber").InnerText
                            rows(5) = "000000"

                        End If

                    Next

                    XmlNodeList2 = XmlNode.SelectNodes("ShipAgentInfo")
                    For Each XmlNode2 In XmlNodeList2
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                            rows(6) = XmlNode2.Item("TaxNumber").InnerText
                            If XmlNode2.Item("Branch") Is Nothing Then
                                rows(7) = "000000"
                            Else
                                rows(7) = XmlNode2.Item("Branch").InnerText
                            End If
                        Else
                            ' An unknown ship agent closes the connection and leaves the method,
                            ' so rows gathered so far are never bound to the grids.
                            MsgBox("Tax ID = " & XmlNode2.Item("TaxNumber").InnerText & " ไม่มีอยู่ใน Master Shipagent กรุณาบันทึกก่อนทำการ Import")
                            Conn.CloseConnection(SqlConn)
                            Exit Sub
                        End If

                    Next
                    Conn.CloseConnection(SqlConn)

                    ' Midnight is appended so that the column holds a full date-time, for example
                    ' a BerthDate value followed by " 00:00:00".
                    rows(8) = (XmlNode.Item("BerthDate").InnerText & " 00:00:00")
                    rows(9) = XmlNode.Item("DischargeLoadPort").InnerText
                    rows(10) = xml_user_id

                    dsHead.Rows.Add(rows)
                Next

                ' The node list is reused for GoodsShipment. If there are none, the detail table
                ' stays empty, but the header grid is still bound.
                XmlNodeList = XmlDoc.SelectNodes("/CustomsShipAgentOperator/GoodsShipment")

                If XmlNodeList.Count > 0 Then
                    For Each XmlNode In XmlNodeList
                        Dim XmlNodeList2 As XmlNodeList


                        countHead += 1
                        rows = dsDetail.NewRow()

                        SqlConn = Conn.OpenConnection(StrConn)

                        ' The leading ".//" limits the descendant search to this GoodsShipment. As
                        ' with CompanyInfo, the last operator found wins columns 0 and 1.
                        XmlNodeList2 = XmlNode.SelectNodes(".//ContainerOperatorsInfo")

                        For Each XmlNode2 In XmlNodeList2
                            ' The lookup trims the tax number, but the insert and the stored cell
                            ' use the untrimmed text.
                            If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(Trim(XmlNode2.Item("TaxNumber").InnerText), "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                                rows(0) = XmlNode2.Item("TaxNumber").InnerText
                                If XmlNode2.Item("Branch") Is Nothing Then
                                    rows(1) = "000000"
                                Else
                                    rows(1) = XmlNode2.Item("Branch").InnerText
                                End If
                            Else
                                Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" _
                                    & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                    & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','" _
                                    & Replace(XmlNode2.Item("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                                rows(0) = XmlNode2.Item("TaxNumber").InnerText
                                rows(1) = "000000"

                            End If

                        Next
                        Conn.CloseConnection(SqlConn)

                        rows(2) = XmlNode.Item("NumberOfHouse").InnerText
                        rows(3) = XmlNode.Item("NumberOfContainers").InnerText

                        XmlNodeList2 = XmlNode.SelectNodes(".//TotalGrossWeightInfo")

                        For Each XmlNode2 In XmlNodeList2
                            ' Only the last TotalGrossWeightInfo is kept. If there is none, weight
                            ' and unit stay DBNull.
                            rows(4) = gen.FormatNumber(XmlNode2.Item("Weight").InnerText, "1")
                            rows(5) = XmlNode2.Item("UnitCode").InnerText
                        Next

                        XmlNodeList2 = XmlNode.SelectNodes(".//TotalPackageInfo")

                        For Each XmlNode2 In XmlNodeList2
                            ' The package amount is formatted through gen.FormatNumber with "3",
                            ' the weight above with "1".
                            rows(6) = gen.FormatNumber(XmlNode2.Item("Amount").InnerText, "3")
                            rows(7) = XmlNode2.Item("UnitCode").InnerText
                        Next

                        rows(8) = XmlNode.Item("LastEntry").InnerText

                        dsDetail.Rows.Add(rows)
                    Next
                End If

                ' The column indexes below refer to the positions built into dsHead and dsDetail,
                ' so adding or reordering columns there shifts which cells become editable.
                dghead.DataSource = dsHead

                ' Editable header cells are received control number, company branch, ship agent
                ' branch and berth date.
                dghead.Columns(2).ReadOnly = False
                dghead.Columns(5).ReadOnly = False
                dghead.Columns(7).ReadOnly = False
                dghead.Columns(8).ReadOnly = False

                dgdetail.DataSource = dsDetail
                ' Editable detail cells are operator branch, weight and package amount.
                dgdetail.Columns(1).ReadOnly = False
                dgdetail.Columns(4).ReadOnly = False
                dgdetail.Columns(6).ReadOnly = False
                lbDet.Text = countHead.ToString & " Opt Tax Id.(s)"
            Else
                MsgBox("Import File Not Match in XML Layout !!!")
                emtryGrid()
            End If
        Else
            MsgBox("Import File Not XML File !!!")
            emtryGrid()
        End If

    End Sub
#End Region

End Class
