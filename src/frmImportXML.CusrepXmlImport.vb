' Reads a customs vessel schedule XML file into two in-memory tables and binds them to the form's
' header and detail grids. ImportCusrep_xml checks the extension and requires at least one
' DocumentControl node. It then reads a user id from the flagged profile row and registers unknown
' ship agents by tax number. It builds one header row per DocumentControl and one detail row per
' GoodsShipment. The shared SqlConn is opened and closed around each group of queries, and the
' dirty-state handler commits grid edits at once except in one column picked by the document type
' in cbDoctype.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Xml
Imports System.IO
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

#Region "Declare Variable"

#End Region

    ''' <summary>
    ''' Committing on the dirty-state event pushes a cell change, such as a checkbox tick, into the
    ''' bound data at once instead of when the cell loses focus. Every column of every document type
    ''' is committed this way except column 10 for MMAN and column 8 for CLIS.
    ''' </summary>
    Private Sub dghead_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dghead.CurrentCellDirtyStateChanged
        Select Case cbDoctype.Text
            Case "MMAN"
                ' The empty branch is what exempts this column. Its edit stays pending until the
                ' grid ends the edit in the usual way.
                If dghead.CurrentCell.ColumnIndex = 10 Then
                Else
                    dghead.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            Case "CLIS"
                If dghead.CurrentCell.ColumnIndex = 8 Then
                Else
                    dghead.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            Case Else
                dghead.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Select
    End Sub

    Private Sub ImportCusrep_xml(ByVal path As String)
        checkFileT(path)
        ' Mid is 1-based while LastIndexOf is 0-based, hence the +2 to start after the dot. For
        ' "C:\in\a.xml", LastIndexOf(".") is 8 and Mid(path, 10) gives "xml". With no dot,
        ' LastIndexOf is -1, Mid(path, 1) returns the whole path, and the check below fails.
        Dim filetype As String = Mid(path, path.LastIndexOf(".") + 2)
        Dim NameF As String = Mid(path, path.LastIndexOf("\") + 2)

        ' UCase makes the extension test case-insensitive, so "xml", "Xml" and "XML" all pass.
        If UCase(filetype) = "XML" Then
            Dim xmlFile As XmlDocument
            Dim ChildNodesList As XmlNodeList

            xmlFile = New XmlDocument
            xmlFile.Load(path)

            ' The path is absolute from the root. A file whose root is not CustomsVesselSchedule,
            ' or that has no DocumentControl child, yields a count of 0 and ends at the layout
            ' message below.
            ChildNodesList = xmlFile.SelectNodes("/CustomsVesselSchedule/DocumentControl")

            If ChildNodesList.Count > 0 Then
                Dim rowxml2 As DataRow
                Dim ImportID As String = ""
                Dim VoyageNumber As String = "", moto As String = ""
                Dim memberr As String = "", BLNumber As String = "", containerno As String = ""
                Dim xUserid As String = ""

                ' The xml_user_id of the first profile row with flag '1' goes into column 13 of
                ' every header row. If no such row exists, Rows(0) throws, but the Finally block
                ' still closes the connection.
                SqlConn = Conn.OpenConnection(StrConn)
                Try
                    ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                    dt = ds.Tables("profile")
                    xUserid = dt.Rows(0).Item("xml_user_id").ToString
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try

                ' There are 14 columns, one per rowxml2 index 0 to 13, filled in the loop below.
                Dim dtX = New DataTable("HCUSREP")
                With dtX
                    .Columns.Add(New Data.DataColumn("col1", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col2", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col3", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col4", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col5", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col6", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col7", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col8", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col9", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col10", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col11", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col12", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col13", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col14", GetType(String)))
                End With

                ' Columns 1 to 13 here match rowdetailDC indexes 0 to 12, filled once per
                ' GoodsShipment node.
                Dim DetailDCUS = New DataTable("DCUSREP")
                With DetailDCUS
                    .Columns.Add(New Data.DataColumn("col1", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col2", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col3", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col4", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col5", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col6", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col7", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col8", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col9", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col10", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col11", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col12", GetType(String)))
                    .Columns.Add(New Data.DataColumn("col13", GetType(String)))
                End With
                Conn.CloseConnection(SqlConn)

                For Each element As XmlNode In ChildNodesList
                    SqlConn = Conn.OpenConnection(StrConn)
                    '' ===== ใส่ข้อมูล ShipAgentInfo ======
                    Dim nodeshipAgent As XmlNodeList
                    ' This path is absolute. On each DocumentControl pass it therefore walks the
                    ' ShipAgentInfo of every DocumentControl in the file, not only the current
                    ' one.
                    nodeshipAgent = xmlFile.SelectNodes("/CustomsVesselSchedule/DocumentControl/ShipAgentInfo")

                    For Each elementshipAgent In nodeshipAgent
                        ' A SelectData result above zero is taken to mean the tax number already
                        ' exists. Otherwise a shipagent row is inserted using the tax number as
                        ' code, tax id and company tax id, with branch "000000". Single quotes are
                        ' doubled so the value stays inside the SQL literal.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "','000000')", SqlConn)
                        End If
                    Next
                    Conn.CloseConnection(SqlConn)

                    SetgridHeaderStyle(dghead)

                    rowxml2 = dtX.NewRow
                    SqlConn = Conn.OpenConnection(StrConn)

                    ' A callsign missing from the master table only raises a message. Column 0 is
                    ' left empty and the row is still added to the grid.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(element.Item("Callsign").InnerText, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        rowxml2(0) = element.Item("Callsign").InnerText
                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        rowxml2(0) = ""
                    End If
                    Conn.CloseConnection(SqlConn)

                    ' XmlNode.Item returns Nothing for a missing child, so a missing required
                    ' element makes InnerText throw. Branch is the only child here that is tested
                    ' for absence.
                    rowxml2(1) = element.Item("ProcessingIndicator").InnerText

                    '' ===== ใส่ข้อมูล ShipAgentInfo ======
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' Unlike the earlier pass, this path is relative to the current
                    ' DocumentControl. If it holds several ShipAgentInfo nodes, the last one's
                    ' values are the ones left in columns 2 and 3. If it holds none, both columns
                    ' stay DBNull.
                    nodeshipAgent = element.SelectNodes("ShipAgentInfo")

                    For Each elementshipAgent In nodeshipAgent
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "'", "shipagent", SqlConn) > 0 Then
                            rowxml2(2) = elementshipAgent.Item("TaxNumber").InnerText
                            ' Column 3 takes the XML Branch text only for an agent found in
                            ' shipagent. When Branch is absent, or when the agent is inserted in
                            ' this loop, column 3 is "000000".
                            If elementshipAgent.Item("Branch") Is Nothing Then
                                rowxml2(3) = "000000"
                            Else
                                rowxml2(3) = elementshipAgent.Item("Branch").InnerText
                            End If
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(elementshipAgent.Item("TaxNumber").InnerText, "'", "''") + "','000000')", SqlConn)
                            rowxml2(2) = elementshipAgent.Item("TaxNumber").InnerText
                            rowxml2(3) = "000000"
                        End If
                    Next
                    Conn.CloseConnection(SqlConn)

                    rowxml2(4) = element.Item("ModeOfTransport").InnerText
                    rowxml2(5) = element.Item("TypeOfTransport").InnerText
                    rowxml2(6) = element.Item("VesselName").InnerText
                    rowxml2(7) = element.Item("MasterName").InnerText
                    rowxml2(8) = element.Item("Nationality").InnerText

                    '' ===== ใส่ข้อมูล TonnageInfo ======
                    Dim nodeTonnageInfo As XmlNodeList
                    ' The path is relative to element, so each header row takes the tonnage of
                    ' its own DocumentControl.
                    nodeTonnageInfo = element.SelectNodes("TonnageInfo")

                    ' If there are several TonnageInfo nodes, the last one fills columns 9 to 11.
                    ' If there are none, they stay DBNull.
                    For Each elementTonnageInfo In nodeTonnageInfo
                        rowxml2(9) = gen.FormatNumber(elementTonnageInfo.Item("DeadWeight").InnerText, "3")
                        rowxml2(10) = gen.FormatNumber(elementTonnageInfo.Item("Gross").InnerText, "1")
                        rowxml2(11) = gen.FormatNumber(elementTonnageInfo.Item("Net").InnerText, "1")
                    Next

                    rowxml2(12) = element.Item("IMONumber").InnerText
                    rowxml2(13) = xUserid

                    dtX.Rows.Add(rowxml2)

                Next

                Dim GoodsShipment As XmlNodeList
                ' GoodsShipment nodes are siblings of DocumentControl under the root. They are
                ' read once, after all header rows, and are not paired with any particular
                ' DocumentControl. If there are none, the detail table is still bound but is
                ' empty.
                GoodsShipment = xmlFile.SelectNodes("/CustomsVesselSchedule/GoodsShipment")
                If GoodsShipment.Count > 0 Then
                    Dim ElementGoodsShipment As XmlNode
                    Dim rowdetailDC As DataRow

                    For Each ElementGoodsShipment In GoodsShipment
                        rowdetailDC = DetailDCUS.NewRow
                        rowdetailDC(0) = ElementGoodsShipment.Item("VoyageNumber").InnerText
                        rowdetailDC(1) = ElementGoodsShipment.Item("DischargeLoadPort").InnerText

                        '' ===== ใส่ข้อมูล ExpectedArrivalDepartureInfo ======
                        Dim nodeExpectedArrival As XmlNodeList
                        ' The path is relative to this GoodsShipment, so each voyage row gets the
                        ' date and time of its own ExpectedArrivalDepartureInfo, joined by
                        ' one space. BerthInfo and TotalGrossWeightInfo below behave the same way.
                        nodeExpectedArrival = ElementGoodsShipment.SelectNodes("ExpectedArrivalDepartureInfo")

                        ' With several ExpectedArrivalDepartureInfo nodes, the last one wins. With
                        ' none, column 2 stays DBNull.
                        For Each elementExpectedArrival In nodeExpectedArrival
                            rowdetailDC(2) = elementExpectedArrival.Item("Date").InnerText + " " + elementExpectedArrival.Item("Time").InnerText
                        Next

                        '' ===== ใส่ข้อมูล BerthInfo ======
                        Dim nodeBerthInfo As XmlNodeList
                        nodeBerthInfo = ElementGoodsShipment.SelectNodes("BerthInfo")

                        For Each elementBerthInfo In nodeBerthInfo
                            rowdetailDC(3) = elementBerthInfo.Item("Number").InnerText
                        Next
                        rowdetailDC(4) = ElementGoodsShipment.Item("LastPort").InnerText
                        rowdetailDC(5) = ElementGoodsShipment.Item("NextPort").InnerText

                        ' Blank or whitespace-only counts become "0", and other values are
                        ' trimmed, so " 12 " is stored as "12". The same rule applies to the house
                        ' and container counts below.
                        If Trim(ElementGoodsShipment.Item("NumberOfMaster").InnerText) = "" Then
                            rowdetailDC(6) = "0"
                        Else
                            rowdetailDC(6) = Trim(ElementGoodsShipment.Item("NumberOfMaster").InnerText)
                        End If
                        If Trim(ElementGoodsShipment.Item("NumberOfHouse").InnerText) = "" Then
                            rowdetailDC(7) = "0"
                        Else
                            rowdetailDC(7) = Trim(ElementGoodsShipment.Item("NumberOfHouse").InnerText)
                        End If
                        If Trim(ElementGoodsShipment.Item("NumberOfContainers").InnerText) = "" Then
                            rowdetailDC(8) = "0"
                        Else
                            rowdetailDC(8) = Trim(ElementGoodsShipment.Item("NumberOfContainers").InnerText)
                        End If
                        '' ===== ใส่ข้อมูล TotalGrossWeightInfo ======
                        Dim nodeTotalGrossWeightInfo As XmlNodeList
                        nodeTotalGrossWeightInfo = ElementGoodsShipment.SelectNodes("TotalGrossWeightInfo")

                        ' The last TotalGrossWeightInfo node supplies both the weight in column 9
                        ' and the trimmed unit code in column 10.
                        For Each elementTotalGrossWeightInfo In nodeTotalGrossWeightInfo
                            rowdetailDC(9) = gen.FormatNumber(elementTotalGrossWeightInfo.Item("Weight").InnerText, "1")
                            rowdetailDC(10) = Trim(elementTotalGrossWeightInfo.Item("UnitCode").InnerText)
                        Next
                        rowdetailDC(11) = Trim(ElementGoodsShipment.Item("MessageFunction").InnerText)
                        rowdetailDC(12) = Trim(ElementGoodsShipment.Item("LastEntry").InnerText)

                        DetailDCUS.Rows.Add(rowdetailDC)
                    Next
                End If

                ' The tables are bound only after they are fully built. The grids generate columns
                ' in DataTable order, so the indexes below follow the col1, col2 ... order above.
                dghead.DataSource = dtX
                ' Only column 3 of the header grid, which holds the branch, is opened for editing.
                dghead.Columns(3).ReadOnly = False

                dgdetail.DataSource = DetailDCUS
                ' Columns 0, 2 and 3 of the detail grid are opened for editing. These hold the
                ' voyage number, the joined arrival date and time, and the berth number.
                dgdetail.Columns(0).ReadOnly = False
                dgdetail.Columns(2).ReadOnly = False
                dgdetail.Columns(3).ReadOnly = False
                ' The label is set to the same fixed text however many GoodsShipment rows were
                ' loaded.
                lbDet.Text = "1 Port"
            Else
                ' This branch is reached when the file has an XML extension but no DocumentControl
                ' under CustomsVesselSchedule. emtryGrid is called here as it is for a non-XML
                ' file.
                MsgBox("Import File Not Match in XML Layout !!!")
                emtryGrid()
            End If
        Else
            MsgBox("Import File Not XML File !!!")
            emtryGrid()
        End If
    End Sub


End Class
