' Imports a vessel schedule XML file into two grids on the import form and controls when edits to
' the header grid are committed. ImportCusrep_xml checks the file extension and loads the
' document. It reads the active profile's user id from the database and registers any unknown ship
' agent in the shipagent table. It then builds one header row per DocumentControl element and one
' detail row per GoodsShipment element. The two tables are bound to dghead and dgdetail, and the
' dirty-state handler then governs how dghead cell edits are committed.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes each edit in dghead into its bound value as soon as the cell becomes dirty, so the
    ''' value is updated before the user leaves the cell. The exceptions are column 10 when the
    ''' document type is MMAN and column 8 when it is CLIS, which keep the normal commit on cell
    ''' exit.
    ''' </summary>
    Private Sub dghead_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dghead.CurrentCellDirtyStateChanged
        Select Case cbDoctype.Text
            Case "MMAN"
                ' The empty Case 10 (and Case 8 below) deliberately does nothing, so only the
                ' other columns are committed immediately.
                Dim CurCI As Integer = dghead.CurrentCell.ColumnIndex
                Select Case CurCI
                    Case 10
                    Case Else
                        dghead.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End Select
            Case "CLIS"
                Dim CurCI As Integer = dghead.CurrentCell.ColumnIndex
                Select Case CurCI
                    Case 8
                    Case Else
                        dghead.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End Select

            Case Else
                dghead.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Select
    End Sub

    Private Sub ImportCusrep_xml(ByVal path As String)

        checkFileT(path)
        ' Mid is 1-based while LastIndexOf is 0-based, hence the +2. For "C:\in\a.xml" the dot is
        ' at index 8, Mid starts at 10 and gives "xml". A path with no dot gives -1 + 2 = 1, so
        ' the whole path is returned and fails the XML check.
        Dim filetype As String = Mid(path, path.LastIndexOf(".") + 2)
        Dim filename As String = Mid(path, path.LastIndexOf("\") + 2)


        ' UCase makes the extension check case-insensitive, so ".Xml" and ".XML" are both
        ' accepted.
        If UCase(filetype) = "XML" Then
            Dim xml As XmlDocument
            Dim rowxml2 As DataRow

            '--------------read head section---------------
            Dim nodelistL As XmlNodeList
            Dim nodeL As XmlNode
            Dim nodeG As XmlNode
            xml = New XmlDocument
            xml.Load(path)
            ' A document without a CustomsVesselSchedule/DocumentControl element is treated as the
            ' wrong layout and falls through to the mismatch message.
            nodelistL = xml.SelectNodes("/CustomsVesselSchedule/DocumentControl")
            If nodelistL.Count > 0 Then

                Dim aCode As String = ""
                Dim sDate As String = ""
                Dim Cus As String = ""
                Dim CusName As String = ""
                Dim pId As String = ""
                Dim Cname As String = ""
                Dim Bname As String = ""
                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                Conn.CloseConnection(SqlConn)
                dt = ds.Tables("profile")
                ' Needs at least one profile row with flag '1'; with none, Rows(0) throws. Only
                ' the first matching row's xml_user_id is used, and it is stamped into every
                ' header row.
                pId = dt.Rows(0).Item("xml_user_id").ToString

                ' Header table with 14 string columns, filled positionally: callsign, processing
                ' indicator, agent tax number, branch, mode, type, vessel, master, nationality,
                ' deadweight, net, gross, IMO number, profile user id.
                Dim dtX As DataTable = New DataTable("HCUSREP")
                dtX.Columns.Add("col1", GetType(String))
                dtX.Columns.Add("col2", GetType(String))
                dtX.Columns.Add("col3", GetType(String))
                dtX.Columns.Add("col4", GetType(String))
                dtX.Columns.Add("col5", GetType(String))
                dtX.Columns.Add("col6", GetType(String))
                dtX.Columns.Add("col7", GetType(String))
                dtX.Columns.Add("col8", GetType(String))
                dtX.Columns.Add("col9", GetType(String))
                dtX.Columns.Add("col10", GetType(String))
                dtX.Columns.Add("col11", GetType(String))
                dtX.Columns.Add("col12", GetType(String))
                dtX.Columns.Add("col13", GetType(String))
                dtX.Columns.Add("col14", GetType(String))

                ' Detail table with 13 string columns: voyage, port, arrival date and time, berth,
                ' last port, next port, three counts, gross weight, weight unit, message function,
                ' last entry.
                Dim dtX2 As DataTable = New DataTable("DCUSREP")
                dtX2.Columns.Add("col1", GetType(String))
                dtX2.Columns.Add("col2", GetType(String))
                dtX2.Columns.Add("col3", GetType(String))
                dtX2.Columns.Add("col4", GetType(String))
                dtX2.Columns.Add("col5", GetType(String))
                dtX2.Columns.Add("col6", GetType(String))
                dtX2.Columns.Add("col7", GetType(String))
                dtX2.Columns.Add("col8", GetType(String))
                dtX2.Columns.Add("col9", GetType(String))
                dtX2.Columns.Add("col10", GetType(String))
                dtX2.Columns.Add("col11", GetType(String))
                dtX2.Columns.Add("col12", GetType(String))
                dtX2.Columns.Add("col13", GetType(String))
                Conn.CloseConnection(SqlConn)

                For Each nodeL In nodelistL
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' This path is absolute, so every ShipAgentInfo in the document is checked on
                    ' each pass. Any tax number not yet in shipagent is inserted, with the tax
                    ' number used as code and company tax id and branch '000000'.
                    Dim nHead As XmlNodeList = xml.SelectNodes("/CustomsVesselSchedule/DocumentControl/ShipAgentInfo")
                    For Each inH In nHead
                        ' Single quotes in the XML text are doubled so the value stays inside the
                        ' SQL string literal.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "','000000')", SqlConn)
                        End If

                    Next
                    Conn.CloseConnection(SqlConn)
                    SetgridHeaderStyle(dghead)
                    rowxml2 = dtX.NewRow
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' An unknown callsign does not stop the import: the user is warned and the
                    ' callsign column is left blank.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(nodeL.Item("Callsign").InnerText, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        rowxml2.Item(0) = nodeL.Item("Callsign").InnerText
                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        rowxml2.Item(0) = ""
                    End If
                    Conn.CloseConnection(SqlConn)

                    rowxml2.Item(1) = nodeL.Item("ProcessingIndicator").InnerText
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' Because the earlier pass has already inserted missing agents, this lookup
                    ' normally succeeds. The branch is taken from the Branch element, or defaults
                    ' to "000000" when the element is absent. With several ShipAgentInfo nodes,
                    ' the last one fills columns 2 and 3.
                    nHead = nodeL.SelectNodes("ShipAgentInfo")
                    For Each inH In nHead
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "'", "shipagent", SqlConn) > 0 Then
                            rowxml2.Item(2) = inH.Item("TaxNumber").InnerText
                            If inH.Item("Branch") Is Nothing Then
                                rowxml2.Item(3) = "000000"
                            Else
                                rowxml2.Item(3) = inH.Item("Branch").InnerText
                            End If
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "','" + Replace(inH.Item("TaxNumber").InnerText, "'", "''") + "','000000')", SqlConn)
                            rowxml2.Item(2) = inH.Item("TaxNumber").InnerText
                            rowxml2.Item(3) = "000000"
                        End If
                    Next
                    Conn.CloseConnection(SqlConn)

                    ' Item returns Nothing for a missing child element, so any of these required
                    ' elements being absent makes InnerText throw.
                    rowxml2.Item(4) = nodeL.Item("ModeOfTransport").InnerText
                    rowxml2.Item(5) = nodeL.Item("TypeOfTransport").InnerText
                    rowxml2.Item(6) = nodeL.Item("VesselName").InnerText
                    rowxml2.Item(7) = nodeL.Item("MasterName").InnerText
                    rowxml2.Item(8) = nodeL.Item("Nationality").InnerText
                    ' With several TonnageInfo nodes, the last one's values remain. With none,
                    ' columns 9 to 11 stay DBNull.
                    nHead = nodeL.SelectNodes("TonnageInfo")
                    For Each inH In nHead
                        rowxml2.Item(9) = gen.FormatNumber(inH.Item("DeadWeight").InnerText, "3")
                        rowxml2.Item(10) = gen.FormatNumber(inH.Item("Net").InnerText, "1")
                        rowxml2.Item(11) = gen.FormatNumber(inH.Item("Gross").InnerText, "1")
                    Next


                    rowxml2.Item(12) = nodeL.Item("IMONumber").InnerText
                    rowxml2.Item(13) = pId
                    dtX.Rows.Add(rowxml2)
                Next

                Dim nHead2 As XmlNodeList = xml.SelectNodes("/CustomsVesselSchedule/GoodsShipment")
                If nHead2.Count > 0 Then
                    For Each nodeG In nHead2
                        rowxml2 = dtX2.NewRow
                        rowxml2.Item(0) = nodeG.Item("VoyageNumber").InnerText
                        rowxml2.Item(1) = nodeG.Item("DischargeLoadPort").InnerText
                        Dim nHead3 As XmlNodeList = nodeG.SelectNodes("ExpectedArrivalDepartureInfo")
                        ' Date and Time are joined with a single space into one column. As with
                        ' the other repeated groups below, the last occurrence wins.
                        For Each inH2 In nHead3
                            rowxml2.Item(2) = inH2.Item("Date").InnerText + " " + inH2.Item("Time").InnerText
                        Next
                        Dim nHead7 As XmlNodeList = nodeG.SelectNodes("BerthInfo")
                        For Each inH7 In nHead7
                            rowxml2.Item(3) = inH7.Item("Number").InnerText
                        Next
                        rowxml2.Item(4) = nodeG.Item("LastPort").InnerText
                        rowxml2.Item(5) = nodeG.Item("NextPort").InnerText
                        ' Blank or whitespace-only counts are stored as "0", so these three
                        ' columns always hold a value. Non-blank counts are stored trimmed.
                        If Trim(nodeG.Item("NumberOfMaster").InnerText) = "" Then
                            rowxml2.Item(6) = "0"
                        Else
                            rowxml2.Item(6) = Trim(nodeG.Item("NumberOfMaster").InnerText)
                        End If
                        If Trim(nodeG.Item("NumberOfHouse").InnerText) = "" Then
                            rowxml2.Item(7) = "0"
                        Else
                            rowxml2.Item(7) = Trim(nodeG.Item("NumberOfHouse").InnerText)
                        End If
                        If Trim(nodeG.Item("NumberOfContainers").InnerText) = "" Then
                            rowxml2.Item(8) = "0"
                        Else
                            rowxml2.Item(8) = Trim(nodeG.Item("NumberOfContainers").InnerText)
                        End If
                        Dim nHead9 As XmlNodeList = nodeG.SelectNodes("TotalGrossWeightInfo")
                        For Each inH9 In nHead9
                            rowxml2.Item(9) = gen.FormatNumber(inH9.Item("Weight").InnerText, "1")
                            rowxml2.Item(10) = Trim(inH9.Item("UnitCode").InnerText)
                        Next
                        rowxml2.Item(11) = Trim(nodeG.Item("MessageFunction").InnerText)
                        rowxml2.Item(12) = Trim(nodeG.Item("LastEntry").InnerText)
                        dtX2.Rows.Add(rowxml2)
                    Next
                End If

                ' Binding replaces whatever the grids showed before. Column 3 of the header
                ' (branch) is explicitly made editable.
                dghead.DataSource = dtX
                dghead.Columns(3).ReadOnly = False

                dgdetail.DataSource = dtX2


                ' Voyage, arrival date and time, and berth are the detail columns explicitly made
                ' editable.
                dgdetail.Columns(0).ReadOnly = False
                dgdetail.Columns(2).ReadOnly = False
                dgdetail.Columns(3).ReadOnly = False
                ' The label text is fixed at "1 Port" whatever the number of detail rows.
                lbDet.Text = "1 Port"

            Else
                ' Reached when the file has the .xml extension but lacks the expected
                ' DocumentControl root path; the grids are then cleared through emtryGrid.
                MsgBox("Import File Not Match in XML Layout !!!")
                emtryGrid()
            End If

        Else
            ' Non-XML files are rejected without being opened, and the grids are cleared.
            MsgBox("Import File Not XML File !!!")
            emtryGrid()
        End If
    End Sub

End Class
