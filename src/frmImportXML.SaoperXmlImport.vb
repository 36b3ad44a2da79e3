' Imports a customs ship-agent-operator XML file into two grids. Each DocumentControl element
' becomes a header row in dghead, and each GoodsShipment element becomes a detail row in dgdetail.
' Along the way, tax numbers from CompanyInfo, ShipAgentInfo and ContainerOperatorsInfo are looked
' up in the shipagent table and inserted when missing, and each callsign is checked against the
' callsign table. Database work goes through Conn on the form-level SqlConn, which is opened and
' closed around each group of queries. A wrong extension or a file with no DocumentControl shows a
' message and calls emtryGrid instead.
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Expects a full Windows path, because the extension and the file name are cut at the last '.'
    ''' and the last '\'.
    ''' </summary>
    Private Sub ImportSAOPER_xml(ByVal path As String)
        checkFileT(path)
        Dim filetype As String, FileName As String

        ' Mid is 1-based and LastIndexOf is 0-based, so +2 starts right after the dot. For
        ' C:\in\a.xml the dot is at index 7, and Mid(path, 9) gives xml. With no dot, LastIndexOf
        ' returns -1 and the whole path is compared.
        filetype = Mid(path, path.LastIndexOf(".") + 2)
        FileName = Mid(path, path.LastIndexOf("\") + 2)
        ' UCase makes the check case-insensitive, so .XML and .xml both pass.
        If UCase(filetype) = "XML" Then
            Dim doc As New XmlDocument
            doc.Load(path)
            Dim node As XmlNode
            ' Only DocumentControl elements directly under the root CustomsShipAgentOperator
            ' count, and zero matches is treated as the wrong layout.
            Dim nodelist As XmlNodeList = doc.SelectNodes("/CustomsShipAgentOperator/DocumentControl") '--access on root of xml file

            If nodelist.Count > 0 Then
                Dim bom As String = ""
                Dim prefix As String = ""
                Dim Period As String = ""
                Dim VoyageNo As String = ""
                Dim callsign As String = ""
                Dim ctrlnum As String = ""
                Dim xmlid As String = ""
                Dim companytaxid As String = ""
                ' SqlConn, ds and dt are form-level fields reused here. The Finally closes the
                ' connection even if the query or Rows(0) throws, for example when no profile row
                ' has flag '1'.
                SqlConn = Conn.OpenConnection(StrConn)
                Try
                    ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                    dt = ds.Tables("profile")
                    xmlid = dt.Rows(0)("xml_user_id").ToString
                    companytaxid = dt.Rows(0)("company_tax_no").ToString
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try

                ' Header columns by index: voyage number, callsign, control number, an empty
                ' column, company tax number and branch, ship agent tax number and branch, berth
                ' date-time, discharge/load port, and XML user id from the profile.
                Dim tablebom As New DataTable("HSAOPER")
                tablebom.Columns.Add("col1", GetType(String))
                tablebom.Columns.Add("col2", GetType(String))
                tablebom.Columns.Add("col3", GetType(String))
                tablebom.Columns.Add("col4", GetType(String))
                tablebom.Columns.Add("col5", GetType(String))
                tablebom.Columns.Add("col6", GetType(String))
                tablebom.Columns.Add("col7", GetType(String))
                tablebom.Columns.Add("col8", GetType(String))
                tablebom.Columns.Add("col9", GetType(String))
                tablebom.Columns.Add("col10", GetType(String))
                tablebom.Columns.Add("col11", GetType(String))

                ' Detail columns by index: operator tax number and branch, house count, container
                ' count, gross weight and unit, package amount and unit, and last entry.
                Dim tablesubbom As New DataTable("DSAOPER")
                tablesubbom.Columns.Add("col1", GetType(String))
                tablesubbom.Columns.Add("col2", GetType(String))
                tablesubbom.Columns.Add("col3", GetType(String))
                tablesubbom.Columns.Add("col4", GetType(String))
                tablesubbom.Columns.Add("col5", GetType(String))
                tablesubbom.Columns.Add("col6", GetType(String))
                tablesubbom.Columns.Add("col7", GetType(String))
                tablesubbom.Columns.Add("col8", GetType(String))
                tablesubbom.Columns.Add("col9", GetType(String))


                Conn.CloseConnection(SqlConn)
                Dim countrec As Integer = 0
                For Each node In nodelist
                    Dim row As DataRow
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' These paths start at the root, so every pass of the outer loop rechecks
                    ' CompanyInfo and ShipAgentInfo under all DocumentControl elements, not just
                    ' the current one. An absent tax number is inserted as code, tax id and
                    ' company tax id, with branch 000000.
                    Dim ShipAgentnodelist As XmlNodeList = doc.SelectNodes("/CustomsShipAgentOperator/DocumentControl/CompanyInfo") '--access on root of xml file
                    For Each shipnode In ShipAgentnodelist
                        ' Replace doubles single quotes so the text stays inside the SQL literal,
                        ' so O'B becomes O''B.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)

                        End If
                    Next
                    ShipAgentnodelist = doc.SelectNodes("/CustomsShipAgentOperator/DocumentControl/ShipAgentInfo") '--access on root of xml file
                    For Each shipnode In ShipAgentnodelist
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)

                        End If
                    Next
                    Conn.CloseConnection(SqlConn)

                    SetgridHeaderStyle(dghead)

                    row = tablebom.NewRow
                    row(0) = node("VoyageNumber").InnerText
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' An unknown callsign does not stop the import: the user is told and column 1
                    ' is left blank.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(node("Callsign").InnerText, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        row(1) = node("Callsign").InnerText
                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        row(1) = ""
                    End If
                    Conn.CloseConnection(SqlConn)

                    ' Column 3 is always set to an empty string.
                    row(2) = node("ReceivedControlNumber").InnerText()
                    row(3) = ""
                    SqlConn = Conn.OpenConnection(StrConn)
                    Try
                    ' This relative path reads only the CompanyInfo children of the current
                    ' DocumentControl. With several, the last one's tax number and branch win. A
                    ' missing Branch element defaults to 000000, while a missing TaxNumber makes
                    ' InnerText throw.
                    ShipAgentnodelist = node.SelectNodes("CompanyInfo") '--access under this DocumentControl
                    For Each shipnode In ShipAgentnodelist
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                            row(4) = shipnode("TaxNumber").InnerText
                            If shipnode("Branch") Is Nothing Then
                                row(5) = "000000"
                            Else
                                row(5) = shipnode("Branch").InnerText
                            End If
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "','000000')", SqlConn)
                            row(4) = shipnode("TaxNumber").InnerText
                            row(5) = "000000"
                        End If
                        Conn.CloseConnection(SqlConn)
                    Next
                    ' Unlike CompanyInfo, an unknown ship agent aborts the whole import. Exit Sub
                    ' returns before either grid is bound, and the Finally still closes the
                    ' connection. The earlier root-level pass has already tried to insert the same
                    ' untrimmed tax text.
                    ShipAgentnodelist = node.SelectNodes("ShipAgentInfo") '--access under this DocumentControl
                    For Each shipnode In ShipAgentnodelist
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(shipnode("TaxNumber").InnerText, "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                            row(6) = shipnode("TaxNumber").InnerText
                            If shipnode("Branch") Is Nothing Then
                                row(7) = "000000"
                            Else
                                row(7) = shipnode("Branch").InnerText
                            End If
                        Else
                            MsgBox("Tax ID = " & shipnode("TaxNumber").InnerText & " ไม่มีอยู่ใน Master Shipagent กรุณาบันทึกก่อนทำการ Import")
                            Exit Sub
                        End If
                        Conn.CloseConnection(SqlConn)
                    Next
                    Finally
                        Conn.CloseConnection(SqlConn)
                    End Try
                    ' A midnight time is appended to the berth date, so a value D becomes "D
                    ' 00:00:00".
                    row(8) = node("BerthDate").InnerText & " 00:00:00"
                    row(9) = node("DischargeLoadPort").InnerText
                    row(10) = xmlid
                    tablebom.Rows.Add(row)
                Next

                ' Detail rows are built independently of the header rows. If no GoodsShipment
                ' exists, the detail table stays empty and countrec stays 0.
                Dim tableContainnodelist As XmlNodeList = doc.SelectNodes("/CustomsShipAgentOperator/GoodsShipment") '--access on root of xml file

                If tableContainnodelist.Count > 0 Then
                    For Each containnode As XmlNode In tableContainnodelist
                        countrec = countrec + 1
                        Dim row As DataRow
                        row = tablesubbom.NewRow
                        SqlConn = Conn.OpenConnection(StrConn)
                        ' The .// path searches all descendants of this GoodsShipment, and with
                        ' several operators the last one fills columns 0 and 1.
                        Dim ShipAgentnodelist As XmlNodeList = containnode.SelectNodes(".//ContainerOperatorsInfo")
                        For Each shipnode In ShipAgentnodelist
                            ' The lookup, the insert and the grid cell all use the trimmed tax
                            ' number.
                            If Conn.SelectData("Select * from shipagent Where tax_id = '" & Replace(Trim(shipnode("TaxNumber").InnerText), "'", "''") & "'", "shipagent", SqlConn) > 0 Then
                                row(0) = Trim(shipnode("TaxNumber").InnerText)
                                If shipnode("Branch") Is Nothing Then
                                    row(1) = "000000"
                                Else
                                    row(1) = shipnode("Branch").InnerText
                                End If
                            Else
                                Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Replace(Trim(shipnode("TaxNumber").InnerText), "'", "''") & "','" & Replace(Trim(shipnode("TaxNumber").InnerText), "'", "''") & "','" & Replace(Trim(shipnode("TaxNumber").InnerText), "'", "''") & "','000000')", SqlConn)
                                row(0) = Trim(shipnode("TaxNumber").InnerText)
                                row(1) = "000000"
                            End If
                            Conn.CloseConnection(SqlConn)
                        Next

                        row(2) = containnode("NumberOfHouse").InnerText
                        row(3) = containnode("NumberOfContainers").InnerText
                        Dim TotalGrossWeightInfonodelist As XmlNodeList = containnode.SelectNodes(".//TotalGrossWeightInfo")
                        For Each weightnode In TotalGrossWeightInfonodelist
                            ' Weight and package amount pass through gen.FormatNumber with "1" and
                            ' "3" respectively. The last matching TotalGrossWeightInfo or
                            ' TotalPackageInfo wins, and if none exists those columns are left
                            ' unset.
                            row(4) = gen.FormatNumber(weightnode("Weight").InnerText, "1")
                            row(5) = weightnode("UnitCode").InnerText
                        Next
                        Dim TotalPackageInfonodelist As XmlNodeList = containnode.SelectNodes(".//TotalPackageInfo")
                        For Each packagenode In TotalPackageInfonodelist
                            row(6) = gen.FormatNumber(packagenode("Amount").InnerText, "3")
                            row(7) = packagenode("UnitCode").InnerText
                        Next
                        row(8) = containnode("LastEntry").InnerText
                        tablesubbom.Rows.Add(row)
                    Next
                End If
                ' Binding happens only after both tables are complete. Header columns 2, 5, 7 and
                ' 8 (control number, company branch, ship agent branch, berth date) are made
                ' editable, as are detail columns 1, 4 and 6 (operator branch, weight, package
                ' amount).
                dghead.DataSource = tablebom
                dghead.Columns(2).ReadOnly = False
                dghead.Columns(5).ReadOnly = False
                dghead.Columns(7).ReadOnly = False
                dghead.Columns(8).ReadOnly = False
                dgdetail.DataSource = tablesubbom
                dgdetail.Columns(1).ReadOnly = False
                dgdetail.Columns(4).ReadOnly = False
                dgdetail.Columns(6).ReadOnly = False
                ' countrec equals the number of GoodsShipment rows added to the detail table.
                lbDet.Text = countrec.ToString & " Opt Tax Id.(s)"
                Exit Sub
            Else
                ' Reached when the file is XML but has no
                ' /CustomsShipAgentOperator/DocumentControl element.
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
