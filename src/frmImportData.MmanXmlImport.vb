' Loads a sea cargo manifest from an XML file and fills three grids on the import form: one header
' row for each DocumentControl node, one detail row for each GoodsShipment, and one container row
' for each ContainerDetail under a shipment. While it reads the header, it looks up ship agent and
' container operator tax numbers in the shipagent table and inserts any that are missing. It also
' checks the vessel callsign against the callsign table and reads a user id from the profile row
' flagged '1'. The three DataTables are built first and bound to dghead, dgdetail and dgsdetail at
' the end, so an early exit leaves the grids as they were but keeps any shipagent rows already
' inserted.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Xml
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in this order: extension check, XML load, profile lookup, header rows (with shipagent
    ''' upserts and callsign check), then detail and container rows, then grid binding. A missing
    ''' mandatory element either shows a message and returns (port of loading, port of discharge,
    ''' consignee country code) or throws when InnerText is read on Nothing (for example
    ''' VoyageNumber, MasterBL, ShippingMarks, LastEntry). Nothing here catches those exceptions, so
    ''' they go to the caller.
    ''' </summary>
    Private Sub ImportMMAN_xml(ByVal path As String)
        ' Runs before the extension test, so it is called even for a path that is later rejected
        ' as not XML.
        checkFileT(path)
        Dim Mfname, sFName As String
        ' Mid is 1-based and LastIndexOf is 0-based, so adding 2 starts just after the dot. For
        ' "C:\a\m.xml" the dot is at index 6, Mid starts at position 8 and returns "xml". With no
        ' dot, LastIndexOf gives -1, Mid starts at 1 and returns the whole path, which then fails
        ' the XML test.
        Mfname = Mid(path, path.LastIndexOf(".") + 2)
        ' Same arithmetic on the last backslash: for "C:\a\m.xml" the index is 4, Mid starts at 6
        ' and returns "m.xml". With no backslash, the whole path is returned.
        sFName = Mid(path, path.LastIndexOf("\") + 2)
        ' Compared in upper case, so "xml", "Xml" and "XML" all pass.
        If UCase(Mfname) = "XML" Then
            Dim xmlD As New XmlDocument
            Dim Dngroup As XmlNodeList
            ' With no resolver, Load does not fetch DTDs or external entities that the file refers
            ' to. Malformed XML still makes Load throw, and that exception is not caught here.
            xmlD.XmlResolver = Nothing
            xmlD.Load(path)
            ' An absolute path from the document root. If it matches nothing, the file is treated
            ' as the wrong layout and the Else branch at the end clears the grids.
            Dngroup = xmlD.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl")
            If Dngroup.Count > 0 Then

                Dim Manifestdate, CallSign, VoyageF, VoyageN, MasterBL, AUID, VesselNationality, Declaration As String
                Manifestdate = ""
                Declaration = ""
                AUID = ""
                VoyageF = ""
                VoyageN = ""
                VesselNationality = ""
                CallSign = ""

                ' The profile read sits in its own Try/Finally so the shared SqlConn is closed
                ' even when the query or the row access fails.
                SqlConn = Conn.OpenConnection(StrConn)
                Try
                    ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
                    dt = ds.Tables("profile")
                    ' If no profile row has flag '1', Rows(0) throws. The exception leaves the
                    ' method after Finally closes the connection, and no grid is touched.
                    AUID = dt.Rows(0).Item("xml_user_id").ToString
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try

                ' Header table, one row per DocumentControl. Columns by index: 0 voyage, 1
                ' callsign, 2 ReceivedControlNumber, 3 blank, 4 and 5 ship agent tax number and
                ' branch, 6 and 7 container operator tax number and branch, 8 berth date, 9 AUID,
                ' 10 blank, 11 ship agent tax number again, 12 blank.
                Dim dtHead As New DataTable("HMMAN")
                dtHead.Columns.Add("col1", GetType(String)) 'VoyageNo
                dtHead.Columns.Add("col2", GetType(String)) 'CallSign
                dtHead.Columns.Add("col3", GetType(String))
                dtHead.Columns.Add("col4", GetType(String))
                dtHead.Columns.Add("col5", GetType(String)) 'SAC/TaxNumber
                dtHead.Columns.Add("col6", GetType(String)) 'Branch
                dtHead.Columns.Add("col7", GetType(String))
                dtHead.Columns.Add("col8", GetType(String))
                dtHead.Columns.Add("col9", GetType(String))
                dtHead.Columns.Add("col10", GetType(String))
                dtHead.Columns.Add("col11", GetType(String))
                dtHead.Columns.Add("col12", GetType(String))
                dtHead.Columns.Add("col13", GetType(String))

                ' Detail table of 73 string columns (indices 0 to 72), one row per GoodsShipment.
                ' Index groups: 0 MasterBL; 1-6 weight, measurement and package amounts with
                ' units; 7-10 ports and shed; 11-19 shipper; 20-28 consignee; 29-37 notify party;
                ' 38-46 transhipment applicant; 47-53 UCR, marks, goods, movement, cargo type, UN
                ' number, IMO class; 54-67 charge value and currency pairs; 68 LastEntry; 69-72
                ' combined name-and-address for shipper, consignee, notify party and transhipment
                ' applicant.
                Dim dtD As New DataTable("DMMAN")
                dtD.Columns.Add("col1", GetType(String)) 'MasterBlNo
                dtD.Columns.Add("col2", GetType(String))
                dtD.Columns.Add("col3", GetType(String))
                dtD.Columns.Add("col4", GetType(String))
                dtD.Columns.Add("col5", GetType(String))
                dtD.Columns.Add("col6", GetType(String))
                dtD.Columns.Add("col7", GetType(String))
                dtD.Columns.Add("col8", GetType(String))
                dtD.Columns.Add("col9", GetType(String))
                dtD.Columns.Add("col10", GetType(String))
                dtD.Columns.Add("col11", GetType(String))
                dtD.Columns.Add("col12", GetType(String))
                dtD.Columns.Add("col13", GetType(String))
                dtD.Columns.Add("col14", GetType(String))
                dtD.Columns.Add("col15", GetType(String))
                dtD.Columns.Add("col16", GetType(String))
                dtD.Columns.Add("col17", GetType(String))
                dtD.Columns.Add("col18", GetType(String))
                dtD.Columns.Add("col19", GetType(String))
                dtD.Columns.Add("col20", GetType(String))
                dtD.Columns.Add("col21", GetType(String))
                dtD.Columns.Add("col22", GetType(String))
                dtD.Columns.Add("col23", GetType(String))
                dtD.Columns.Add("col24", GetType(String))
                dtD.Columns.Add("col25", GetType(String))
                dtD.Columns.Add("col26", GetType(String))
                dtD.Columns.Add("col27", GetType(String))
                dtD.Columns.Add("col28", GetType(String))
                dtD.Columns.Add("col29", GetType(String))
                dtD.Columns.Add("col30", GetType(String))
                dtD.Columns.Add("col31", GetType(String))
                dtD.Columns.Add("col32", GetType(String))
                dtD.Columns.Add("col33", GetType(String))
                dtD.Columns.Add("col34", GetType(String))
                dtD.Columns.Add("col35", GetType(String))
                dtD.Columns.Add("col36", GetType(String))
                dtD.Columns.Add("col37", GetType(String))
                dtD.Columns.Add("col38", GetType(String))
                dtD.Columns.Add("col39", GetType(String))
                dtD.Columns.Add("col40", GetType(String))
                dtD.Columns.Add("col41", GetType(String))
                dtD.Columns.Add("col42", GetType(String))
                dtD.Columns.Add("col43", GetType(String))
                dtD.Columns.Add("col44", GetType(String))
                dtD.Columns.Add("col45", GetType(String))
                dtD.Columns.Add("col46", GetType(String))
                dtD.Columns.Add("col47", GetType(String))
                dtD.Columns.Add("col48", GetType(String))
                dtD.Columns.Add("col49", GetType(String))
                dtD.Columns.Add("col50", GetType(String))
                dtD.Columns.Add("col51", GetType(String))
                dtD.Columns.Add("col52", GetType(String))
                dtD.Columns.Add("col53", GetType(String))
                dtD.Columns.Add("col54", GetType(String))
                dtD.Columns.Add("col55", GetType(String))
                dtD.Columns.Add("col56", GetType(String))
                dtD.Columns.Add("col57", GetType(String))
                dtD.Columns.Add("col58", GetType(String))
                dtD.Columns.Add("col59", GetType(String))
                dtD.Columns.Add("col60", GetType(String))
                dtD.Columns.Add("col61", GetType(String))
                dtD.Columns.Add("col62", GetType(String))
                dtD.Columns.Add("col63", GetType(String))
                dtD.Columns.Add("col64", GetType(String))
                dtD.Columns.Add("col65", GetType(String))
                dtD.Columns.Add("col66", GetType(String))
                dtD.Columns.Add("col67", GetType(String))
                dtD.Columns.Add("col68", GetType(String))
                dtD.Columns.Add("col69", GetType(String))
                dtD.Columns.Add("col70", GetType(String))
                dtD.Columns.Add("col71", GetType(String))
                dtD.Columns.Add("col72", GetType(String))
                dtD.Columns.Add("col73", GetType(String))

                ' Container table. Column 8 repeats the owning shipment's MasterBL and column 9 is
                ' a running number within that shipment, so container rows can be matched to
                ' detail rows.
                Dim dtS As New DataTable("SMMAN")
                dtS.Columns.Add("col1", GetType(String)) 'Container_no
                dtS.Columns.Add("col2", GetType(String)) 'Container_status
                dtS.Columns.Add("col3", GetType(String)) 'Rack_Ind
                dtS.Columns.Add("col4", GetType(String)) 'GoodsCargoType
                dtS.Columns.Add("col5", GetType(String)) 'UncodeNumber
                dtS.Columns.Add("col6", GetType(String)) 'IMClass
                dtS.Columns.Add("col7", GetType(String)) 'LastEntry
                dtS.Columns.Add("col8", GetType(String)) 'MasterBlNo
                dtS.Columns.Add("col9", GetType(String)) 'LiNo

                MasterBL = ""
                Dim Valoy As String = ""
                Dim valTrans As String = ""
                Dim ValCont As String = ""
                Dim ValCopyMBL As String = ""
                ' aiCount counts GoodsShipment nodes for the label at the end. ValliNo is reset to
                ' 0 for each shipment before its containers are numbered.
                Dim aiCount As Integer = 0
                Dim ValliNo As Integer = 0
                Dim drH As DataRow
                ' Each pass opens and closes SqlConn itself several times, so no connection stays
                ' open between the database steps.
                For Each DocH As XmlNode In Dngroup

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' This path is absolute, not relative to DocH, so each pass checks the
                    ' ShipAgentInfo nodes of every DocumentControl. The existence test keeps
                    ' repeat passes from inserting the same tax id twice.
                    Dim dgcHShip As XmlNodeList = xmlD.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl/ShipAgentInfo")
                    ' Declared As Object, so Item and InnerText are bound late at run time. A
                    ' ShipAgentInfo without a TaxNumber child yields Nothing, and reading
                    ' InnerText on it throws.
                    For Each Sac As Object In dgcHShip
                        ' The empty Then branch leaves an existing agent untouched. Quotes are
                        ' doubled before the value is placed in the SQL text, so a tax number
                        ' containing an apostrophe stays one string literal.
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                        Else
                            ' A new agent gets the tax number as its shipagent_code, tax_id and
                            ' company_tax_id, with branch '000000'. The XML Branch is ignored
                            ' here.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                        End If
                    Next
                    ' Container operators are upserted into the same shipagent table with the same
                    ' rule, keyed by tax_id.
                    Dim dgcOpe As XmlNodeList = xmlD.SelectNodes("/CustomsMasterSeaCargoManifest/DocumentControl/ContainerOperatorInfo")
                    For Each Bag As Object In dgcOpe
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Bag.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Bag.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Bag.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Bag.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                        End If
                    Next
                    Conn.CloseConnection(SqlConn)

                    ' Called once per DocumentControl pass, before the grid is bound to dtHead at
                    ' the end.
                    SetgridHeaderStyle(dghead)

                    drH = dtHead.NewRow()
                    ' VoyageNumber is required; if it is absent, InnerText on Nothing throws.
                    drH(0) = DocH.Item("VoyageNumber").InnerText

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' An unknown callsign does not stop the import. The user gets a message box
                    ' and column 1 is left as an empty string for manual entry.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & DocH.Item("Callsign").InnerText.Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                        drH(1) = DocH.Item("Callsign").InnerText
                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        drH(1) = ""
                    End If
                    Dim TaxSac As String = ""
                    Conn.CloseConnection(SqlConn)
                    ' ReceivedControlNumber is required in the same way as VoyageNumber. Column 3
                    ' is deliberately blank.
                    drH(2) = DocH.Item("ReceivedControlNumber").InnerText
                    drH(3) = ""

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' Relative to DocH, so only this DocumentControl's agents fill the row. With
                    ' several ShipAgentInfo nodes, each one overwrites columns 4 and 5 and TaxSac,
                    ' so the last one wins.
                    Dim dgcShip As XmlNodeList = DocH.SelectNodes("ShipAgentInfo")
                    For Each Sac As Object In dgcShip
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                            drH(4) = Sac.Item("TaxNumber").InnerText
                            ' An existing agent takes its branch from the XML, or "000000" when
                            ' Branch is absent.
                            If Sac.Item("Branch") Is Nothing Then
                                drH(5) = "000000"
                            Else
                                drH(5) = Sac.Item("Branch").InnerText
                            End If
                            TaxSac = Sac.Item("TaxNumber").InnerText
                        Else
                            ' A newly inserted agent gets branch "000000" in both the table and
                            ' the grid, even when the XML has a Branch element.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                            drH(4) = Sac.Item("TaxNumber").InnerText
                            drH(5) = "000000"
                            TaxSac = Sac.Item("TaxNumber").InnerText
                        End If
                    Next
                    ' Same handling for container operators into columns 6 and 7. TaxSac is not
                    ' changed here, so column 11 only ever reflects a ship agent.
                    dgcShip = DocH.SelectNodes("ContainerOperatorInfo")
                    For Each Sac As Object In dgcShip
                        If Conn.SelectData("Select * from shipagent Where tax_id = '" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "'", "shipagent", SqlConn) > 0 Then
                            drH(6) = Sac.Item("TaxNumber").InnerText
                            If Sac.Item("Branch") Is Nothing Then
                                drH(7) = "000000"
                            Else
                                drH(7) = Sac.Item("Branch").InnerText
                            End If
                        Else
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','" + Sac.Item("TaxNumber").InnerText.Replace("'", "''") + "','000000')", SqlConn)
                            drH(6) = Sac.Item("TaxNumber").InnerText
                            drH(7) = "000000"
                        End If
                    Next
                    Conn.CloseConnection(SqlConn)

                    If Not DocH.Item("BerthDate") Is Nothing Then
                        ' The date text gets a midnight time suffix so the column holds a
                        ' date-time string. When BerthDate is absent, the column is an empty
                        ' string instead.
                        drH(8) = DocH.Item("BerthDate").InnerText & " 00:00:00" 'BerthDate
                    Else
                        drH(8) = "" 'BerthDate
                    End If
                    ' Every header row gets the same value, read once from the profile table.
                    drH(9) = AUID 'AUID
                    drH(10) = ""

                    ' Columns 4 and 11 both hold the ship agent tax number. If there is no
                    ' ShipAgentInfo, column 4 stays DBNull while column 11 is the empty string
                    ' TaxSac started with.
                    drH(11) = TaxSac
                    drH(12) = ""
                    dtHead.Rows.Add(drH)
                Next

                Dim GoodsShipment As XmlNodeList
                ' Also an absolute path, so shipments are read once for the whole file, not per
                ' DocumentControl. With zero shipments the grids are still bound and the label
                ' reads "0 BL No.(s)".
                GoodsShipment = xmlD.SelectNodes("/CustomsMasterSeaCargoManifest/GoodsShipment")

                If GoodsShipment.Count > 0 Then
                    For Each Donode As XmlNode In GoodsShipment
                        aiCount = aiCount + 1
                        Dim nLoad As Integer = 0
                        ValliNo = 0
                        Dim dr As DataRow

                        dr = dtD.NewRow()

                        dr(0) = Donode.Item("MasterBL").InnerText
                        ' Kept in MasterBL for the error messages below and for column 8 of each
                        ' container row of this shipment.
                        MasterBL = Donode.Item("MasterBL").InnerText

                        ' ".//" matches descendants at any depth under the shipment. If several
                        ' match, the last one's values remain. If none match, columns 1 and 2 stay
                        ' DBNull.
                        Dim lisit As XmlNodeList = Donode.SelectNodes(".//TotalGrossWeightInfo")

                        For Each dgList As Object In lisit
                            dr(1) = gen.FormatNumber(dgList.Item("Weight").InnerText, "1")
                            dr(2) = Trim(dgList.Item("UnitCode").InnerText)
                        Next

                        nLoad = 0
                        Dim nodeList As XmlNodeList = Donode.SelectNodes(".//MeasurementInfo")

                        ' Unlike weight and packages, measurement defaults to 0, stored as "0" in
                        ' the string column, when there is no MeasurementInfo. The unit column 4
                        ' still stays DBNull.
                        dr(3) = 0
                        For Each dgList As Object In nodeList
                            dr(3) = gen.FormatNumber(dgList.Item("Measurement").InnerText, "1")
                            dr(4) = Trim(dgList.Item("UnitCode").InnerText)
                        Next

                        nLoad = 0
                        Dim slist As XmlNodeList = Donode.SelectNodes(".//TotalPackageInfo")

                        For Each dgList As Object In slist
                            dr(5) = gen.FormatNumber(dgList.Item("Amount").InnerText, "3")
                            dr(6) = Trim(dgList.Item("UnitCode").InnerText)
                        Next

                        nLoad = 0
                        ' Port of loading is mandatory. When it is missing, the message names the
                        ' BL and the method returns at once. All rows built so far are discarded
                        ' and the grids keep their previous contents, but shipagent rows inserted
                        ' above stay in the database.
                        If Not Donode.Item("PortOfLoading") Is Nothing Then
                            dr(7) = Trim(Donode.Item("PortOfLoading").InnerText) 'PortOfLoading
                        Else
                            MsgBox("Element 'Port Of Loading' Not found in BL No. : " & MasterBL)
                            Exit Sub
                        End If

                        ' Port of discharge is mandatory with the same early return.
                        If Not Donode.Item("PortOfDischarge") Is Nothing Then
                            dr(8) = Trim(Donode.Item("PortOfDischarge").InnerText) 'PortOfDisharge
                        Else
                            MsgBox("Element 'Port Of Discharge' Not found in BL No. : " & MasterBL)
                            Exit Sub
                        End If

                        ' Place of delivery and shed number are optional and default to empty
                        ' strings.
                        If Not Donode.Item("PlaceOfDelivery") Is Nothing Then
                            dr(9) = Trim(Donode.Item("PlaceOfDelivery").InnerText)
                        Else
                            dr(9) = ""
                        End If
                        If Not Donode.Item("ShedNumberReleasePort") Is Nothing Then
                            dr(10) = Trim(Donode.Item("ShedNumberReleasePort").InnerText)
                        Else
                            dr(10) = ""
                        End If

                        ' With several ShipperInfo nodes, each overwrites columns 11-19 and 69.
                        ' With none, those columns stay DBNull.
                        Dim shList As XmlNodeList = Donode.SelectNodes(".//ShipperInfo")
                        For Each ship As Object In shList
                            If ship.Item("Name") Is Nothing = False Then
                                ' Trim runs before Replace, so "ACME N/A" becomes "ACME " with the
                                ' trailing space kept. Replace removes every occurrence of "N/A",
                                ' including one inside a longer word.
                                dr(11) = Trim(ship.Item("Name").InnerText).Replace("N/A", "") 'Shipper name
                            Else
                                dr(11) = ""
                            End If
                            ' A TaxNumber requires a Branch sibling; when Branch is absent,
                            ' InnerText on Nothing throws. Both are blank when there is no
                            ' TaxNumber.
                            If ship.Item("TaxNumber") Is Nothing = False Then
                                dr(12) = Trim(ship.Item("TaxNumber").InnerText) 'TaxNumber
                                dr(13) = Trim(ship.Item("Branch").InnerText)
                            Else
                                dr(12) = ""
                                dr(13) = ""
                            End If

                            If ship.Item("StreetAndNumber") Is Nothing = False Then
                                dr(14) = Trim(ship.Item("StreetAndNumber").InnerText).Replace("N/A", "") 'StreetAndNumber
                            Else
                                dr(14) = ""
                            End If

                            If ship.Item("District") Is Nothing = False Then
                                dr(15) = Trim(ship.Item("District").InnerText).Replace("N/A", "") 'District
                            Else
                                dr(15) = ""
                            End If

                            If ship.Item("SubProvince") Is Nothing = False Then
                                dr(16) = Trim(ship.Item("SubProvince").InnerText).Replace("N/A", "") 'SubProvince
                            Else
                                dr(16) = ""
                            End If

                            If ship.Item("Province") Is Nothing = False Then
                                dr(17) = Trim(ship.Item("Province").InnerText).Replace("N/A", "") 'Province
                            Else
                                dr(17) = ""
                            End If

                            If ship.Item("Postcode") Is Nothing = False Then
                                dr(18) = Trim(ship.Item("Postcode").InnerText).Replace("N/A", "")
                            Else
                                dr(18) = ""
                            End If

                            If ship.Item("CountryCode") Is Nothing = False Then
                                dr(19) = Trim(ship.Item("CountryCode").InnerText) 'CountryCode
                            Else
                                dr(19) = ""
                            End If

                            If ship.Item("NameAndAddress") Is Nothing = False Then
                                ' Column 69 holds the full shipper block. When no Name element
                                ' gave a name, the first 70 characters of this block become the
                                ' name; Mid returns the whole string when it is shorter.
                                dr(69) = Trim(ship.Item("NameAndAddress").InnerText).Replace("N/A", "") 'Shipper NameAndAddress
                                If dr(11) = "" Then
                                    dr(11) = Mid(dr(69), 1, 70)
                                End If
                            Else
                                ' Built from name, street, district, sub-province, province,
                                ' postcode and country, joined by single spaces. Blanks are not
                                ' skipped: name "A", street "B" and the rest empty give "A B"
                                ' followed by five spaces.
                                dr(69) = dr(11) + " " + dr(14) + " " + dr(15) + " " + dr(16) + " " + dr(17) + " " + dr(18) + " " + dr(19)
                            End If
                        Next

                        nLoad = 0
                        ' The consignee block mirrors the shipper block, using columns 20-28 and
                        ' 70.
                        Dim cnList As XmlNodeList = Donode.SelectNodes(".//ConsigneeInfo")
                        For Each Consignee As Object In cnList
                            If Consignee.Item("Name") Is Nothing = False Then
                                dr(20) = Trim(Consignee.Item("Name").InnerText).Replace("N/A", "") 'Consignee name
                            Else
                                dr(20) = ""
                            End If
                            If Consignee.Item("TaxNumber") Is Nothing = False Then
                                dr(21) = Trim(Consignee.Item("TaxNumber").InnerText) 'TaxNumber
                                dr(22) = Trim(Consignee.Item("Branch").InnerText)
                            Else
                                dr(21) = ""
                                dr(22) = ""
                            End If
                            If Consignee.Item("StreetAndNumber") Is Nothing = False Then
                                dr(23) = Trim(Consignee.Item("StreetAndNumber").InnerText).Replace("N/A", "") 'Consignee StreetAndNumber
                            Else
                                dr(23) = ""
                            End If

                            If Consignee.Item("District") Is Nothing = False Then
                                dr(24) = Trim(Consignee.Item("District").InnerText).Replace("N/A", "") 'Consignee District
                            Else
                                dr(24) = ""
                            End If

                            If Consignee.Item("SubProvince") Is Nothing = False Then
                                dr(25) = Trim(Consignee.Item("SubProvince").InnerText).Replace("N/A", "") 'Consignee SubProvince
                            Else
                                dr(25) = ""
                            End If

                            If Consignee.Item("Province") Is Nothing = False Then
                                dr(26) = Trim(Consignee.Item("Province").InnerText).Replace("N/A", "") 'Province
                            Else
                                dr(26) = ""
                            End If

                            If Consignee.Item("Postcode") Is Nothing = False Then
                                dr(27) = Trim(Consignee.Item("Postcode").InnerText).Replace("N/A", "")
                            Else
                                dr(27) = ""
                            End If

                            ' Consignee country code is mandatory. When it is missing, the method
                            ' returns after the message, with the same effect as a missing port.
                            If Consignee.Item("CountryCode") Is Nothing = False Then
                                dr(28) = Trim(Consignee.Item("CountryCode").InnerText) 'CountryCode
                            Else
                                MsgBox("Element ' Consignee Country Code' Not found in BL No. : " & MasterBL)
                                Exit Sub
                            End If

                            If Consignee.Item("NameAndAddress") Is Nothing = False Then
                                ' Unlike the shipper and notify blocks, an empty consignee name is
                                ' not filled from NameAndAddress.
                                dr(70) = Trim(Consignee.Item("NameAndAddress").InnerText).Replace("N/A", "") 'Consignee NameAndAddress
                            Else
                                dr(70) = dr(20) + " " + dr(23) + " " + dr(24) + " " + dr(25) + " " + dr(26) + " " + dr(27) + " " + dr(28)
                            End If

                        Next

                        nLoad = 0
                        ' The notify party mirrors the shipper block, using columns 29-37 and 71,
                        ' including the 70-character name fill.
                        Dim ntList As XmlNodeList = Donode.SelectNodes(".//NotifyPartyInfo")
                        For Each Notify As Object In ntList
                            If Notify.Item("Name") Is Nothing = False Then
                                dr(29) = Trim(Notify.Item("Name").InnerText).Replace("N/A", "") 'Notify party name
                            Else
                                dr(29) = ""
                            End If
                            If Notify.Item("TaxNumber") Is Nothing = False Then
                                dr(30) = Trim(Notify.Item("TaxNumber").InnerText) 'TaxNumber
                                dr(31) = Trim(Notify.Item("Branch").InnerText)
                            Else
                                dr(30) = ""
                                dr(31) = ""
                            End If
                            If Notify.Item("StreetAndNumber") Is Nothing = False Then
                                dr(32) = Trim(Notify.Item("StreetAndNumber").InnerText).Replace("N/A", "") 'StreetAndNumber
                            Else
                                dr(32) = ""
                            End If

                            If Notify.Item("District") Is Nothing = False Then
                                dr(33) = Trim(Notify.Item("District").InnerText).Replace("N/A", "") 'District
                            Else
                                dr(33) = ""
                            End If

                            If Notify.Item("SubProvince") Is Nothing = False Then
                                dr(34) = Trim(Notify.Item("SubProvince").InnerText).Replace("N/A", "") 'SubProvince
                            Else
                                dr(34) = ""
                            End If

                            If Notify.Item("Province") Is Nothing = False Then
                                dr(35) = Trim(Notify.Item("Province").InnerText).Replace("N/A", "") 'Province
                            Else
                                dr(35) = ""
                            End If

                            If Notify.Item("Postcode") Is Nothing = False Then
                                dr(36) = Trim(Notify.Item("Postcode").InnerText).Replace("N/A", "") 'PostCode
                            Else
                                dr(36) = ""
                            End If

                            If Notify.Item("CountryCode") Is Nothing = False Then
                                dr(37) = Trim(Notify.Item("CountryCode").InnerText) 'CountryCode
                            Else
                                dr(37) = ""
                            End If

                            If Notify.Item("NameAndAddress") Is Nothing = False Then
                                dr(71) = Trim(Notify.Item("NameAndAddress").InnerText).Replace("N/A", "")
                                If dr(29) = "" Then
                                    dr(29) = Mid(dr(71), 1, 70)
                                End If
                            Else
                                dr(71) = dr(29) + " " + dr(32) + " " + dr(33) + " " + dr(34) + " " + dr(35) + " " + dr(36) + " " + dr(37)
                            End If
                        Next

                        nLoad = 0
                        ' The transhipment applicant uses columns 38-46 and 72. Its name is not
                        ' filled from NameAndAddress.
                        Dim nitList As XmlNodeList = Donode.SelectNodes(".//TranshipmentApplicantInfo")
                        For Each Notify As Object In nitList
                            If Notify.Item("Name") Is Nothing = False Then
                                dr(38) = Trim(Notify.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                dr(38) = ""
                            End If
                            If Notify.Item("TaxNumber") Is Nothing = False Then
                                dr(39) = Trim(Notify.Item("TaxNumber").InnerText) 'TaxNumber
                                dr(40) = Trim(Notify.Item("Branch").InnerText)
                            Else
                                dr(39) = ""
                                dr(40) = ""
                            End If
                            If Notify.Item("StreetAndNumber") Is Nothing = False Then
                                dr(41) = Trim(Notify.Item("StreetAndNumber").InnerText).Replace("N/A", "") 'StreetAndNumber
                            Else
                                dr(41) = ""
                            End If

                            If Notify.Item("District") Is Nothing = False Then
                                dr(42) = Trim(Notify.Item("District").InnerText).Replace("N/A", "") 'District
                            Else
                                dr(42) = ""
                            End If

                            If Notify.Item("SubProvince") Is Nothing = False Then
                                dr(43) = Trim(Notify.Item("SubProvince").InnerText).Replace("N/A", "") 'SubProvince
                            Else
                                dr(43) = ""
                            End If

                            If Notify.Item("Province") Is Nothing = False Then
                                dr(44) = Trim(Notify.Item("Province").InnerText).Replace("N/A", "") 'Province
                            Else
                                dr(44) = ""
                            End If

                            If Notify.Item("Postcode") Is Nothing = False Then
                                dr(45) = Trim(Notify.Item("Postcode").InnerText).Replace("N/A", "") 'PostCode
                            Else
                                dr(45) = ""
                            End If

                            If Notify.Item("CountryCode") Is Nothing = False Then
                                dr(46) = Trim(Notify.Item("CountryCode").InnerText) 'CountryCode
                            Else
                                dr(46) = ""
                            End If

                            If Notify.Item("NameAndAddress") Is Nothing = False Then
                                dr(72) = Trim(Notify.Item("NameAndAddress").InnerText).Replace("N/A", "")
                            Else
                                dr(72) = dr(38) + " " + dr(41) + " " + dr(42) + " " + dr(43) + " " + dr(44) + " " + dr(45) + " " + dr(46)
                            End If

                        Next

                        nLoad = 0
                        ' UCR is optional. ShippingMarks, DescriptionOfGoods, CargoMovement and
                        ' GoodsCargoType below have no existence check and throw when absent.
                        If Not Donode.Item("UCR") Is Nothing Then
                            dr(47) = Trim(Donode.Item("UCR").InnerText) 'UCR
                        Else
                            dr(47) = "" 'UCR
                        End If
                        dr(48) = Trim(Donode.Item("ShippingMarks").InnerText).Replace("N/A", "") 'ShipMarks
                        dr(49) = Trim(Donode.Item("DescriptionOfGoods").InnerText).Replace("N/A", "") 'Commodity
                        dr(50) = Trim(Donode.Item("CargoMovement").InnerText) 'MovType
                        dr(51) = Trim(Donode.Item("GoodsCargoType").InnerText) 'GoodsCargoType

                        ' The UN number decides the cargo type. With "1234", CInt gives a value
                        ' above 0 and the type becomes "2". With "0", the XML GoodsCargoType is
                        ' kept. With a non-numeric value such as "" or "ABC", CInt throws, the
                        ' Catch keeps the raw text and also sets "2". With no UNDGNumber element,
                        ' the UN number is blank and the XML type is kept.
                        If Not Donode.Item("UNDGNumber") Is Nothing Then
                            Try
                                If CInt(Donode.Item("UNDGNumber").InnerText) > 0 Then
                                    dr(52) = Trim(Donode.Item("UNDGNumber").InnerText) 'UNNumber
                                    dr(51) = "2" 'GoodsCargoType
                                Else
                                    dr(52) = Trim(Donode.Item("UNDGNumber").InnerText) 'UNNumber
                                    dr(51) = Trim(Donode.Item("GoodsCargoType").InnerText) 'GoodsCargoType
                                End If
                            Catch ex As Exception
                                dr(52) = Trim(Donode.Item("UNDGNumber").InnerText) 'UNNumber
                                dr(51) = "2" 'GoodsCargoType
                            End Try
                        Else
                            dr(52) = "" 'UNNumber
                            dr(51) = Trim(Donode.Item("GoodsCargoType").InnerText) 'GoodsCargoType
                        End If

                        If Not Donode.Item("IMOClass") Is Nothing Then
                            dr(53) = Trim(Donode.Item("IMOClass").InnerText) 'IMOClass
                        Else
                            dr(53) = "" 'IMOClass
                        End If
                        ' Each charge group fills a value and currency column pair. When Value is
                        ' present, CurrencyCode must be too, or InnerText on Nothing throws. When
                        ' Value is absent, both columns are blank. With no group at all, both stay
                        ' DBNull. The nested Trim has the same effect as a single one.
                        Dim ftList As XmlNodeList = Donode.SelectNodes(".//TotalFreightInfo")
                        For Each dgList As Object In ftList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(54) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(55) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(54) = ""
                                dr(55) = ""
                            End If
                        Next

                        nLoad = 0
                        Dim bList As XmlNodeList = Donode.SelectNodes(".//BasicFreightInfo")
                        For Each dgList As Object In bList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(56) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(57) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(56) = ""
                                dr(57) = ""
                            End If
                        Next

                        nLoad = 0
                        Dim BAFList As XmlNodeList = Donode.SelectNodes(".//BAFInfo")
                        For Each dgList As Object In BAFList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(58) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(59) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(58) = ""
                                dr(59) = ""
                            End If
                        Next

                        nLoad = 0
                        Dim CAFList As XmlNodeList = Donode.SelectNodes(".//CAFInfo")
                        For Each dgList As Object In CAFList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(60) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(61) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(60) = ""
                                dr(61) = ""
                            End If
                        Next

                        nLoad = 0
                        Dim thcList As XmlNodeList = Donode.SelectNodes(".//THCInfo")
                        For Each dgList As Object In thcList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(62) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(63) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(62) = ""
                                dr(63) = ""
                            End If
                        Next

                        nLoad = 0
                        Dim cyList As XmlNodeList = Donode.SelectNodes(".//CYChargeInfo")
                        For Each dgList As Object In cyList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(64) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(65) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(64) = ""
                                dr(65) = ""
                            End If
                        Next

                        nLoad = 0
                        Dim cfsList As XmlNodeList = Donode.SelectNodes(".//CFSChargeInfo")
                        For Each dgList As Object In cfsList
                            If dgList.Item("Value") Is Nothing = False Then
                                dr(66) = gen.FormatNumber(Trim(dgList.Item("Value").InnerText), "1")
                                dr(67) = Trim(Trim(dgList.Item("CurrencyCode").InnerText))
                            Else
                                dr(66) = ""
                                dr(67) = ""
                            End If
                        Next

                        nLoad = 0

                        ' LastEntry is required. The detail row is added before its containers are
                        ' read, so a failure in a container element still leaves this row in dtD,
                        ' but the grids are never bound because the exception leaves the method.
                        dr(68) = Trim(Trim(Donode.Item("LastEntry").InnerText)) 'lastentry
                        dtD.Rows.Add(dr)


                        ' One container row per ContainerDetail at any depth under the shipment.
                        ' Number, Status, RackIndicator, GoodsCargoType and LastEntry are
                        ' required.
                        Dim nodeList2 As XmlNodeList = Donode.SelectNodes(".//ContainerDetail")

                        For Each dgList As Object In nodeList2
                            ' Numbering restarts for each shipment: a BL with three containers
                            ' gets 1, 2 and 3, and the next BL starts again at 1.
                            ValliNo = ValliNo + 1
                            Dim row_container_detail As DataRow

                            row_container_detail = dtS.NewRow()

                            row_container_detail(0) = dgList.Item("Number").InnerText
                            row_container_detail(1) = dgList.Item("Status").InnerText
                            row_container_detail(2) = dgList.Item("RackIndicator").InnerText
                            row_container_detail(3) = dgList.Item("GoodsCargoType").InnerText


                            ' Same UN number rule as for the shipment, applied per container: a
                            ' positive number or a non-numeric value sets the cargo type to "2",
                            ' and zero keeps the XML value.
                            If Not dgList.Item("UNDGNumber") Is Nothing Then
                                Try
                                    If CInt(dgList.Item("UNDGNumber").InnerText) > 0 Then
                                        row_container_detail(4) = dgList.Item("UNDGNumber").InnerText
                                        row_container_detail(3) = "2"
                                    Else
                                        row_container_detail(4) = dgList.Item("UNDGNumber").InnerText
                                        row_container_detail(3) = dgList.Item("GoodsCargoType").InnerText 'GoodsCargoType
                                    End If
                                Catch ex As Exception
                                    row_container_detail(4) = dgList.Item("UNDGNumber").InnerText
                                    row_container_detail(3) = "2"
                                End Try
                            Else
                                row_container_detail(4) = ""
                                row_container_detail(3) = dgList.Item("GoodsCargoType").InnerText
                            End If


                            ' Without IMOClass, column 5 stays DBNull rather than an empty string.
                            If Not dgList.Item("IMOClass") Is Nothing Then
                                row_container_detail(5) = dgList.Item("IMOClass").InnerText
                            Else
                            End If

                            row_container_detail(6) = dgList.Item("LastEntry").InnerText
                            row_container_detail(7) = MasterBL
                            ' The integer is stored in a String column, so it appears as text, for
                            ' example "1".
                            row_container_detail(8) = ValliNo

                            dtS.Rows.Add(row_container_detail)
                        Next
                    Next

                End If

                ' Binding happens only after all parsing succeeds. Voyage, control number and
                ' berth date are set editable so the user can correct them before saving.
                dghead.DataSource = dtHead
                dghead.Columns(0).ReadOnly = False
                dghead.Columns(2).ReadOnly = False
                dghead.Columns(8).ReadOnly = False
                dgdetail.DataSource = dtD
                dgsdetail.DataSource = dtS
                ' Shows the number of GoodsShipment nodes read, for example "3 BL No.(s)".
                lbDet.Text = aiCount.ToString & " BL No.(s)"

            Else
                ' Reached when the root has no DocumentControl child: the user is told the layout
                ' does not match and the grids are emptied.
                MsgBox("Import File Not Match in XML Layout !!!")
                emtryGrid()
                Exit Sub
            End If
        Else
            ' Reached when the extension is not XML: the file is never opened and the grids are
            ' emptied.
            MsgBox("Import File Not XML File !!!")
            emtryGrid()
            Exit Sub
        End If
    End Sub


End Class
