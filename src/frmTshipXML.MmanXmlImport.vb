' Imports a customs sea-cargo manifest XML file into the form's list views. btList_Click clears
' the three lists, disables both group boxes and uses the document's root element to pick an
' importer. ImportMMAN_xml adds one voyage row to lsSelect for each DocumentControl element. It
' then builds one bill row for each GoodsShipment element and sends it by CargoMovement to
' lsTranship or lsTransit, enabling the matching group box. Along the way it swaps the callsign
' for a vessel name from the callsign table and turns shipper and consignee names into customer
' codes, inserting a new customer row when a name is not found; database work goes through the
' shared Conn, SqlConn and StrConn, and rows are built in the shared AnyData and wItem.
Partial Public Class frmTshipXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ImportMMAN_xml uses this to format weight and package amounts and to build the numeric part
    ''' of new customer codes.
    ''' </summary>
    Dim gen As cls_generate

    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim format_import As String
        Dim file_import As String
        ' Every run starts from empty lists and disabled group boxes; the importer re-enables
        ' GroupBox2 or GroupBox3 only when it adds a tranship or transit row.
        lsSelect.Items.Clear()
        lsTranship.Items.Clear()
        lsTransit.Items.Clear()

        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        ' LastIndexOf is zero-based and Mid is one-based, so adding 2 starts just after the last
        ' dot: for C:\a\b.xml the dot is at index 6 and Mid from 8 gives xml. With no dot,
        ' LastIndexOf returns -1 and Mid from 1 returns the whole path.
        format_import = Mid(txPathSource.Text, txPathSource.Text.LastIndexOf(".") + 2)
        file_import = Mid(txPathSource.Text, txPathSource.Text.LastIndexOf("\") + 2)
        checkFileT(txPathSource.Text)
        ' Any other extension leaves the cleared lists empty and shows no message.
        If UCase(format_import) = "XML" Then
            Dim doc As New Xml.XmlDocument
            Dim nodelist As Xml.XmlNodeList
            'Load Data
            doc.Load(txPathSource.Text)
            ' The root element name picks the layout: a master sea cargo manifest goes to
            ' ImportMMAN_xml and a car manifest goes to ImportCMAN_xml. ImportMMAN_xml is given
            ' only the path and loads the file again itself.
            nodelist = doc.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl")
            If nodelist.Count > 0 Then
                ImportMMAN_xml(txPathSource.Text)
            Else
                nodelist = doc.SelectNodes("/CustomsCarManifest/DocumentControl")
                If nodelist.Count > 0 Then
                    ImportCMAN_xml(txPathSource.Text)
                Else
                    ' This is reached for a well-formed XML file whose root matches neither
                    ' layout; a file that is not well-formed makes doc.Load throw instead.
                    MsgBox("Import File Not Match in XML Layout !!!")
                End If
            End If

        Else
        End If
    End Sub

    Private Sub ImportMMAN_xml(ByVal path As String)
        checkFileT(path)
        Dim format_import As String
        Dim file_import As String
        ' The extension test is repeated here, so when this method is called on its own it rejects
        ' a non-XML path with its own message at the end.
        format_import = Mid(path, path.LastIndexOf(".") + 2)
        file_import = Mid(path, path.LastIndexOf("\") + 2)

        If UCase(format_import) = "XML" Then
            Dim doc As New Xml.XmlDocument
            Dim node As Xml.XmlNode
            Dim nodelist As Xml.XmlNodeList

            'Load Data
            doc.Load(path)
            nodelist = doc.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl")

            If nodelist.Count > 0 Then
                Dim Cif, Rate, UnitPrice, Adjustment, Devided As String
                Cif = ""
                Rate = ""
                UnitPrice = ""
                Adjustment = ""
                Devided = ""

                ' These are declared outside the DocumentControl loop. A value such as shiporg
                ' therefore carries over into the next voyage row when that node has no
                ' ShipAgentInfo.
                Dim VoyKey, CompanyKey, ship_to As String
                Dim Voy, shiporg, Vessel, eta As String
                CompanyKey = ""
                ship_to = ""
                shiporg = ""
                VoyKey = ""
                Voy = ""
                Vessel = ""
                eta = ""
                Dim i, index, cnt As Integer
                index = 0
                cnt = 0

                '/***********Import Voy****************************************************************************************************
                '**************************************************************************************************************************/
                For Each node In nodelist
                    ' ReferenceNumber, VoyageNumber and Callsign are read without a null check, so
                    ' a DocumentControl missing any of them throws and ends the import.
                    VoyKey = node.Item("ReferenceNumber").InnerText
                    Dim nodelist_shipagent As Xml.XmlNodeList
                    ' Only the ShipAgentInfo of the current DocumentControl node is read. When it
                    ' has several, the last TaxNumber is kept.
                    nodelist_shipagent = node.SelectNodes("ShipAgentInfo")

                    For Each nd_shipagent In nodelist_shipagent
                        shiporg = nd_shipagent.Item("TaxNumber").InnerText
                    Next

                    Voy = node.Item("VoyageNumber").InnerText

                    Vessel = node.Item("Callsign").InnerText
                    ' A connection is opened for each voyage just for the callsign lookup and is
                    ' closed right after it.
                    SqlConn = Conn.OpenConnection(StrConn)
                    Dim DsTemp As New DataSet
                    Dim DtTemp As New DataTable
                    ' Single quotes are doubled so the callsign stays inside the SQL string
                    ' literal. The vessel column of the first matching row replaces the callsign;
                    ' with no match, the callsign itself is shown as the vessel.
                    DsTemp = Conn.SelectDataset("Select top 1 * from callsign Where callsign = '" & Replace(Vessel, "'", "''") & "'", "Callsign", SqlConn)
                    DtTemp = DsTemp.Tables("Callsign")
                    If DtTemp.Rows.Count > 0 Then
                        Vessel = DtTemp.Rows(0).Item("vessel").ToString
                    Else
                        Vessel = Vessel
                    End If
                    Conn.CloseConnection(SqlConn)

                    ' BerthDate is optional. When it is present, its text gets a midnight time of
                    ' 00:00:00 appended; otherwise the ETA column is blank.
                    If Not node.Item("BerthDate") Is Nothing Then
                        eta = node.Item("BerthDate").InnerText + " 00:00:00"
                    Else
                        eta = ""
                    End If

                    ' The voyage row holds: blank, reference number, voyage number, vessel, blank,
                    ' ETA, blank, ship agent tax number.
                    AnyData = New String() {"", VoyKey, Voy, Vessel, "", eta, "", shiporg}
                    wItem = New ListViewItem(AnyData)
                    lsSelect.Items.Add(wItem)
                Next
                '/***********End Import Voy******************************************************************************************************
                '************************************************************************************************************************************/
                '/***********Import Bl******************************************************************************************************
                '**************************************************************************************************************************/
                nodelist = doc.SelectNodes("/CustomsMasterSeaCargoManifest/GoodsShipment")
                If nodelist.Count > 0 Then
                    For Each node In nodelist
                        Dim FullNo_ As String

                        Dim FullNo, markks, Descr, measure_unit As String
                        Dim weight_unit, NameOfShip, pieces As String
                        Dim isi As String
                        Dim PortDischarge, PortLoading, CMovement, DischPort As String
                        Dim name_cust, address_ship, country_ship As String
                        Dim name_cons, address_line, country_code As String
                        ' All per-bill values are reset here so nothing from the previous
                        ' GoodsShipment leaks into this row.
                        FullNo_ = ""
                        NameOfShip = ""
                        PortLoading = ""
                        PortDischarge = ""
                        Descr = ""
                        markks = ""
                        isi = ""
                        measure_unit = ""
                        pieces = ""
                        weight_unit = ""
                        FullNo = ""
                        DischPort = ""
                        name_cust = ""
                        country_ship = ""
                        address_ship = ""
                        name_cons = ""
                        country_code = ""
                        address_line = ""
                        CMovement = ""

                        index = index + 1

                        '------------------------------ ASc2.1 ---------------------------

                        i = 0
                        cnt = 0

                        ' FullNo is fixed at 1 and goes to the last column, while FullNo_ stays
                        ' empty in the third column.
                        FullNo = "1"
                        ' MasterBL is read without a null check. Its text, kept in NameOfShip, is
                        ' the bill number shown in the row and in the error messages below.
                        NameOfShip = node.Item("MasterBL").InnerText
                        If Not node.Item("PortOfLoading") Is Nothing Then PortLoading = node.Item("PortOfLoading").InnerText
                        If Not node.Item("PortOfDischarge") Is Nothing Then PortDischarge = node.Item("PortOfDischarge").InnerText

                        If Not node.Item("ShedNumberReleasePort") Is Nothing Then DischPort = node.Item("ShedNumberReleasePort").InnerText

                        Dim no_nodes As Xml.XmlNodeList
                        ' The .// path searches all descendants of this GoodsShipment. When
                        ' several TotalGrossWeightInfo elements exist, only the last one's weight
                        ' and unit are kept; with none, both columns stay blank.
                        no_nodes = node.SelectNodes(".//TotalGrossWeightInfo")
                        For Each no_nodes_ In no_nodes
                            isi = gen.FormatNumber(no_nodes_.Item("Weight").InnerText, "1")
                            measure_unit = Trim(no_nodes_.Item("UnitCode").InnerText)
                        Next

                        i = 0

                        Dim no_nodes_w As Xml.XmlNodeList
                        no_nodes_w = node.SelectNodes(".//TotalPackageInfo")
                        For Each no_nodes_w_ In no_nodes_w
                            ' The same rule applies to packages: the last TotalPackageInfo wins.
                            ' The amount goes through gen.FormatNumber with "3", while the weight
                            ' above uses "1".
                            pieces = gen.FormatNumber(no_nodes_w_.Item("Amount").InnerText, "3")
                            weight_unit = Trim(no_nodes_w_.Item("UnitCode").InnerText)
                        Next

                        '-----------------end------------------
                        i = 0
                        '------------port Loading---------------------------------
                        If Not node.Item("PortOfLoading") Is Nothing Then
                            ' This second read trims the values and makes both ports mandatory. A
                            ' missing port shows a message and returns from the whole import,
                            ' which leaves the rows already added in the lists and skips every
                            ' later bill.
                            PortLoading = Trim(node.Item("PortOfLoading").InnerText)
                        Else
                            MsgBox("Element 'Port Of Loading' Not found in BL No. : " & NameOfShip)
                            Return
                        End If

                        '------------port Discharge---------------------------------
                        If Not node.Item("PortOfDischarge") Is Nothing Then
                            PortDischarge = Trim(node.Item("PortOfDischarge").InnerText)
                        Else
                            MsgBox("Element 'Port Of Discharge' Not found in BL No. : " & NameOfShip)
                            Return
                        End If
                        '------------release port---------------------------------
                        If Not node.Item("ShedNumberReleasePort") Is Nothing Then
                            ' The release port is optional and is simply blank when absent.
                            DischPort = Trim(node.Item("ShedNumberReleasePort").InnerText)
                        Else
                            DischPort = ""
                        End If

                        '---------------Customer Shipper----------------------------
                        Dim strsql As String = ""
                        Dim dataset As New DataSet
                        Dim datatable As New DataTable
                        Dim cek_exist As Integer
                        Dim ship_code, consign_code As String
                        cek_exist = 0
                        Dim strsqls As String = ""
                        ship_code = ""
                        consign_code = ""
                        Dim no_node_shipper As Xml.XmlNodeList

                        ' Each ShipperInfo is looked up, and inserted when new, in turn; the row
                        ' uses the values of the last one.
                        no_node_shipper = node.SelectNodes(".//ShipperInfo")
                        For Each no_node_shipper_ In no_node_shipper

                            If Not no_node_shipper_.Item("Name") Is Nothing Then
                                ' Replace removes every N/A inside the trimmed text, not only an
                                ' exact N/A value, so a name of exactly N/A becomes empty.
                                name_cust = Trim(no_node_shipper_.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                name_cust = ""
                            End If

                            If Not no_node_shipper_.Item("StreetAndNumber") Is Nothing Then
                                ' StreetAndNumber is preferred over NameAndAddress, and either one
                                ' is cut to its first 70 characters.
                                address_ship = Mid(Trim(no_node_shipper_.Item("StreetAndNumber").InnerText).Replace("N/A", ""), 1, 70) 'Street
                            Else
                                If Not no_node_shipper_.Item("NameAndAddress") Is Nothing Then
                                    address_ship = Mid(Trim(no_node_shipper_.Item("NameAndAddress").InnerText).Replace("N/A", ""), 1, 70)
                                Else
                                    address_ship = ""
                                End If
                            End If

                            If Not no_node_shipper_.Item("CountryCode") Is Nothing Then
                                country_ship = Trim(no_node_shipper_.Item("CountryCode").InnerText)
                            Else
                                country_ship = ""
                            End If

                            'get customer code by name
                            Try
                                ' Quotes are doubled before the lookup, and this doubled form is
                                ' also what the list row shows for the name and address.
                                name_cust = Replace(name_cust, "'", "''")
                                address_ship = Replace(address_ship, "'", "''")
                                ' Matching is on the exact customer name, and the first matching
                                ' row supplies the code.
                                strsql = "select * from customer where cust_name = '" + name_cust + "' "
                                dataset = Conn.SelectDataset(strsql, "shipper", SqlConn)
                                datatable = dataset.Tables("shipper")
                                If datatable.Rows.Count > 0 Then
                                    ship_code = Replace(datatable.Rows(0)("cust_code").ToString, "'", "''")
                                Else
                                    strsql = "select * from customer where cust_type = 'S'"
                                    ' The value SelectData returns for the type S customer query,
                                    ' plus one, becomes the sequence number. For example, if it
                                    ' returns 41, FullZero gets 42 and width 5, and the result is
                                    ' appended after shp and the two-digit current year.
                                    cek_exist = Conn.SelectData(strsql, "shipcnt", SqlConn)
                                    cek_exist = cek_exist + 1
                                    ship_code = "shp" & Today.ToString("yy") & gen.FullZero(cek_exist.ToString, 5)
                                    strsqls = "Insert Into customer(cust_code, cust_name, cust_address, cust_country,cust_type)"
                                    strsqls = strsqls & "values('" + ship_code + "','" & name_cust _
                                    & "','" & address_ship & "','" & Replace(country_ship, "'", "''") & "','S')"
                                    ' The insert opens its own connection, and the Finally closes
                                    ' it even when the insert fails.
                                    SqlConn = Conn.OpenConnection(StrConn)
                                    Try
                                        Conn.Update_Insert_Delete_Data(strsqls, SqlConn)
                                    Finally
                                        Conn.CloseConnection(SqlConn)
                                    End Try
                                End If
                            Catch ex As Exception
                                ' Any failure in the lookup or the insert leaves the shipper code
                                ' blank; the bill row is still added.
                                ship_code = ""
                            End Try

                        Next

                        i = 0

                        '---------------Customer Consignee----------------------------
                        Dim no_node_consign As Xml.XmlNodeList
                        ' Consignees follow the same steps as shippers, using customer type C and
                        ' codes that start with con.
                        no_node_consign = node.SelectNodes(".//ConsigneeInfo")
                        For Each no_node_consign_ In no_node_consign
                            If Not no_node_consign_.Item("Name") Is Nothing Then
                                name_cons = Trim(no_node_consign_.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                name_cons = ""
                            End If

                            If Not no_node_consign_.Item("StreetAndNumber") Is Nothing Then
                                address_line = Mid(Trim(no_node_consign_.Item("StreetAndNumber").InnerText).Replace("N/A", ""), 1, 70) 'Street
                            Else
                                If Not no_node_consign_.Item("NameAndAddress") Is Nothing Then
                                    address_line = Mid(Trim(no_node_consign_.Item("NameAndAddress").InnerText).Replace("N/A", ""), 1, 70)
                                Else
                                    address_line = ""
                                End If
                            End If

                            If Not no_node_consign_.Item("CountryCode") Is Nothing Then
                                country_code = Trim(no_node_consign_.Item("CountryCode").InnerText)
                            Else
                                country_code = ""
                            End If

                            Try
                                name_cons = Replace(name_cons, "'", "''")
                                address_line = Replace(address_line, "'", "''")
                                strsql = "select * from customer where cust_name = '" + name_cons + "' "
                                dataset = Conn.SelectDataset(strsql, "Consinee", SqlConn)
                                datatable = dataset.Tables("Consinee")
                                If datatable.Rows.Count > 0 Then
                                    consign_code = Replace(datatable.Rows(0)("cust_code").ToString, "'", "''")
                                Else
                                    strsql = "select * from customer where cust_type = 'C'"
                                    cek_exist = Conn.SelectData(strsql, "shipcnt", SqlConn)
                                    cek_exist = cek_exist + 1
                                    consign_code = "con" & Today.ToString("yy") & gen.FullZero(cek_exist.ToString, 5)
                                    strsqls = "Insert Into customer(cust_code, cust_name, cust_address, cust_country,cust_type)"
                                    strsqls = strsqls & "values('" + consign_code + "','" & name_cons _
                                    & "','" & address_line & "','" & Replace(country_code, "'", "''") & "','C')"
                                    SqlConn = Conn.OpenConnection(StrConn)
                                    Try
                                        Conn.Update_Insert_Delete_Data(strsqls, SqlConn)
                                    Finally
                                        Conn.CloseConnection(SqlConn)
                                    End Try
                                End If
                            Catch ex As Exception
                                consign_code = ""
                            End Try

                        Next

                        ' ShippingMarks, DescriptionOfGoods and CargoMovement have no null check,
                        ' so a bill missing any of them throws and stops the import.
                        markks = Trim(node.Item("ShippingMarks").InnerText).Replace("N/A", "")
                        Descr = Trim(node.Item("DescriptionOfGoods").InnerText).Replace("N/A", "")
                        CMovement = Trim(node.Item("CargoMovement").InnerText)

                        i = 0
                        ' The bill row has 21 columns: blank, bill number, blank, discharge port,
                        ' loading port, release port, consignee code, name, address and country,
                        ' shipper code, name, address and country, then weight and its unit,
                        ' package amount and its unit, description, marks, and finally 1.
                        AnyData = New String() {"", NameOfShip, FullNo_, PortDischarge, PortLoading, DischPort, consign_code, _
                        name_cons, address_line, country_code, ship_code, name_cust, address_ship, country_ship, isi, measure_unit, pieces, weight_unit, Descr, markks, FullNo}
                        wItem = New ListViewItem(AnyData)
                        ' CargoMovement 3 goes to the tranship list, and 7 or L goes to the
                        ' transit list; each enables its group box. Any other code builds the row
                        ' but adds it to neither list.
                        If CMovement = "3" Then
                            lsTranship.Items.Add(wItem)
                            GroupBox2.Enabled = True
                        ElseIf CMovement = "7" Or CMovement = "L" Then
                            lsTransit.Items.Add(wItem)
                            GroupBox3.Enabled = True
                        End If
                    Next
                End If
            Else
                ' This is reached when the root is not a master sea cargo manifest, for example
                ' when this method is called directly with a car manifest.
                MsgBox("Import File Not Match in XML Layout !!!")
            End If
        Else
            ' This is shown only when the text after the last dot is not xml in any letter case.
            MsgBox("Import File Not XML File !!!")
        End If
    End Sub

End Class
