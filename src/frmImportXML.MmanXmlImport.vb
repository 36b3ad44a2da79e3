' Reads a master sea cargo manifest XML file and fills three grids. It builds one header row per
' DocumentControl element, one detail row per GoodsShipment element and one container row per
' ContainerDetail found inside each shipment. Along the way it checks each callsign against the
' callsign table. It also inserts any ship agent or container operator tax number that the
' shipagent table does not yet hold. All three DataTables are built in memory and bound to the
' grids only at the very end, so a run that stops early leaves every grid bound to its previous
' source. Container rows carry the MasterBL text and a per-shipment sequence number, which tie
' them back to their detail row.
#Region "Imports"
Imports System.Xml
#End Region

Partial Public Class frmImportXML
    Inherits Form

    ''' <summary>
    ''' Takes a full file path. It rejects the file unless its extension is XML in any letter case
    ''' and the document holds CustomsMasterSeaCargoManifest/DocumentControl, and it calls emtryGrid
    ''' in both rejection cases. Errors thrown by XmlDocument.Load, by the database calls or by a
    ''' missing required element are not caught here and propagate to the caller. Every column of
    ''' the three tables is typed String, so numbers assigned to them, such as 0 or a counter, are
    ''' stored as their text.
    ''' </summary>
    Private Sub ImportMMAN_xml(ByVal path As String)
        ' checkFileT runs before the extension test, so it is called even for a path that is then
        ' rejected as not being an XML file.
        Call checkFileT(path)
        Dim extension, filename As String
        ' LastIndexOf is zero-based and Mid is one-based, so adding 2 starts the slice just after
        ' the last dot. For example, in "C:\in\m.xml" the dot sits at index 7, Mid starts at
        ' position 9 and the result is "xml". A path with no dot gives -1 + 2 = 1, so the whole
        ' path is returned.
        extension = Mid(path, path.LastIndexOf(".") + 2)
        ' Uses the same arithmetic on the last backslash, so "C:\in\m.xml" yields "m.xml". A path
        ' without a backslash yields the whole path.
        filename = Mid(path, path.LastIndexOf("\") + 2)
        ' UCase makes the test case-insensitive, so "m.Xml" is accepted. "m.xml.bak" yields "bak"
        ' and is rejected, because only the text after the last dot counts.
        If UCase(extension) = "XML" Then
            Dim xmlDoc As New XmlDocument
            ' With no resolver, DTDs and external entities referenced by the file are not fetched
            ' while it loads.
            xmlDoc.XmlResolver = Nothing
            ' Load parses the whole file into memory. Malformed XML raises an XmlException here,
            ' before any database work.
            xmlDoc.Load(path)
            Dim xmlNodes As XmlNodeList
            ' The path is absolute and has no namespace prefixes, so it matches only a root
            ' element named exactly CustomsMasterSeaCargoManifest with no namespace. Element names
            ' are case-sensitive. A file whose root sits in a default namespace matches nothing
            ' and is reported as a layout mismatch.
            xmlNodes = xmlDoc.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl")
            If xmlNodes.Count > 0 Then
                Dim Callsign As String
                Callsign = ""
                Dim Sub_Branch As String
                Sub_Branch = ""
                Dim Vgar As String
                Vgar = ""
                Dim Master_BL As String
                Master_BL = ""
                Dim Type_BL As String
                Type_BL = ""
                Dim Company_tax_id As String
                Company_tax_id = ""
                Dim User_id As String
                User_id = ""



                'หาค่า User id  
                SqlConn = Conn.OpenConnection(StrConn)
                ' Fetches the profile rows whose flag is '1'. Only the first of them is used
                ' below.
                ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                Conn.CloseConnection(SqlConn)
                dt = ds.Tables("profile")
                ' Rows(0) requires at least one profile row with flag '1'; with none, this indexer
                ' throws before any table is built. The value read here is written into column 9
                ' of every header row.
                User_id = dt.Rows(0).Item("xml_user_id").ToString

                Dim dt_Head As DataTable
                Dim dt_Detail As DataTable
                Dim dt_Sub_Detail As DataTable

                ' Header columns by index: 0 VoyageNumber, 1 Callsign, 2 ReceivedControlNumber, 3
                ' empty, 4 and 5 ship agent tax number and branch, 6 and 7 container operator tax
                ' number and branch, 8 berth date with time, 9 profile user id, 10 empty, 11 ship
                ' agent tax number again, 12 empty.
                dt_Head = New DataTable("HMMAN")
                dt_Head.Columns.Add("col1", GetType(String))
                dt_Head.Columns.Add("col2", GetType(String))
                dt_Head.Columns.Add("col3", GetType(String))
                dt_Head.Columns.Add("col4", GetType(String))
                dt_Head.Columns.Add("col5", GetType(String))
                dt_Head.Columns.Add("col6", GetType(String))
                dt_Head.Columns.Add("col7", GetType(String))
                dt_Head.Columns.Add("col8", GetType(String))
                dt_Head.Columns.Add("col9", GetType(String))
                dt_Head.Columns.Add("col10", GetType(String))
                dt_Head.Columns.Add("col11", GetType(String))
                dt_Head.Columns.Add("col12", GetType(String))
                dt_Head.Columns.Add("col13", GetType(String))

                ' Detail columns by index. 0 is MasterBL. 1 to 6 hold weight, measurement and
                ' package values, each followed by its unit. 7 to 10 hold ports, place of delivery
                ' and shed. 11 to 19 hold the shipper, 20 to 28 the consignee, 29 to 37 the notify
                ' party and 38 to 46 the transhipment applicant. 47 to 53 hold UCR, marks,
                ' description, movement, cargo type, UNDG and IMO class. 54 to 67 hold seven
                ' charge value and currency pairs, 68 holds LastEntry, and 69 to 72 hold the
                ' combined name-and-address text of the four parties.
                dt_Detail = New DataTable("DMMAN")
                dt_Detail.Columns.Add("col1", GetType(String))
                dt_Detail.Columns.Add("col2", GetType(String))
                dt_Detail.Columns.Add("col3", GetType(String))
                dt_Detail.Columns.Add("col4", GetType(String))
                dt_Detail.Columns.Add("col5", GetType(String))
                dt_Detail.Columns.Add("col6", GetType(String))
                dt_Detail.Columns.Add("col7", GetType(String))
                dt_Detail.Columns.Add("col8", GetType(String))
                dt_Detail.Columns.Add("col9", GetType(String))
                dt_Detail.Columns.Add("col10", GetType(String))
                dt_Detail.Columns.Add("col11", GetType(String))
                dt_Detail.Columns.Add("col12", GetType(String))
                dt_Detail.Columns.Add("col13", GetType(String))
                dt_Detail.Columns.Add("col14", GetType(String))
                dt_Detail.Columns.Add("col15", GetType(String))
                dt_Detail.Columns.Add("col16", GetType(String))
                dt_Detail.Columns.Add("col17", GetType(String))
                dt_Detail.Columns.Add("col18", GetType(String))
                dt_Detail.Columns.Add("col19", GetType(String))
                dt_Detail.Columns.Add("col20", GetType(String))
                dt_Detail.Columns.Add("col21", GetType(String))
                dt_Detail.Columns.Add("col22", GetType(String))
                dt_Detail.Columns.Add("col23", GetType(String))
                dt_Detail.Columns.Add("col24", GetType(String))
                dt_Detail.Columns.Add("col25", GetType(String))
                dt_Detail.Columns.Add("col26", GetType(String))
                dt_Detail.Columns.Add("col27", GetType(String))
                dt_Detail.Columns.Add("col28", GetType(String))
                dt_Detail.Columns.Add("col29", GetType(String))
                dt_Detail.Columns.Add("col30", GetType(String))
                dt_Detail.Columns.Add("col31", GetType(String))
                dt_Detail.Columns.Add("col32", GetType(String))
                dt_Detail.Columns.Add("col33", GetType(String))
                dt_Detail.Columns.Add("col34", GetType(String))
                dt_Detail.Columns.Add("col35", GetType(String))
                dt_Detail.Columns.Add("col36", GetType(String))
                dt_Detail.Columns.Add("col37", GetType(String))
                dt_Detail.Columns.Add("col38", GetType(String))
                dt_Detail.Columns.Add("col39", GetType(String))
                dt_Detail.Columns.Add("col40", GetType(String))
                dt_Detail.Columns.Add("col41", GetType(String))
                dt_Detail.Columns.Add("col42", GetType(String))
                dt_Detail.Columns.Add("col43", GetType(String))
                dt_Detail.Columns.Add("col44", GetType(String))
                dt_Detail.Columns.Add("col45", GetType(String))
                dt_Detail.Columns.Add("col46", GetType(String))
                dt_Detail.Columns.Add("col47", GetType(String))
                dt_Detail.Columns.Add("col48", GetType(String))
                dt_Detail.Columns.Add("col49", GetType(String))
                dt_Detail.Columns.Add("col50", GetType(String))
                dt_Detail.Columns.Add("col51", GetType(String))
                dt_Detail.Columns.Add("col52", GetType(String))
                dt_Detail.Columns.Add("col53", GetType(String))
                dt_Detail.Columns.Add("col54", GetType(String))
                dt_Detail.Columns.Add("col55", GetType(String))
                dt_Detail.Columns.Add("col56", GetType(String))
                dt_Detail.Columns.Add("col57", GetType(String))
                dt_Detail.Columns.Add("col58", GetType(String))
                dt_Detail.Columns.Add("col59", GetType(String))
                dt_Detail.Columns.Add("col60", GetType(String))
                dt_Detail.Columns.Add("col61", GetType(String))
                dt_Detail.Columns.Add("col62", GetType(String))
                dt_Detail.Columns.Add("col63", GetType(String))
                dt_Detail.Columns.Add("col64", GetType(String))
                dt_Detail.Columns.Add("col65", GetType(String))
                dt_Detail.Columns.Add("col66", GetType(String))
                dt_Detail.Columns.Add("col67", GetType(String))
                dt_Detail.Columns.Add("col68", GetType(String))
                dt_Detail.Columns.Add("col69", GetType(String))
                dt_Detail.Columns.Add("col70", GetType(String))
                dt_Detail.Columns.Add("col71", GetType(String))
                dt_Detail.Columns.Add("col72", GetType(String))
                dt_Detail.Columns.Add("col73", GetType(String))


                ' Container columns by index: 0 Number, 1 Status, 2 RackIndicator, 3 cargo type, 4
                ' UNDG number, 5 IMO class, 6 LastEntry, 7 MasterBL of the owning shipment, 8
                ' sequence number within that shipment.
                dt_Sub_Detail = New DataTable("SMMAN")
                dt_Sub_Detail.Columns.Add("col1", GetType(String))
                dt_Sub_Detail.Columns.Add("col2", GetType(String))
                dt_Sub_Detail.Columns.Add("col3", GetType(String))
                dt_Sub_Detail.Columns.Add("col4", GetType(String))
                dt_Sub_Detail.Columns.Add("col5", GetType(String))
                dt_Sub_Detail.Columns.Add("col6", GetType(String))
                dt_Sub_Detail.Columns.Add("col7", GetType(String))
                dt_Sub_Detail.Columns.Add("col8", GetType(String))
                dt_Sub_Detail.Columns.Add("col9", GetType(String))

                Dim Tax_num_Ship As String, Tax_num_Con As String

                Tax_num_Ship = ""
                Tax_num_Con = ""

                Dim Tax_num_CYO_R As String
                Tax_num_CYO_R = ""

                Dim Tax_num_Notify As String
                Tax_num_Notify = ""
                Dim TO_UCR As String
                TO_UCR = ""
                ' Counts GoodsShipment elements for the label at the end. For example, three
                ' shipments give "3 BL No.(s)".
                Dim Count_Row_HBL As Integer
                Count_Row_HBL = 0
                ' Reset at the start of each shipment, so container numbering restarts at 1 for
                ' every MasterBL.
                Dim Count_Row_CTNR As Integer
                Count_Row_CTNR = 0

                ' One header row is added per DocumentControl element. The first pass below
                ' registers the agents of all DocumentControl elements; the second reads only
                ' those of the current one, so each row gets its own agent and operator in
                ' columns 4 to 7.
                For Each xmlnode_Control As XmlNode In xmlNodes


                    'Select Taxnumber 
                    '/CustomsMasterSeaCargoManifest/DocumentControl/ShipAgentInfo/
                    SqlConn = Conn.OpenConnection(StrConn)

                    Dim xmlNodes_Ship As XmlNodeList

                    ' This query starts from the document root, not from the current
                    ' DocumentControl.
                    xmlNodes_Ship = xmlDoc.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl/ShipAgentInfo")
                    ' The loop variables here and in the later loops are typed Object. Their .Item
                    ' calls are therefore late-bound, and a missing element shows up only at run
                    ' time.
                    For Each xmlnode_ship As Object In xmlNodes_Ship
                        ' Doubling apostrophes keeps the value inside the SQL string literal; for
                        ' example, 12'3 becomes '12''3'. A positive result from SelectData means
                        ' the tax id is already present, so the insert is skipped.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + xmlnode_ship.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                        Else
                            ' The tax number is stored as shipagent_code, tax_id and
                            ' company_tax_id alike, with branch '000000'. Every TaxNumber child is
                            ' read without a null check, so an info element lacking one throws
                            ' here.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + xmlnode_ship.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_ship.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_ship.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                        End If
                    Next


                    'Select Taxnumber 
                    '/CustomsMasterSeaCargoManifest/DocumentControl/ContainerOperatorInfo/
                    Dim xmlNodes_CYORO As XmlNodeList

                    ' Container operators are registered in the same shipagent table as ship
                    ' agents, using the same lookup and insert.
                    xmlNodes_CYORO = xmlDoc.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl/ContainerOperatorInfo")
                    For Each xmlnode_CYORO As Object In xmlNodes_CYORO
                        ' Same existence check by tax_id as for ship agents. A tax number that
                        ' appears as both an agent and an operator is inserted only once.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + xmlnode_CYORO.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + xmlnode_CYORO.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_CYORO.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_CYORO.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                        End If
                    Next

                    ' The connection is closed before the header row is built and reopened for the
                    ' callsign lookup.
                    Conn.CloseConnection(SqlConn)

                    ' Applies the header style to dghead once per DocumentControl. This happens
                    ' before dghead receives its data source at the end of the method.
                    SetgridHeaderStyle(dghead)
                    Dim rowHead As DataRow
                    rowHead = dt_Head.NewRow
                    ' VoyageNumber is read without a null check, so it must be a direct child of
                    ' DocumentControl.
                    rowHead.Item(0) = xmlnode_Control.Item("VoyageNumber").InnerText
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' Checks the callsign against the callsign table. An unknown callsign does not
                    ' stop the import: the user gets a message and column 1 is left empty.
                    If Conn.SelectData("Select * from callsign Where callsign = '" + xmlnode_Control.Item("Callsign").InnerText.Replace("'", "''") + "'", "callsign", SqlConn) > 0 Then
                        rowHead.Item(1) = xmlnode_Control.Item("Callsign").InnerText

                    Else
                        ' The message is shown once per unmatched DocumentControl. Processing then
                        ' continues with the rest of the row.
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        rowHead.Item(1) = ""

                    End If


                    ' Reset for every DocumentControl, so a header row never inherits the tax
                    ' number of a previous one.
                    Dim TaxSac As String = ""

                    Conn.CloseConnection(SqlConn)
                    ' ReceivedControlNumber is required as a direct child. Column 3 is always set
                    ' to empty.
                    rowHead.Item(2) = xmlnode_Control.Item("ReceivedControlNumber").InnerText
                    rowHead.Item(3) = ""


                    SqlConn = Conn.OpenConnection(StrConn)

                    '//Tax Number 
                    '/CustomsMasterSeaCargoManifest/DocumentControl/ShipAgentInfo

                    xmlNodes_Ship = xmlnode_Control.SelectNodes("ShipAgentInfo")

                    ' Only the ShipAgentInfo children of the current DocumentControl are read
                    ' here. If there are several, the last one sets columns 4, 5 and 11. If there
                    ' are none, columns 4 and 5 stay DBNull.
                    For Each xmlnode_ship_Info As Object In xmlNodes_Ship
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + xmlnode_ship_Info.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                            rowHead.Item(4) = xmlnode_ship_Info.Item("TaxNumber").InnerText

                            ' A missing Branch falls back to "000000". A present Branch is copied
                            ' as is.
                            If xmlnode_ship_Info.Item("Branch") Is Nothing Then
                                rowHead.Item(5) = "000000"
                            Else
                                rowHead.Item(5) = xmlnode_ship_Info.Item("Branch").InnerText
                            End If

                            ' Column 11 carries the ship agent tax number. It stays "" when the
                            ' DocumentControl has no ShipAgentInfo.
                            TaxSac = xmlnode_ship_Info.Item("TaxNumber").InnerText

                        Else

                            ' This path inserts the tax number and sets column 5 to "000000" even
                            ' when the XML carries a Branch, which matches the branch stored in
                            ' the new shipagent record.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + xmlnode_ship_Info.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_ship_Info.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_ship_Info.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                            rowHead.Item(4) = xmlnode_ship_Info.Item("TaxNumber").InnerText
                            rowHead.Item(5) = "000000"
                            TaxSac = xmlnode_ship_Info.Item("TaxNumber").InnerText
                        End If

                    Next

                    '//Tax Number
                    xmlNodes_CYORO = xmlnode_Control.SelectNodes("ContainerOperatorInfo")
                    ' Same rule for container operators in columns 6 and 7. Their tax number does
                    ' not reach column 11. With no ContainerOperatorInfo under this
                    ' DocumentControl, columns 6 and 7 stay DBNull.
                    For Each xmlnode_ContainerOpRO As Object In xmlNodes_CYORO
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + xmlnode_ContainerOpRO.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                            rowHead.Item(6) = xmlnode_ContainerOpRO.Item("TaxNumber").InnerText

                            If xmlnode_ContainerOpRO.Item("Branch") Is Nothing Then
                                rowHead.Item(7) = "000000"
                            Else
                                rowHead.Item(7) = xmlnode_ContainerOpRO.Item("Branch").InnerText
                            End If

                        Else
                            ' As with ship agents, the inserted record and column 7 both get
                            ' branch "000000".
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + xmlnode_ContainerOpRO.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_ContainerOpRO.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + xmlnode_ContainerOpRO.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                            rowHead.Item(6) = xmlnode_ContainerOpRO.Item("TaxNumber").InnerText
                            rowHead.Item(7) = "000000"
                        End If

                    Next
                    Conn.CloseConnection(SqlConn)


                    ' BerthDate is required. Its text is kept unchanged and a midnight time is
                    ' appended, so a value D becomes "D 00:00:00".
                    rowHead.Item(8) = xmlnode_Control.Item("BerthDate").InnerText & " 00:00:00"
                    rowHead.Item(9) = User_id
                    rowHead.Item(10) = ""
                    rowHead.Item(11) = TaxSac
                    rowHead.Item(12) = ""

                    ' The row joins the table only after all 13 columns are assigned.
                    dt_Head.Rows.Add(rowHead)
                Next

                Dim xmlNodes_BL As XmlNodeList


                ' Shipments are siblings of DocumentControl under the root. No detail row is
                ' linked to a particular header row.
                xmlNodes_BL = xmlDoc.SelectNodes("/CustomsMasterSeaCargoManifest/GoodsShipment")
                ' With no GoodsShipment, the detail and container tables stay empty but are still
                ' bound. The label then reads "0 BL No.(s)".
                If xmlNodes_BL.Count > 0 Then

                    For Each xmlnode_BL As XmlNode In xmlNodes_BL

                        ' Incremented before any field is read. A shipment that later ends the
                        ' import has already been counted, but the label is then never updated.
                        Count_Row_HBL = Count_Row_HBL + 1
                        Dim Total_Cbm As Integer
                        Total_Cbm = 0
                        ' Restarts the container sequence for this shipment.
                        Count_Row_CTNR = 0

                        Dim rowDetail As DataRow
                        rowDetail = dt_Detail.NewRow


                        ' MasterBL is required as a direct child. Its text is the key that
                        ' container rows repeat in column 7.
                        rowDetail.Item(0) = xmlnode_BL.Item("MasterBL").InnerText

                        ' Kept for the error messages below and for column 7 of this shipment's
                        ' container rows.
                        Master_BL = xmlnode_BL.Item("MasterBL").InnerText

                        Dim xmlnode_TotalWeight As XmlNodeList
                        ' The ".//" form finds TotalGrossWeightInfo at any depth under this
                        ' shipment. If there are several, the last one wins. If there are none,
                        ' columns 1 and 2 stay DBNull.
                        xmlnode_TotalWeight = xmlnode_BL.SelectNodes(".//TotalGrossWeightInfo")

                        For Each TotalWeight As Object In xmlnode_TotalWeight

                            ' Weight and UnitCode must both exist inside each
                            ' TotalGrossWeightInfo, because neither is null-checked.
                            rowDetail.Item(1) = gen.FormatNumber(TotalWeight.Item("Weight").InnerText, "1")
                            rowDetail.Item(2) = Trim(TotalWeight.Item("UnitCode").InnerText)
                        Next

                        Dim xmlnode_Measure As XmlNodeList
                        Total_Cbm = 0
                        xmlnode_Measure = xmlnode_BL.SelectNodes(".//MeasurementInfo")
                        ' Preset to 0, stored as the text "0", so a shipment without
                        ' MeasurementInfo still has a measurement. The unit in column 4 stays
                        ' DBNull in that case.
                        rowDetail.Item(3) = 0
                        For Each Measure As Object In xmlnode_Measure

                            rowDetail.Item(3) = gen.FormatNumber(Measure.Item("Measurement").InnerText, "1")
                            rowDetail.Item(4) = Trim(Measure.Item("UnitCode").InnerText)

                        Next


                        Dim xmlnode_TotalPackage As XmlNodeList
                        Total_Cbm = 0
                        xmlnode_TotalPackage = xmlnode_BL.SelectNodes(".//TotalPackageInfo")

                        For Each TotalPackage As Object In xmlnode_TotalPackage

                            ' Package amounts go through gen.FormatNumber with "3", while weight,
                            ' measurement and all charges use "1".
                            rowDetail.Item(5) = gen.FormatNumber(TotalPackage.Item("Amount").InnerText, "3")
                            rowDetail.Item(6) = Trim(TotalPackage.Item("UnitCode").InnerText)

                        Next

                        Total_Cbm = 0

                        '/Port Name port 7 port 8 
                        ' Port
                        ' Port_Of_Loading
                        ' Port_Of_Discharge
                        ' Place_Of_Delivery 


                        If Not xmlnode_BL.Item("PortOfLoading") Is Nothing Then
                            ' XmlNode.Item returns only the first direct child element with that
                            ' name. The ports must therefore sit directly under GoodsShipment,
                            ' unlike the info blocks found with ".//".
                            rowDetail.Item(7) = Trim(xmlnode_BL.Item("PortOfLoading").InnerText)
                        Else
                            ' Exit Sub abandons all three tables, so the grids keep their previous
                            ' data. Messages already shown and shipagent rows already inserted are
                            ' not undone.
                            MsgBox("Element 'Port Of Loading' Not found in BL No. : " & Master_BL)
                            Exit Sub
                        End If

                        If Not xmlnode_BL.Item("PortOfDischarge") Is Nothing Then
                            rowDetail.Item(8) = Trim(xmlnode_BL.Item("PortOfDischarge").InnerText)
                        Else
                            ' Same rule for PortOfDischarge: without it, nothing from this file is
                            ' shown.
                            MsgBox("Element 'Port Of Discharge' Not found in BL No. : " & Master_BL)
                            Exit Sub
                        End If

                        ' PlaceOfDelivery is optional and becomes empty when absent.
                        If Not xmlnode_BL.Item("PlaceOfDelivery") Is Nothing Then
                            rowDetail.Item(9) = Trim(xmlnode_BL.Item("PlaceOfDelivery").InnerText)
                        Else
                            rowDetail.Item(9) = ""
                        End If

                        ' ShedNumberReleasePort is optional in the same way.
                        If Not xmlnode_BL.Item("ShedNumberReleasePort") Is Nothing Then
                            rowDetail.Item(10) = Trim(xmlnode_BL.Item("ShedNumberReleasePort").InnerText)
                        Else
                            rowDetail.Item(10) = ""
                        End If

                        'Shipper 
                        ' = Shiper Name
                        ' ShipperInfo(Name) 
                        '= Shipper TIN  ShipperInfo(TaxNumber) 
                        '= Shipper Branch Code Shipper TIN ShipperInfo(Branch) 
                        '= Address (Street & Nummber) ShipperInfo(StreetAndNumber) 
                        '= Address (Place) ShipperInfo(District)
                        '= Address (SubProvince)     ShipperInfo(SubProvince)
                        '= Address (Province) ShipperInfo(Province)
                        '= Address (Postcode) ShipperInfo(Postcode)
                        '= Address (CountryCode) ShipperInfo(CountryCode)

                        Dim xml_Node_Info As XmlNodeList
                        '//Shipper Info
                        xml_Node_Info = xmlnode_BL.SelectNodes(".//ShipperInfo")
                        ' If there are several ShipperInfo elements, the last one overwrites the
                        ' earlier ones. If there are none, columns 11 to 19 and 69 stay DBNull.
                        For Each xmlnode_Shipper_Info As Object In xml_Node_Info

                            If Not xmlnode_Shipper_Info.Item("Name") Is Nothing Then
                                ' Trim runs before Replace, so " N/A " becomes "". Replace also
                                ' removes "N/A" inside longer text: "X N/A Y" becomes "X  Y" with
                                ' two spaces.
                                rowDetail.Item(11) = Trim(xmlnode_Shipper_Info.Item("Name").InnerText).Replace("N/A", "") 'Name_Shipper
                            Else
                                rowDetail.Item(11) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("TaxNumber") Is Nothing Then
                                ' When TaxNumber is present, Branch is read without a check. A
                                ' shipper with a TaxNumber but no Branch therefore throws.
                                rowDetail.Item(12) = Trim(xmlnode_Shipper_Info.Item("TaxNumber").InnerText)

                                rowDetail.Item(13) = Trim(xmlnode_Shipper_Info.Item("Branch").InnerText)
                            Else
                                rowDetail.Item(12) = ""
                                rowDetail.Item(13) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("StreetAndNumber") Is Nothing Then
                                rowDetail.Item(14) = Trim(xmlnode_Shipper_Info.Item("StreetAndNumber").InnerText).Replace("N/A", "") 'Address_Shipper
                            Else
                                rowDetail.Item(14) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("District") Is Nothing Then
                                rowDetail.Item(15) = Trim(xmlnode_Shipper_Info.Item("District").InnerText).Replace("N/A", "") 'Address_Shipper
                            Else
                                rowDetail.Item(15) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("SubProvince") Is Nothing Then
                                rowDetail.Item(16) = Trim(xmlnode_Shipper_Info.Item("SubProvince").InnerText).Replace("N/A", "") 'Address_Shipper
                            Else
                                rowDetail.Item(16) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("Province") Is Nothing Then
                                rowDetail.Item(17) = Trim(xmlnode_Shipper_Info.Item("Province").InnerText).Replace("N/A", "") 'Address_Shipper
                            Else
                                rowDetail.Item(17) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("Postcode") Is Nothing Then
                                rowDetail.Item(18) = Trim(xmlnode_Shipper_Info.Item("Postcode").InnerText).Replace("N/A", "") 'Address_Shipper
                            Else
                                rowDetail.Item(18) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("CountryCode") Is Nothing Then
                                ' Country codes are trimmed but not stripped of "N/A", unlike the
                                ' other address parts.
                                rowDetail.Item(19) = Trim(xmlnode_Shipper_Info.Item("CountryCode").InnerText) 'Address_Shipper
                            Else
                                rowDetail.Item(19) = ""
                            End If

                            If Not xmlnode_Shipper_Info.Item("NameAndAddress") Is Nothing Then
                                ' A supplied NameAndAddress is stored whole in column 69 and is
                                ' not rebuilt from the parts.
                                rowDetail.Item(69) = Trim(xmlnode_Shipper_Info.Item("NameAndAddress").InnerText).Replace("N/A", "") 'Address_Shipper


                                ' An empty shipper name is filled from the combined text, cut to
                                ' 70 characters. For example, a 100-character NameAndAddress gives
                                ' columns 11 with its first 70 characters.
                                If rowDetail.Item(11) = "" Then
                                    rowDetail.Item(11) = Mid(rowDetail.Item(69), 1, 70)
                                End If
                            Else

                                ' Without NameAndAddress, column 69 joins seven parts with single
                                ' spaces, and empty parts are kept. For example, name "A", street
                                ' "B" and five empty parts give "A B" followed by five spaces.
                                rowDetail.Item(69) = rowDetail.Item(11) + " " + rowDetail.Item(14) + " " + rowDetail.Item(15) + " " + rowDetail.Item(16) + " " + rowDetail.Item(17) + " " + rowDetail.Item(18) + " " + rowDetail.Item(19)

                            End If

                        Next


                        '//Consign
                        '/GoodsShipment/ConsigneeInfo/NameAndAddress
                        '/GoodsShipment/ConsigneeInfo/Name
                        '/GoodsShipment/ConsigneeInfo/TaxNumber
                        '/GoodsShipment/ConsigneeInfo/Branch
                        '/GoodsShipment/ConsigneeInfo/StreetAndNumber
                        '/GoodsShipment/ConsigneeInfo/District
                        '/GoodsShipment/ConsigneeInfo/SubProvince
                        '/GoodsShipment/ConsigneeInfo/Postcode
                        '/GoodsShipment/ConsigneeInfo/CountryCode

                        Dim xml_Node_consign As XmlNodeList
                        Total_Cbm = 0

                        ' Consignee data fills columns 20 to 28 and 70. The last ConsigneeInfo
                        ' wins, and with none these columns stay DBNull.
                        xml_Node_consign = xmlnode_BL.SelectNodes(".//ConsigneeInfo")
                        For Each xmlnode_Consign As Object In xml_Node_consign

                            If Not xmlnode_Consign.Item("Name") Is Nothing Then
                                rowDetail.Item(20) = Trim(xmlnode_Consign.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(20) = ""
                            End If

                            If Not xmlnode_Consign.Item("TaxNumber") Is Nothing Then
                                rowDetail.Item(21) = Trim(xmlnode_Consign.Item("TaxNumber").InnerText) 'Consign  
                                ' As for the shipper, a consignee TaxNumber must come with a
                                ' Branch.
                                rowDetail.Item(22) = Trim(xmlnode_Consign.Item("Branch").InnerText)  ' Consign Branch code  HBL 
                            Else
                                rowDetail.Item(21) = ""
                                rowDetail.Item(22) = ""

                            End If

                            If Not xmlnode_Consign.Item("StreetAndNumber") Is Nothing Then
                                rowDetail.Item(23) = Trim(xmlnode_Consign.Item("StreetAndNumber").InnerText).Replace("N/A", "")  ' Address Consign ที่อยู่
                            Else
                                rowDetail.Item(23) = ""
                            End If

                            If Not xmlnode_Consign.Item("District") Is Nothing Then
                                rowDetail.Item(24) = Trim(xmlnode_Consign.Item("District").InnerText).Replace("N/A", "")   ' Address Consign

                            Else
                                rowDetail.Item(24) = ""
                            End If

                            If Not xmlnode_Consign.Item("SubProvince") Is Nothing Then
                                rowDetail.Item(25) = Trim(xmlnode_Consign.Item("SubProvince").InnerText).Replace("N/A", "")     ' Address Consign
                            Else
                                rowDetail.Item(25) = ""
                            End If
                            If Not xmlnode_Consign.Item("Province") Is Nothing Then
                                rowDetail.Item(26) = Trim(xmlnode_Consign.Item("Province").InnerText).Replace("N/A", "")    ' Address Consign
                            Else
                                rowDetail.Item(26) = ""
                            End If

                            If Not xmlnode_Consign.Item("Postcode") Is Nothing Then
                                rowDetail.Item(27) = Trim(xmlnode_Consign.Item("Postcode").InnerText).Replace("N/A", "")    ' Address Consign
                            Else
                                rowDetail.Item(27) = ""
                            End If


                            ' The consignee country code is the only party field that is
                            ' mandatory.
                            If Not xmlnode_Consign.Item("CountryCode") Is Nothing Then
                                rowDetail.Item(28) = Trim(xmlnode_Consign.Item("CountryCode").InnerText)   ' Address Consign
                            Else
                                ' Stops the import the same way as a missing port, leaving the
                                ' grids unchanged.
                                MsgBox("Element ' Consignee Country Code' Not found in BL No. : " & Master_BL)
                                Exit Sub
                            End If

                            If Not xmlnode_Consign.Item("NameAndAddress") Is Nothing Then
                                ' Unlike the shipper and the notify party, an empty consignee name
                                ' is not filled from NameAndAddress.
                                rowDetail.Item(70) = Trim(xmlnode_Consign.Item("NameAndAddress").InnerText).Replace("N/A", "")    ' Address Consign


                            Else
                                ' Built from the same seven parts and spacing as the shipper's
                                ' combined text.
                                rowDetail.Item(70) = rowDetail.Item(20) + " " + rowDetail.Item(23) + " " + rowDetail.Item(24) + " " + rowDetail.Item(25) + " " + rowDetail.Item(26) + " " + rowDetail.Item(27) + " " + rowDetail.Item(28)
                            End If

                        Next


                        '/GoodsShipment/NotifyPartyInfo/NameAndAddress
                        '/GoodsShipment/NotifyPartyInfo/Name
                        '/GoodsShipment/NotifyPartyInfo/TaxNumber
                        '/GoodsShipment/NotifyPartyInfo/Branch
                        '/GoodsShipment/NotifyPartyInfo/StreetAndNumber
                        '/GoodsShipment/NotifyPartyInfo/District
                        '/GoodsShipment/NotifyPartyInfo/SubProvince
                        '/GoodsShipment/NotifyPartyInfo/Postcode
                        '/GoodsShipment/NotifyPartyInfo/CountryCode

                        'Notify Party
                        Dim xml_Node_Notify As XmlNodeList
                        Total_Cbm = 0
                        xml_Node_Notify = xmlnode_BL.SelectNodes(".//NotifyPartyInfo")
                        ' Notify party data fills columns 29 to 37 and 71. The last
                        ' NotifyPartyInfo wins.
                        For Each xmlnode_notify As Object In xml_Node_Notify
                            If Not xmlnode_notify.Item("Name") Is Nothing Then
                                rowDetail.Item(29) = Trim(xmlnode_notify.Item("Name").InnerText).Replace("N/A", "")  ' NotifyParty
                            Else
                                rowDetail.Item(29) = ""
                            End If

                            If Not xmlnode_notify.Item("TaxNumber") Is Nothing Then
                                rowDetail.Item(30) = Trim(xmlnode_notify.Item("TaxNumber").InnerText)  ' NotifyParty
                                ' Branch is again required whenever TaxNumber is present.
                                rowDetail.Item(31) = Trim(xmlnode_notify.Item("Branch").InnerText)  ' NotifyParty
                            Else
                                rowDetail.Item(30) = ""
                                rowDetail.Item(31) = ""
                            End If

                            If Not xmlnode_notify.Item("StreetAndNumber") Is Nothing Then
                                rowDetail.Item(32) = Trim(xmlnode_notify.Item("StreetAndNumber").InnerText).Replace("N/A", "")   ' NotifyParty Address 
                            Else
                                rowDetail.Item(32) = ""
                            End If

                            If Not xmlnode_notify.Item("District") Is Nothing Then
                                rowDetail.Item(33) = Trim(xmlnode_notify.Item("District").InnerText).Replace("N/A", "")  ' NotifyParty Address 

                            Else
                                rowDetail.Item(33) = ""
                            End If

                            If Not xmlnode_notify.Item("SubProvince") Is Nothing Then
                                rowDetail.Item(34) = Trim(xmlnode_notify.Item("SubProvince").InnerText).Replace("N/A", "")   ' NotifyParty Address 
                            Else
                                rowDetail.Item(34) = ""
                            End If
                            If Not xmlnode_notify.Item("Province") Is Nothing Then
                                rowDetail.Item(35) = Trim(xmlnode_notify.Item("Province").InnerText).Replace("N/A", "")  ' NotifyParty Address 
                            Else
                                rowDetail.Item(35) = ""
                            End If

                            If Not xmlnode_notify.Item("Postcode") Is Nothing Then
                                rowDetail.Item(36) = Trim(xmlnode_notify.Item("Postcode").InnerText).Replace("N/A", "")  ' NotifyParty Address 
                            Else
                                rowDetail.Item(36) = ""
                            End If


                            If Not xmlnode_notify.Item("CountryCode") Is Nothing Then
                                rowDetail.Item(37) = Trim(xmlnode_notify.Item("CountryCode").InnerText) ' NotifyParty Address 
                            Else
                                rowDetail.Item(37) = ""
                            End If

                            If Not xmlnode_notify.Item("NameAndAddress") Is Nothing Then
                                rowDetail.Item(71) = Trim(xmlnode_notify.Item("NameAndAddress").InnerText).Replace("N/A", "")   ' NotifyParty Address 

                                ' An empty notify name takes the first 70 characters of
                                ' NameAndAddress, as the shipper does.
                                If rowDetail.Item(29) = "" Then
                                    rowDetail.Item(29) = Mid(rowDetail.Item(71), 1, 70)
                                End If

                            Else
                                ' Same seven-part join as the other parties when NameAndAddress is
                                ' absent.
                                rowDetail.Item(71) = rowDetail.Item(29) + " " + rowDetail.Item(32) + " " + rowDetail.Item(33) + " " + rowDetail.Item(34) + " " + rowDetail.Item(35) + " " + rowDetail.Item(36) + " " + rowDetail.Item(37)
                            End If

                        Next

                        Dim xml_Node_Notify_Tranship As XmlNodeList
                        Total_Cbm = 0

                        xml_Node_Notify_Tranship = xmlnode_BL.SelectNodes(".//TranshipmentApplicantInfo")

                        ' Transhipment applicant data fills columns 38 to 46 and 72. There is no
                        ' 70-character name fallback here.
                        For Each xmlnode_notify_Tranship As Object In xml_Node_Notify_Tranship

                            If Not xmlnode_notify_Tranship.Item("Name") Is Nothing Then
                                rowDetail.Item(38) = Trim(xmlnode_notify_Tranship.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(38) = ""
                            End If

                            If Not xmlnode_notify_Tranship.Item("TaxNumber") Is Nothing Then
                                rowDetail.Item(39) = Trim(xmlnode_notify_Tranship.Item("TaxNumber").InnerText)
                                ' A TaxNumber without a Branch throws here as well.
                                rowDetail.Item(40) = Trim(xmlnode_notify_Tranship.Item("Branch").InnerText)
                            Else
                                rowDetail.Item(39) = ""
                                rowDetail.Item(40) = ""
                            End If

                            If Not xmlnode_notify_Tranship.Item("StreetAndNumber") Is Nothing Then
                                rowDetail.Item(41) = Trim(xmlnode_notify_Tranship.Item("StreetAndNumber").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(41) = ""
                            End If

                            If Not xmlnode_notify_Tranship.Item("District") Is Nothing Then
                                rowDetail.Item(42) = Trim(xmlnode_notify_Tranship.Item("District").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(42) = ""
                            End If


                            If Not xmlnode_notify_Tranship.Item("SubProvince") Is Nothing Then
                                rowDetail.Item(43) = Trim(xmlnode_notify_Tranship.Item("SubProvince").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(43) = ""
                            End If
                            If Not xmlnode_notify_Tranship.Item("Province") Is Nothing Then
                                rowDetail.Item(44) = Trim(xmlnode_notify_Tranship.Item("Province").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(44) = ""
                            End If

                            If Not xmlnode_notify_Tranship.Item("Postcode") Is Nothing Then
                                rowDetail.Item(45) = Trim(xmlnode_notify_Tranship.Item("Postcode").InnerText).Replace("N/A", "")
                            Else
                                rowDetail.Item(45) = ""
                            End If


                            If Not xmlnode_notify_Tranship.Item("CountryCode") Is Nothing Then
                                rowDetail.Item(46) = Trim(xmlnode_notify_Tranship.Item("CountryCode").InnerText)
                            Else
                                rowDetail.Item(46) = ""
                            End If

                            If Not xmlnode_notify_Tranship.Item("NameAndAddress") Is Nothing Then
                                rowDetail.Item(72) = Trim(xmlnode_notify_Tranship.Item("NameAndAddress").InnerText).Replace("N/A", "")
                            Else
                                ' Same seven-part join when NameAndAddress is absent.
                                rowDetail.Item(72) = rowDetail.Item(38) + " " + rowDetail.Item(41) + " " + rowDetail.Item(42) + " " + rowDetail.Item(43) + " " + rowDetail.Item(44) + " " + rowDetail.Item(45) + " " + rowDetail.Item(46)
                            End If
                        Next

                        Total_Cbm = 0

                        '//MasterUCR 
                        '//BL/MasterUCR
                        If Not xmlnode_BL.Item("UCR") Is Nothing Then
                            ' UCR is optional and becomes empty when absent.
                            rowDetail.Item(47) = Trim(xmlnode_BL.Item("UCR").InnerText) 'Master UCR '//BL/MasterUCR
                        Else
                            rowDetail.Item(47) = "" 'Master UCR '//BL/MasterUCR
                        End If

                        ' ShippingMarks, DescriptionOfGoods, CargoMovement and GoodsCargoType are
                        ' required direct children, because none of them is null-checked.
                        rowDetail.Item(48) = Trim(xmlnode_BL.Item("ShippingMarks").InnerText).Replace("N/A", "") '//BL/ShippingMarks
                        rowDetail.Item(49) = Trim(xmlnode_BL.Item("DescriptionOfGoods").InnerText).Replace("N/A", "") '//BL/DescriptionOfGoods
                        rowDetail.Item(50) = Trim(xmlnode_BL.Item("CargoMovement").InnerText) '//BL/CargoMovement
                        ' This is only provisional: every branch of the UNDG test below writes
                        ' column 51 again.
                        rowDetail.Item(51) = Trim(xmlnode_BL.Item("GoodsCargoType").InnerText) '//BL/GoodsCargoType


                        If Not xmlnode_BL.Item("UNDGNumber") Is Nothing Then
                            Try

                                ' A UNDG number whose CInt value is above zero forces cargo type
                                ' "2", and any other value keeps GoodsCargoType. For example,
                                ' "1203" gives "2" and "0" keeps the original type. CInt rounds,
                                ' so "0.4" becomes 0 and keeps the type.
                                If CInt(xmlnode_BL.Item("UNDGNumber").InnerText) > 0 Then

                                    rowDetail.Item(52) = Trim(xmlnode_BL.Item("UNDGNumber").InnerText) '//BL/UNDGNumber
                                    rowDetail.Item(51) = "2"
                                Else
                                    rowDetail.Item(52) = Trim(xmlnode_BL.Item("UNDGNumber").InnerText) '//BL/UNDGNumber
                                    rowDetail.Item(51) = Trim(xmlnode_BL.Item("GoodsCargoType").InnerText) '//BL/GoodsCargoType
                                End If
                            Catch ex As Exception
                                ' Text that CInt cannot convert, such as "abc", lands here. It is
                                ' stored as it is and also forces cargo type "2".
                                rowDetail.Item(52) = Trim(xmlnode_BL.Item("UNDGNumber").InnerText) '//BL/UNDGNumber
                                rowDetail.Item(51) = "2"
                            End Try

                        Else
                            rowDetail.Item(52) = ""
                            ' Without a UNDG element, column 52 is empty and the cargo type stays
                            ' as the XML gives it.
                            rowDetail.Item(51) = Trim(xmlnode_BL.Item("GoodsCargoType").InnerText) '//BL/GoodsCargoType
                        End If


                        ' IMOClass is optional and becomes empty when absent.
                        If Not xmlnode_BL.Item("IMOClass") Is Nothing Then
                            rowDetail.Item(53) = Trim(xmlnode_BL.Item("IMOClass").InnerText) '//BL/IMOClass
                        Else
                            rowDetail.Item(53) = ""
                        End If

                        'FF	
                        'ค่าบริการของฟรีฟอร์เวดเดอร์ 
                        '//BL/TotalFreightInfo / Value Attribute 
                        '//BL/TotalFreightInfo / currencyCode
                        Dim xmlnode_TotalFreightinfo As XmlNodeList
                        ' Each charge block fills one value and currency pair. The last matching
                        ' element wins, and with no element the pair stays DBNull.
                        xmlnode_TotalFreightinfo = xmlnode_BL.SelectNodes(".//TotalFreightInfo")

                        For Each xmlnode_Total_freightinfo As Object In xmlnode_TotalFreightinfo

                            ' A missing Value sets both columns to empty text. A present Value
                            ' requires a CurrencyCode.
                            If Not xmlnode_Total_freightinfo.Item("Value") Is Nothing Then
                                rowDetail.Item(54) = gen.FormatNumber(Trim(xmlnode_Total_freightinfo.Item("Value").InnerText), "1") '//BL/TotalFreightInfo / Value Attribute 
                                rowDetail.Item(55) = Trim(Trim(xmlnode_Total_freightinfo.Item("CurrencyCode").InnerText)) '//BL/TotalFreightInfo / currencyCode
                            Else
                                rowDetail.Item(54) = ""
                                rowDetail.Item(55) = ""
                            End If

                        Next

                        Total_Cbm = 0

                        'FT	ค่าขนส่ง
                        'ค่าขนส่ง 
                        '//BL/BasicFreightInfo / Value 
                        '//BL/BasicFreightInfo / currencyCode

                        Dim xmlnode_BasicFreightInfo As XmlNodeList

                        ' Basic freight fills columns 56 and 57 by the same rules.
                        xmlnode_BasicFreightInfo = xmlnode_BL.SelectNodes(".//BasicFreightInfo")

                        For Each xmlnode_basicFreight As Object In xmlnode_BasicFreightInfo


                            If Not xmlnode_basicFreight.Item("Value") Is Nothing Then
                                rowDetail.Item(56) = gen.FormatNumber(Trim(xmlnode_basicFreight.Item("Value").InnerText), "1") '//BL/BasicFreightInfo / Value 
                                rowDetail.Item(57) = Trim(Trim(xmlnode_basicFreight.Item("CurrencyCode").InnerText)) '//BL/BasicFreightInfo / currencyCode
                            Else
                                rowDetail.Item(56) = ""
                                rowDetail.Item(57) = ""
                            End If


                        Next

                        Total_Cbm = 0

                        '//BL/BAFInfo/Value / Currency Code

                        Dim xmlnode_BAFInfo As XmlNodeList

                        ' BAF fills columns 58 and 59 by the same rules.
                        xmlnode_BAFInfo = xmlnode_BL.SelectNodes(".//BAFInfo")
                        For Each xmlnode_baf As Object In xmlnode_BAFInfo

                            If Not xmlnode_baf.Item("Value") Is Nothing Then
                                rowDetail.Item(58) = gen.FormatNumber(Trim(xmlnode_baf.Item("Value").InnerText), "1")
                                rowDetail.Item(59) = Trim(Trim(xmlnode_baf.Item("CurrencyCode").InnerText))
                            Else
                                rowDetail.Item(58) = ""
                                rowDetail.Item(59) = ""

                            End If

                        Next

                        Total_Cbm = 0

                        Dim xmlnode_CAFInfo As XmlNodeList

                        ' CAF fills columns 60 and 61 by the same rules.
                        xmlnode_CAFInfo = xmlnode_BL.SelectNodes(".//CAFInfo")

                        For Each xmlnode_caf As Object In xmlnode_CAFInfo

                            If Not xmlnode_caf.Item("Value") Is Nothing Then
                                rowDetail.Item(60) = gen.FormatNumber(Trim(xmlnode_caf.Item("Value").InnerText), "1")  '//BL/CAFInfo / Value 
                                rowDetail.Item(61) = Trim(Trim(xmlnode_caf.Item("CurrencyCode").InnerText)) '//BL/CAFInfo / currencyCode
                            Else
                                rowDetail.Item(60) = ""
                                rowDetail.Item(61) = ""
                            End If

                        Next

                        Total_Cbm = 0

                        'thc
                        Dim xmlnode_THCInfo As XmlNodeList

                        ' THC fills columns 62 and 63 by the same rules.
                        xmlnode_THCInfo = xmlnode_BL.SelectNodes(".//THCInfo")

                        For Each xmlnode_thc As Object In xmlnode_THCInfo
                            If Not xmlnode_thc.Item("Value") Is Nothing Then
                                rowDetail.Item(62) = gen.FormatNumber(Trim(xmlnode_thc.Item("Value").InnerText), "1")
                                rowDetail.Item(63) = Trim(Trim(xmlnode_thc.Item("CurrencyCode").InnerText))
                            Else
                                rowDetail.Item(62) = ""
                                rowDetail.Item(63) = ""
                            End If

                        Next

                        Total_Cbm = 0

                        'cy charg
                        '/ BL / CYChargeInfo / Value Currcode

                        Dim xmlnode_CYChargeinfo As XmlNodeList

                        ' CY charge fills columns 64 and 65 by the same rules.
                        xmlnode_CYChargeinfo = xmlnode_BL.SelectNodes(".//CYChargeInfo")

                        For Each xmlnode_CYChargeinfo2 As Object In xmlnode_CYChargeinfo
                            If Not xmlnode_CYChargeinfo2.Item("Value") Is Nothing Then
                                rowDetail.Item(64) = gen.FormatNumber(Trim(xmlnode_CYChargeinfo2.Item("Value").InnerText), "1")
                                rowDetail.Item(65) = Trim(Trim(xmlnode_CYChargeinfo2.Item("CurrencyCode").InnerText))
                            Else
                                rowDetail.Item(64) = ""
                                rowDetail.Item(65) = ""
                            End If
                        Next

                        Total_Cbm = 0

                        'Cfs
                        '/ BL / CFSChargeInfo / Value Currcode

                        Dim xmlnode_CFSChargeinfo As XmlNodeList

                        ' CFS charge fills columns 66 and 67 by the same rules.
                        xmlnode_CFSChargeinfo = xmlnode_BL.SelectNodes(".//CFSChargeInfo")

                        For Each xmlnode_CFSChargeinfo2 As Object In xmlnode_CFSChargeinfo

                            If Not xmlnode_CFSChargeinfo2.Item("Value") Is Nothing Then
                                rowDetail.Item(66) = gen.FormatNumber(Trim(xmlnode_CFSChargeinfo2.Item("Value").InnerText), "1")
                                rowDetail.Item(67) = Trim(Trim(xmlnode_CFSChargeinfo2.Item("CurrencyCode").InnerText))
                            Else
                                rowDetail.Item(66) = ""
                                rowDetail.Item(67) = ""
                            End If
                        Next

                        Total_Cbm = 0

                        '/ BL / LastEntry 			
                        rowDetail.Item(68) = Trim(Trim(xmlnode_BL.Item("LastEntry").InnerText))

                        ' The detail row is appended before its containers are read. Its column 0
                        ' equals column 7 of every container row that follows.
                        dt_Detail.Rows.Add(rowDetail)

                        ''Add Code Show Container 
                        ' Container NO '//BL/ContainerDetail / Number 

                        Dim xmlnode_Container_detail As XmlNodeList
                        ' Finds ContainerDetail elements at any depth under this shipment. Each
                        ' match becomes its own row.
                        xmlnode_Container_detail = xmlnode_BL.SelectNodes(".//ContainerDetail")

                        For Each xml_container_detail2 As Object In xmlnode_Container_detail
                            Dim row_container_detail As DataRow
                            Count_Row_CTNR = Count_Row_CTNR + 1
                            row_container_detail = dt_Sub_Detail.NewRow

                            ' Number, Status, RackIndicator, GoodsCargoType and LastEntry are read
                            ' without checks, so each container must have all of them.
                            row_container_detail.Item(0) = xml_container_detail2.Item("Number").InnerText
                            '//BL/ContainerDetail / Status 	
                            row_container_detail.Item(1) = xml_container_detail2.Item("Status").InnerText
                            '// BL / ContainerDetail / RackIndicator 	จุดวางสินค้า
                            row_container_detail.Item(2) = xml_container_detail2.Item("RackIndicator").InnerText
                            '// BL / ContainerDetail / GoodsCargoType 	
                            row_container_detail.Item(3) = xml_container_detail2.Item("GoodsCargoType").InnerText
                            '// BL / ContainerDetail / UNDGNumber 
                            If Not xml_container_detail2.Item("UNDGNumber") Is Nothing Then


                                Try
                                    ' Uses the same UNDG rule as the detail row, but the UNDG text
                                    ' and the cargo type are stored without trimming.
                                    If CInt(xml_container_detail2.Item("UNDGNumber").InnerText) > 0 Then
                                        row_container_detail.Item(4) = xml_container_detail2.Item("UNDGNumber").InnerText
                                        row_container_detail.Item(3) = "2"

                                    Else
                                        row_container_detail.Item(4) = xml_container_detail2.Item("UNDGNumber").InnerText
                                        row_container_detail.Item(3) = xml_container_detail2.Item("GoodsCargoType").InnerText

                                    End If
                                Catch ex As Exception
                                    ' Non-numeric UNDG text forces cargo type "2" here as well.
                                    row_container_detail.Item(4) = xml_container_detail2.Item("UNDGNumber").InnerText
                                    row_container_detail.Item(3) = "2"
                                End Try

                            Else
                                row_container_detail.Item(4) = ""
                                row_container_detail.Item(3) = xml_container_detail2.Item("GoodsCargoType").InnerText
                            End If

                            '// BL / ContainerDetail / IMOClass 
                            If Not xml_container_detail2.Item("IMOClass") Is Nothing Then
                                ' When IMOClass is absent nothing is assigned, so column 5 stays
                                ' DBNull rather than empty.
                                row_container_detail.Item(5) = xml_container_detail2.Item("IMOClass").InnerText
                            Else

                            End If

                            '// BL / ContainerDetail / LastEntry 

                            row_container_detail.Item(6) = xml_container_detail2.Item("LastEntry").InnerText
                            ' Links the container to its shipment through the MasterBL text.
                            row_container_detail.Item(7) = Master_BL ' BL
                            ' Holds the container's position within its shipment, starting at 1;
                            ' for example, the third container of a BL gets "3".
                            row_container_detail.Item(8) = Count_Row_CTNR ' Count 


                            dt_Sub_Detail.Rows.Add(row_container_detail)

                        Next
                    Next
                End If
                ' Binding happens only after every shipment has been read, so the grids switch to
                ' the new tables all at once.
                dghead.DataSource = dt_Head
                ' Columns 0, 2 and 8, which hold the voyage number, control number and berth date,
                ' are set to allow editing.
                dghead.Columns(0).ReadOnly = False
                dghead.Columns(2).ReadOnly = False
                dghead.Columns(8).ReadOnly = False


                dgdetail.DataSource = dt_Detail

                dgsdetail.DataSource = dt_Sub_Detail

                ' Shows how many GoodsShipment elements were read.
                lbDet.Text = Count_Row_HBL.ToString & " BL No.(s)"

            Else
                ' Reached when the root path matched nothing, for example when the root element
                ' has another name or sits in a namespace.
                MsgBox("Import File Not Match in XML Layout !!!")
                Call emtryGrid()
            End If
        Else
            ' Reached for any extension other than XML, before the file is opened by this method.
            MsgBox("Import File Not XML File !!!")
            Call emtryGrid()
        End If
    End Sub


End Class
