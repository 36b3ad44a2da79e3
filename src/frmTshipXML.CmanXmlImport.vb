' Imports a customs car-manifest XML file into two list views on this form, and adds shipper and
' consignee parties to the customer table when they are new. ImportCMAN_xml first reads every
' DocumentControl element into lsSelect. It then reads every GoodsShipment element into lsTransit,
' filling its header columns with values left over from the DocumentControl pass. Each shipper or
' consignee name is matched against the customer table, and a new code is inserted when there is
' no match. btBrowse_Click only puts the chosen path into txPathSource.
Imports System.Xml
Imports System.IO
Imports System.Data.Sql
Imports System.Data.Odbc
Imports System.Data.SqlClient
Partial Public Class frmTshipXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' File dialog shared by btBrowse_Click; its settings are reset on every click.
    ''' </summary>
    Friend WithEvents OPFile As System.Windows.Forms.OpenFileDialog


    ''' <summary>
    ''' Works in two passes over one loaded document, and the second pass depends on the first.
    ''' MasterBL, strPlace, strLoading and cy are not reset between DocumentControl elements, so
    ''' every shipment row carries the values from the last DocumentControl that set them.
    ''' </summary>
    Private Sub ImportCMAN_xml(ByVal path As String)
        Call checkFileT(path)
        Dim spath As String
        ' Mid is 1-based and LastIndexOf is 0-based, so +2 skips the dot. For example, in
        ' "C:\a\f.xml" the dot is at index 6 and Mid(path, 8) gives "xml". With no dot,
        ' LastIndexOf is -1 and the whole path is returned, so the check below fails.
        Dim strExtention As String = Mid(path, path.LastIndexOf(".") + 2)
        spath = Mid(path, path.LastIndexOf("\") + 2)

        ' UCase makes the extension test case-insensitive, so ".Xml" is accepted as well.
        If UCase(strExtention) = "XML" Then
            Dim xmllist As XmlNodeList


            Dim doc As XmlDocument
            doc = New XmlDocument()
            doc.Load(path)
            ' Only DocumentControl elements directly under the root CustomsCarManifest count. A
            ' file without them gets the layout message at the end and adds no rows.
            xmllist = doc.SelectNodes("/CustomsCarManifest/DocumentControl")
            If xmllist.Count > 0 Then
                Dim xmlsuppdel As XmlNode
                Dim shDate As String
                Dim detailels As XmlNodeList
                Dim cy, MasterBL As String
                Dim lno, ctn As Integer
                Dim customerselect, QtyWeight, chardecharge, rank As String
                Dim docs As DataSet
                Dim dt As DataTable
                Dim detweight, detpackage, detcustomer, detconsignee As XmlNodeList

                Dim xmldetail As XmlNode
                Dim shipper, shpaddress, CountryCode, shipsupply As String
                Dim conName, conaddress, ConCountryCode, ConsigneeSupply As String
                Dim Goodsdescrip, mAyWeight, meaunit, PackageCount, unit As String
                Dim TaskNumber, notation, Invoice, poibsh As String
                Dim cycounter As Integer

                Dim sql, sqlInsert As String
                Dim counter As Integer
                Dim queryCustomer, querypurpose, queryPort As XmlNodeList
                Dim strLoading, strPlace As String
                Dim m, en, stype_Code, smes, sender, receiver, ref As String
                ' Starting at "" instead of Nothing means values that are never found show as
                ' blank cells. Because they are set only here, they also carry over from one
                ' DocumentControl to the next.
                m = ""
                en = ""
                stype_Code = ""
                smes = ""
                sender = ""
                receiver = ""
                ref = ""
                customerselect = ""
                rank = ""
                QtyWeight = ""
                chardecharge = ""
                shDate = ""
                ctn = 0
                lno = 0
                strLoading = ""
                strPlace = ""
                cy = ""
                MasterBL = ""
                For Each xmlsuppdel In xmllist

                    ' ReferenceNumber must exist: the indexer returns Nothing for a missing child,
                    ' and .InnerText then throws, which nothing here catches.
                    rank = xmlsuppdel("ReferenceNumber").InnerText

                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                    ' This query starts at xmlsuppdel, so each row gets the TaxNumber of its own
                    ' FreightForwarderInfo.
                    queryCustomer = xmlsuppdel.SelectNodes("FreightForwarderInfo")
                    Try
                        For Each supdel As Object In queryCustomer
                            customerselect = supdel.Item("TaxNumber").InnerText
                        Next
                    Finally
                        Conn.CloseConnection(modGParam.SqlConn)
                    End Try

                    ' MasterBL is optional; when it is absent, the value from an earlier
                    ' DocumentControl is kept.
                    If Not xmlsuppdel("MasterBL") Is Nothing Then
                        MasterBL = xmlsuppdel("MasterBL").InnerText

                    End If

                    chardecharge = "BY TRUCK"
                    querypurpose = xmlsuppdel.SelectNodes("DateInfo")
                    ' If there are several DateInfo elements, the last one wins. A missing Arrival
                    ' blanks the date. Otherwise a midnight time is appended, e.g. "2020-01-05"
                    ' becomes "2020-01-05 00:00:00".
                    For Each supdel As Object In querypurpose
                        If Not supdel.Item("Arrival") Is Nothing Then
                            shDate = supdel.Item("Arrival").InnerText + " 00:00:00"
                        Else
                            shDate = ""
                        End If
                    Next
                    queryPort = xmlsuppdel.SelectNodes("PortInfo")
                    ' Loading and Discharge are both required inside each PortInfo. When there are
                    ' several, the last one supplies the port columns of every shipment row.
                    For Each supdel As Object In queryPort
                        strLoading = supdel.Item("Loading").InnerText
                        strPlace = supdel.Item("Discharge").InnerText
                    Next
                    cy = xmlsuppdel("ShedNumber").InnerText
                    ' Eight columns: reference in column 1, the fixed transport text in column 3,
                    ' the arrival date in column 5 and the tax number in column 7. QtyWeight is
                    ' never assigned here, so column 2 stays blank.
                    AnyData = New String() {"", rank, QtyWeight, chardecharge, "", shDate, "", customerselect}
                    wItem = New ListViewItem(AnyData)
                    lsSelect.Items.Add(wItem)

                Next

                ' Each GoodsShipment adds one row to lsTransit. If there are none, only lsSelect
                ' is filled.
                detailels = doc.SelectNodes("/CustomsCarManifest/GoodsShipment")
                If detailels.Count > 0 Then

                    For Each xmldetail In detailels
                        ' These are cleared for each shipment so that a party or weight missing
                        ' from one shipment does not take the previous shipment's values.
                        TaskNumber = ""
                        Goodsdescrip = ""
                        notation = ""
                        mAyWeight = ""
                        meaunit = ""
                        PackageCount = ""
                        unit = ""
                        poibsh = ""
                        shipper = ""
                        CountryCode = ""
                        shpaddress = ""
                        conName = ""
                        ConCountryCode = ""
                        conaddress = ""
                        Invoice = ""
                        ctn = ctn + 1
                        cycounter = 0
                        lno = 0
                        poibsh = "3"
                        ' HouseBL is required; a missing element throws in the same way as
                        ' ReferenceNumber.
                        TaskNumber = xmldetail("HouseBL").InnerText

                        ' ".//" searches every descendant of the shipment, not just its direct
                        ' children. With several matches, the last weight and unit win.
                        detweight = xmldetail.SelectNodes(".//TotalGrossWeightInfo")
                        For Each custfullname As Object In detweight
                            mAyWeight = Me.gen.FormatNumber(custfullname.Item("Weight").InnerText, 1)
                            meaunit = Trim(custfullname.Item("UnitCode").InnerText)


                        Next

                        cycounter = 0
                        detpackage = xmldetail.SelectNodes(".//TotalPackageInfo")

                        For Each coll As Object In detpackage
                            PackageCount = Me.gen.FormatNumber(coll.Item("Amount").InnerText, 3)
                            unit = Trim(coll.Item("UnitCode").InnerText)

                        Next

                        sql = ""
                        docs = New DataSet
                        dt = New DataTable
                        counter = 0
                        sqlInsert = ""
                        shipsupply = ""
                        ConsigneeSupply = ""
                        detcustomer = xmldetail.SelectNodes(".//ShipperInfo")
                        For Each custfullname As Object In detcustomer
                            If Not custfullname.Item("Name") Is Nothing Then

                                ' Replace removes every "N/A" in the text, including one embedded
                                ' inside a longer name.
                                shipper = Trim(custfullname.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                shipper = ""

                            End If
                            If Not custfullname.Item("StreetAndNumber") Is Nothing Then
                                ' StreetAndNumber is preferred and NameAndAddress is the fallback.
                                ' Mid(...,1,70) keeps at most the first 70 characters.
                                shpaddress = Mid(Trim(custfullname.Item("StreetAndNumber").InnerText).Replace("N/A", ""), 1, 70)
                            ElseIf Not custfullname.Item("NameAndAddress") Is Nothing Then
                                shpaddress = Mid(Trim(custfullname.Item("NameAndAddress").InnerText).Replace("N/A", ""), 1, 70)
                            Else
                                shpaddress = ""

                            End If


                            If Not custfullname.Item("CountryCode") Is Nothing Then
                                CountryCode = Trim(custfullname.Item("CountryCode").InnerText)
                            Else
                                CountryCode = ""

                            End If
                            Try
                                ' Apostrophes are doubled so the value fits inside the quoted SQL
                                ' literal; O'Neil becomes O''Neil. The doubled form also stays in
                                ' shipper and shpaddress for the list row.
                                shipper = Replace(shipper, "'", "''")
                                shpaddress = Replace(shpaddress, "'", "''")
                                sql = "select * from customer " & _
                                       "where cust_name = '" & shipper & "' "

                                docs = Conn.SelectDataset(sql, "shipper", SqlConn)
                                dt = docs.Tables("shipper")
                                ' An exact name match reuses the first row's cust_code, so no
                                ' insert happens for a known shipper.
                                If dt.Rows.Count > 0 Then
                                    shipsupply = Replace(dt.Rows(0).Item("cust_code").ToString, "'", "''")

                                Else
                                    sql = "select * from customer " & _
                                  "where cust_type = 'S'"
                                    ' The number returned for the type 'S' query, plus one,
                                    ' becomes the new sequence. For a return of 41, the code is
                                    ' "shp", then the two-digit year, then FullZero("42", 5).
                                    counter = Conn.SelectData(sql, "shipcnt", SqlConn)
                                    counter = counter + 1
                                    shipsupply = "shp" & Today.ToString("yy") & Me.gen.FullZero(counter.ToString, 5)

                                    sqlInsert = "Insert Into customer(cust_code, cust_name, cust_address, cust_country,cust_type)"

                                    sqlInsert = sqlInsert & "values('" & shipsupply & "','" & shipper & "','" & shpaddress & "','" & Replace(CountryCode, "'", "''") & "','S')"
                                    ' The insert runs on a connection opened just for it, and the
                                    ' Finally block closes it even if the insert throws.
                                    SqlConn = Conn.OpenConnection(StrConn)
                                    Try
                                        Conn.Update_Insert_Delete_Data(sqlInsert, SqlConn)
                                    Finally
                                        Conn.CloseConnection(SqlConn)
                                    End Try
                                End If

                            Catch ex As Exception
                                shipsupply = ""
                            End Try

                        Next
                        cycounter = 0
                        ' Consignees follow the same steps as shippers, with type 'C' and prefix
                        ' "con" for new codes.
                        detconsignee = xmldetail.SelectNodes(".//ConsigneeInfo")
                        For Each custfullname As Object In detconsignee
                            If Not custfullname.Item("Name") Is Nothing Then

                                conName = Trim(custfullname.Item("Name").InnerText).Replace("N/A", "")
                            Else
                                conName = ""

                            End If
                            If Not custfullname.Item("StreetAndNumber") Is Nothing Then
                                conaddress = Mid(Trim(custfullname.Item("StreetAndNumber").InnerText).Replace("N/A", ""), 1, 70)
                            ElseIf Not custfullname.Item("NameAndAddress") Is Nothing Then
                                conaddress = Mid(Trim(custfullname.Item("NameAndAddress").InnerText).Replace("N/A", ""), 1, 70)
                            Else
                                conaddress = ""

                            End If


                            If Not custfullname.Item("CountryCode") Is Nothing Then
                                ConCountryCode = Trim(custfullname.Item("CountryCode").InnerText)
                            Else
                                ConCountryCode = ""

                            End If
                            Try
                                conName = Replace(conName, "'", "''")
                                conaddress = Replace(conaddress, "'", "''")

                                sql = "select * from customer " & _
                                       "where cust_name = '" & conName & "' "

                                ' The consignee lookup reuses the shipper's dataset variables;
                                ' "Consinee" is only the table name inside the returned dataset.
                                docs = Conn.SelectDataset(sql, "Consinee", SqlConn)
                                dt = docs.Tables("Consinee")
                                If dt.Rows.Count > 0 Then
                                    ConsigneeSupply = Replace(dt.Rows(0).Item("cust_code").ToString, "'", "''")

                                Else
                                    sql = "select * from customer " & _
                                  "where cust_type = 'C'"
                                    ' Consignee codes are numbered from the count of type 'C'
                                    ' rows, separate from the shipper sequence.
                                    counter = Conn.SelectData(sql, "shipcnt", SqlConn)
                                    counter = counter + 1
                                    ConsigneeSupply = "con" & Today.ToString("yy") & Me.gen.FullZero(counter.ToString, 5)

                                    sqlInsert = "Insert Into customer(cust_code, cust_name, cust_address, cust_country,cust_type)"

                                    sqlInsert = sqlInsert & "values('" & ConsigneeSupply & "','" & conName & "','" & conaddress & "','" & Replace(ConCountryCode, "'", "''") & "','C')"
                                    SqlConn = Conn.OpenConnection(StrConn)
                                    Try
                                        Conn.Update_Insert_Delete_Data(sqlInsert, SqlConn)
                                    Finally
                                        Conn.CloseConnection(SqlConn)
                                    End Try
                                End If

                            Catch ex As Exception
                                ConsigneeSupply = ""
                            End Try

                        Next
                        ' ShippingMarks, DescriptionOfGoods and CargoMovement must each be
                        ' present, or .InnerText throws.
                        notation = Trim(xmldetail("ShippingMarks").InnerText).Replace("N/A", "")
                        Goodsdescrip = Trim(xmldetail("DescriptionOfGoods").InnerText).Replace("N/A", "")
                        Invoice = Trim(xmldetail("CargoMovement").InnerText)
                        cycounter = 0
                        ' There are 21 columns, and their order must match lsTransit's columns.
                        ' Party names and addresses are shown with apostrophes doubled from the
                        ' SQL step, and column 20 is always "3".
                        AnyData = New String() {"", TaskNumber, MasterBL, strPlace, strLoading, cy, ConsigneeSupply, conName, conaddress, ConCountryCode, shipsupply, shipper, shpaddress, CountryCode, mAyWeight, meaunit, PackageCount, unit, Goodsdescrip, notation, poibsh}

                        wItem = New ListViewItem(AnyData)
                        lsTransit.Items.Add(wItem)
                        ' The group box is enabled once at least one shipment row has been added.
                        GroupBox3.Enabled = True
                    Next
                End If

            Else
                ' Reached when the file is XML but has no root-level DocumentControl.
                MsgBox("Import File Not Match in XML Layout !!!")
                Exit Sub
            End If

        Else
            ' Reached for any extension other than XML. The browse filter accepts all files, so
            ' this check is what rejects other types.
            MsgBox("Import File Not XML File !!!")
            Exit Sub


        End If

    End Sub
    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        ' RestoreDirectory puts the working directory back after the dialog closes, so the next
        ' browse starts from the same folder.
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""

        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the path text is set here; a cancelled dialog leaves the previous path
            ' unchanged.
            txPathSource.Text = OPFile.FileName

        End If

    End Sub
End Class
