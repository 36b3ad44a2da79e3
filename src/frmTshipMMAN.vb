#Region " Imports "

imports eman.Common.Network.Windows
Imports System.Data.OleDb

#End Region

''' <summary>
''' Lists inbound manifests that have at least one bill with cargo_movment '3', '7' or 'L'. It shows
''' their bills split into transshipment and transit lists and imports the ticked bills into a
''' transshipment declaration. The declaration number is read from and written to sReferenceNo.
''' </summary>
Public Class frmTshipMMAN

#Region " New "

    ''' <summary>
    ''' Runs the base Form constructor and then InitializeComponent, which creates the lists,
    ''' buttons and combo boxes that every handler below reads. In Visual Basic the field
    ''' initializers, such as the Cls_connection built from StrConn and the cls_generate instance,
    ''' run between MyBase.New and the rest of this body. Conn and gen therefore exist before Load
    ''' or any click handler runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region " Dim "

    ''' <summary>
    ''' These are form fields shared by every handler. dt, dr and sSQLrec are overwritten by btList,
    ''' SetGrid and the imports, so no handler can rely on what another left in them.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' gen supplies the numbers for the imports. GenerateRefnoApp gives a new declaration number,
    ''' UpdaterefnoApp is called with TSHIP once a header insert returns True, and getSeqNoApp turns
    ''' a max(Seq) query into the Seq value placed, unquoted, in each tship_imp_edi insert.
    ''' </summary>
    Dim gen As New cls_generate
    ''' <summary>
    ''' Set_Dropdown, Set_Dropdown2, btList and SetGrid each assign a new dataset here. A combo box
    ''' bound by Set_Dropdown points at the table, not at this field, so a later assignment does not
    ''' change what that combo box shows.
    ''' </summary>
    Dim sSQLrec As New DataSet
    ''' <summary>
    ''' Holds the hman_edi rows for the manifest of the first ticked bill during an import. Only the
    ''' two import handlers assign and read it.
    ''' </summary>
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' AnyData gets a fresh array for every list row, and ListViewItem builds its subitems from it
    ''' in order. The position of each value in the array is therefore the column it lands in, and
    ''' the imports and lsSelect_Click read those positions by index.
    ''' </summary>
    Dim AnyData() As String
    ''' <summary>
    ''' Holds only the most recently built list item; each loop replaces it just before adding it to
    ''' a list.
    ''' </summary>
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Doubles as the dataset table name in btList and as the switch for which list query is built.
    ''' Load sets it to "MMAN" and the imports clear it just before closing.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Holds the list query up to and including its WHERE join, so btList can append criteria that
    ''' start with " and".
    ''' </summary>
    Dim sStr As String = ""
#End Region

#Region "Private Sub&Function"

    ''' <summary>
    ''' Binds a combo box to the rows of str_sql. Any failure is swallowed after closing the
    ''' connection, leaving the combo box with its previous binding. The function has no return type
    ''' and returns Nothing.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            ' SqlConn is reassigned here and by every other handler that queries, and each of them
            ' opens it again before its own queries.
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            ' DataSource is assigned before DisplayMember and ValueMember, so the member names
            ' refer to columns of the table just bound. table_name must be the same name given to
            ' SelectDataset, because the table is looked up by that name.
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            ' The connection is closed on the success path here and again in Catch, so an error in
            ' the query or the binding does not leave it open.
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Sets the combo box text to display_name of each row in turn, so the last row wins and no row
    ''' leaves the text unchanged. Failures are swallowed as in Set_Dropdown.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim caseDT As New DataTable
            Dim row As DataRow
            ' Set_Dropdown2 also stores its dataset in the shared sSQLrec field, replacing
            ' whatever btList or SetGrid left there.
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            caseDT = sSQLrec.Tables(table_name)
            For Each row In caseDT.Rows
                cb_name.Text = row(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example A'B
    ''' becomes A''B. Values placed unquoted in a statement get nothing from this.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

#End Region

    ''' <summary>
    ''' Imports ticked transshipment bills. With sReferenceNo empty it creates a new declaration: a
    ''' tship_edi header with ProcessingIndicator "28" and TranshipmentType '1', goods item 1, and
    ''' one tship_imp_edi row per bill under item 1. Otherwise it adds a new goods item to
    ''' declaration sReferenceNo and puts the bills under that item. Nothing happens when no bill is
    ''' ticked.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImTranship.Click

        Dim myDocType As String
        Dim myUpdate, myCall As Boolean
        ' With nothing ticked in the transshipment list the handler does nothing: it runs no query
        ' and no insert, and the form stays open.
        If lsTranship.CheckedItems.Count > 0 Then

            myDocType = "MMAN"
            Dim InsertRefno As String = ""
            myUpdate = False

            ' Trim makes a value of only spaces count as empty, which starts a new declaration.
            ' Any other value is taken as the number of an existing declaration that gets a new
            ' goods item.
            If Trim(sReferenceNo) = "" Then

                Dim myCallsign, reference_code, applicant_taxno, applicant_branch As String
                Dim applicant_code, applicant_address, applicant_district, applicant_subprovince As String
                Dim applicant_province, applicant_postcode, applicant_country As String
                Dim applicant_name_en, applicant_name_th, applicant_brokerTaxno, applicant_brokerBranch As String
                Dim sender_id, brokerTaxno, brokerBranch, ship_taxno, ship_branch As String
                Dim myUnitID, myGoodsDesc, myPol As String

                ' Every value the header needs starts as an empty string. A lookup below that
                ' finds no row therefore leaves an empty quoted value in the insert rather than
                ' breaking the statement.
                reference_code = ""
                myCallsign = ""
                applicant_branch = ""
                applicant_address = ""
                applicant_code = ""
                applicant_taxno = ""
                applicant_district = ""
                applicant_postcode = ""
                applicant_name_en = ""
                applicant_name_th = ""
                applicant_province = ""
                applicant_subprovince = ""
                applicant_country = ""
                applicant_brokerTaxno = ""
                applicant_brokerBranch = ""
                brokerTaxno = ""
                brokerBranch = ""
                ship_taxno = ""
                ship_branch = ""
                myUnitID = ""
                myGoodsDesc = ""
                myPol = ""

                sender_id = ""
                Dim myVoyage As String = ""
                Dim myVessel As String = ""
                Dim myArrivalDate As String = ""
                Dim myPortOfDischarge As String = ""

                Dim cmdstr As String = ""
                Dim refno As String = ""
                Dim t_mani_no As String = ""
                Dim bl_no As String
                Dim loy As Integer

                Dim tSeqNo As String = ""

                ' The manifest is the one the ticked bills were listed from: SubItems(2), their
                ' hidden Refno column, stays set when List has cleared the selection in lsSelect.
                cmdstr = "Select * from hman_edi Where reference_no = '" & SqlText(lsTranship.CheckedItems(0).SubItems(2).Text) & "'"
                ' SqlConn is opened here for the hman_edi query. The loop below closes and reopens
                ' it, so the profile, callsign, bill and applicant lookups all run on that
                ' reopened connection.
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(cmdstr, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                ' If several hman_edi rows match, the last one sets vessel, voyage, arrival date
                ' and the applicant fields.
                For Each dr In dt.Rows
                    tSeqNo = dr("received_ctrn_no").ToString
                    refno = dr("reference_no").ToString

                    Dim Profile As New DataSet
                    Dim pTable As New DataTable
                    Dim brokerage As New DataSet
                    Dim bTable As New DataTable
                    cmdstr = " Select * from profile "
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    Profile = Conn.SelectDataset(cmdstr, "profile", SqlConn)
                    pTable = Profile.Tables("profile")
                    For Each drow1 In pTable.Rows
                    Next
                    ' reference_code is a fixed literal, so the header insert quotes it without
                    ' SqlText. It is set only inside this loop: with no hman_edi row for the
                    ' reference it stays empty, and ProcessingIndicator is inserted as an empty
                    ' string.
                    reference_code = "28"

                    ' myCallsign holds the callsign here. The header's
                    ' ProcessingIndicator comes from reference_code.
                    myCallsign = dr("callsign").ToString

                    cmdstr = " Select * from callsign where callsign = '" & SqlText(myCallsign) & "'"
                    ' The callsign lookup runs on the connection reopened above. bTable is reused
                    ' for the bill query further down, so its callsign rows are gone after that
                    ' point.
                    brokerage = Conn.SelectDataset(cmdstr, "callsign", SqlConn)
                    bTable = brokerage.Tables("callsign")
                    ' No callsign row leaves myVessel empty; several leave the last vessel.
                    For Each drow In bTable.Rows
                        myVessel = drow("vessel").ToString
                    Next

                    ' myArrivalDate keeps the text form of arrival_date. Each bill insert later
                    ' passes it through CDate, so it must parse in the current culture.
                    myVoyage = dr("voyage").ToString
                    myArrivalDate = dr("arrival_date").ToString

                    ship_taxno = dr("company_tax_no").ToString
                    ship_branch = dr("company_branch").ToString
                    If ship_branch = "" Then ship_branch = "000000"

                    ''Applicant  from ship

                    cmdstr = " Select top 1 * from hman_bl_edi Where reference_no = '" & SqlText(lsTranship.CheckedItems(0).SubItems(2).Text) & "' and cargo_movment in ('3')"
                    ' The applicant lookup is nested inside this loop. A manifest with no
                    ' cargo_movment '3' bill therefore leaves pol, port of discharge, goods
                    ' description and every applicant field empty in the header.
                    brokerage = Conn.SelectDataset(cmdstr, "detail", SqlConn)
                    ' TOP 1 without ORDER BY lets the database choose which cargo_movment '3' bill
                    ' supplies pol, port of discharge and goods description when the manifest has
                    ' several.
                    bTable = brokerage.Tables("detail")
                    For Each drow In bTable.Rows
                        Dim applicant_detail As New DataSet
                        Dim adTable As New DataTable
                        ' Of the three values read from this bill, only myGoodsDesc reaches an
                        ' insert, as the English description of goods item 1. myPol and
                        ' myPortOfDischarge are overwritten by each imported bill in the loop
                        ' below.
                        myPol = drow("pol").ToString
                        myPortOfDischarge = drow("port_of_discharge").ToString

                        myGoodsDesc = drow("goods_desc").ToString

                        cmdstr = " Select * from profile_applicant"

                        Dim applicantFlag As String = ""
                        ' profile_applicant is read without a filter, so every row takes part. The
                        ' order in which the database returns the rows decides which one is last
                        ' and therefore which applicant is used.
                        applicant_detail = Conn.SelectDataset(cmdstr, "profile_applicant", SqlConn)
                        adTable = applicant_detail.Tables("profile_applicant")

                        ' Every profile_applicant row is visited, and the last one decides the
                        ' applicant and sender_id.
                        For Each ad_row In adTable.Rows
                            ' Worked case: a first row with brokerFlag '0' fills the applicant
                            ' from its own columns. A second row with brokerFlag '1' and a
                            ' BrokerTaxno then replaces those values with the matching
                            ' tblBroker_Applicant row. The header ends up with the second row's
                            ' broker tax number, branch and sender_id.
                            applicantFlag = ad_row("brokerFlag").ToString
                            If applicantFlag = "1" Then
                                ' An empty BrokerTaxno keeps whatever broker tax number and branch
                                ' an earlier row set, and the lookup below uses those.
                                If ad_row("BrokerTaxno").ToString <> "" Then
                                    applicant_brokerTaxno = ad_row("BrokerTaxno").ToString
                                    applicant_brokerBranch = ad_row("BrokerBranch").ToString
                                End If

                                ' The broker applicant is matched on both tax number and branch,
                                ' and TOP 1 keeps at most one row. The inner loop below therefore
                                ' runs once or not at all.
                                cmdstr = " Select top 1 * from tblBroker_Applicant" & _
                                            " Where BrokerTaxno = '" & SqlText(applicant_brokerTaxno) & "'" & _
                                             " and BrokerBranch = '" & SqlText(applicant_brokerBranch) & "' "

                                ' For Each took its enumerator from the profile_applicant table
                                ' before this reassignment, so replacing adTable here does not
                                ' change the rows the outer loop walks.
                                applicant_detail = Conn.SelectDataset(cmdstr, "tblBroker_Applicant", SqlConn)
                                adTable = applicant_detail.Tables("tblBroker_Applicant")
                                ' With no matching broker applicant row, the applicant fields keep
                                ' the values they already had, empty or from an earlier row.
                                For Each tbdRow In adTable.Rows
                                    ' applicant_code is cleared here and set nowhere else in this
                                    ' handler, so ApplicantCode is always inserted as an empty
                                    ' string.
                                    applicant_code = ""
                                    applicant_taxno = tbdRow("ApplicantTaxno").ToString
                                    applicant_branch = tbdRow("ApplicantBranch").ToString
                                    applicant_name_en = tbdRow("ApplicantNameEN").ToString
                                    applicant_name_th = tbdRow("ApplicantNameTH").ToString
                                    applicant_address = tbdRow("ApplicantAddress").ToString
                                    applicant_district = tbdRow("ApplicantDistrict").ToString
                                    applicant_subprovince = tbdRow("ApplicantSubprovince").ToString
                                    applicant_province = tbdRow("ApplicantProvince").ToString
                                    applicant_postcode = tbdRow("ApplicantPostcode").ToString
                                    applicant_country = tbdRow("ApplicantCountry").ToString
                                Next
                            Else
                                ' This path clears the broker fields. A later row without
                                ' brokerFlag '1' therefore drops any broker numbers an earlier row
                                ' set, and the header's BrokerTaxno and BrokerBranch go in empty.
                                applicant_taxno = ad_row("ApplicantTaxno").ToString
                                applicant_branch = ad_row("ApplicantBranch").ToString
                                applicant_name_en = ad_row("ApplicantNameEN").ToString
                                applicant_name_th = ad_row("ApplicantNameTH").ToString
                                applicant_address = ad_row("ApplicantAddress").ToString
                                applicant_district = ad_row("ApplicantDistrict").ToString
                                applicant_subprovince = ad_row("ApplicantSubprovince").ToString
                                applicant_province = ad_row("ApplicantProvince").ToString
                                applicant_postcode = ad_row("ApplicantPostcode").ToString
                                applicant_country = ad_row("ApplicantCountry").ToString
                                applicant_brokerTaxno = ""
                                applicant_brokerBranch = ""
                            End If

                            ' sender_id is taken from every row on either path, so it comes from
                            ' the last profile_applicant row even when that row's applicant data
                            ' came from tblBroker_Applicant. It becomes the header's
                            ' SenderRegistrationID.
                            sender_id = ad_row("xml_user_id_appli").ToString


                        Next
                    Next

                    myUnitID = "1"

                Next

                ' refno now takes the new declaration number. Inside the bill loop below it is
                ' overwritten with each bill's manifest reference, so the inserts use sReferenceNo
                ' instead.
                Conn.CloseConnection(SqlConn)
                ' The number is generated only after every lookup is done and the connection is
                ' closed. UpdaterefnoApp for TSHIP runs later, and only when the header insert
                ' returns True.
                refno = gen.GenerateRefnoApp("TSHIP", "")
                'InsertRefno 
                SqlConn = Conn.OpenConnection("")
                cmdstr = ""
                ' The header gets TranshipmentType '1', active_status '1', the logged-in user, and
                ' the server clock through getdate(). Every text value except the fixed literals
                ' passes through SqlText before it is quoted.
                cmdstr = "Insert INTO tship_edi(ReferenceNo,ProcessingIndicator,TranshipmentType,ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH "
                cmdstr = cmdstr & ",ApplicantCode,ApplicantAddress,ApplicantDistrict,ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry"
                cmdstr = cmdstr & ",SenderRegistrationID,active_status,last_user,last_update,BrokerTaxno,BrokerBranch)values"
                cmdstr = cmdstr & "('" & SqlText(refno) & "','" & reference_code & "','1','" & SqlText(applicant_taxno) & "','" & SqlText(applicant_branch) & "','" & SqlText(applicant_name_en) & "','" & SqlText(applicant_name_th) & "'"
                cmdstr = cmdstr & ",'" & SqlText(applicant_code) & "','" & SqlText(applicant_address) & "','" & SqlText(applicant_district) & "','" & SqlText(applicant_subprovince) & "','" & SqlText(applicant_province) & "','" & SqlText(applicant_postcode) & "','" & SqlText(applicant_country) & "'"
                cmdstr = cmdstr & ",'" & SqlText(sender_id) & "','1','" & SqlText(sLoginUser) & "',getdate(),'" & SqlText(applicant_brokerTaxno) & "','" & SqlText(applicant_brokerBranch) & "')"
                ' Everything after this depends on the result. Only True sets sReferenceNo, and
                ' the bill loop below acts only when sReferenceNo is non-empty. A header insert
                ' that returns False therefore imports no bill, yet the form still closes.
                myCall = Conn.Update_Insert_Delete_Data(cmdstr, SqlConn)

                ' sReferenceNo and the counter update happen only when the header insert returned
                ' True.
                If myCall = True Then
                    sReferenceNo = refno
                    Conn.CloseConnection(SqlConn)
                    ' The connection is closed before UpdaterefnoApp, which takes no connection
                    ' argument, and is then reopened for the goods item insert.
                    gen.UpdaterefnoApp("TSHIP")

                    Dim cmdString As String = ""
                    SqlConn = Conn.OpenConnection("")

                    cmdString = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                    cmdString = cmdString & ",LastEntry,label_status,last_user,last_update,active_status)values"
                    ' The first goods item is always ItemNo 1 with tariff code '0', tariff
                    ' sequence '00000' and statistical code '0'. Its English description is the
                    ' goods_desc of the first cargo_movment '3' bill.
                    cmdString = cmdString & "('" & SqlText(refno) & "','1','0','00000','0','" & SqlText(myGoodsDesc) & "',''"
                    cmdString = cmdString & ",'N','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                    ' This result is stored, but the bill loop is gated only on sReferenceNo.
                    ' Bills are still inserted under item 1 when this goods item insert returns
                    ' False.
                    myCall = Conn.Update_Insert_Delete_Data(cmdString, SqlConn)
                End If
                Conn.CloseConnection(SqlConn)


                ' The loop walks every transshipment row by index and acts only on ticked ones.
                ' sReferenceNo is tested on each row, but nothing inside the loop changes it, so
                ' the test gives the same outcome for all rows.
                For ItemLine = 0 To lsTranship.Items.Count - 1
                    If Trim(sReferenceNo) <> "" AndAlso lsTranship.Items(ItemLine).Checked Then

                        Dim vtariffCode, vchgunit, ccltrate As String
                        Dim vtariffSeq As Long
                        Dim CheckError As Integer

                        Dim cmdBL, bl_no_ex, refno_ex, imp_bl_no, bkg_no As String

                        cmdstr = ""
                        cmdBL = ""
                        bl_no_ex = ""
                        refno_ex = ""
                        bl_no = ""

                        CheckError = 0

                        ' SubItems(2) is the hidden Refno column and SubItems(3) is the BL number.
                        ' The order comes from the AnyData array in SetGrid.
                        refno = lsTranship.Items(ItemLine).SubItems(2).Text
                        ' These two values together pick the bill row in hman_bl_edi. A reference
                        ' and BL number with no matching row give no import for that tick, and no
                        ' message is shown.
                        bl_no = lsTranship.Items(ItemLine).SubItems(3).Text

                        ' A connection is opened for each ticked bill, shared by its customer
                        ' lookups, and closed after its rows are inserted.
                        SqlConn = Conn.OpenConnection("")
                        loy = 0

                        Dim bl As New DataSet
                        Dim bTable As New DataTable
                        cmdBL = " Select  * from hman_bl_edi" & _
                                " Where reference_no = '" & SqlText(refno) & "'" & _
                                " and bl_no = '" & SqlText(bl_no) & "'"
                        bl = Conn.SelectDataset(cmdBL, "detail", SqlConn)
                        bTable = bl.Tables("detail")
                        ' Each hman_bl_edi row with this reference and BL number gives one
                        ' tship_imp_edi row, so duplicate rows give duplicate imports and no row
                        ' gives none.
                        For Each Brow In bTable.Rows
                            Dim _bl As New DataSet
                            Dim bt As New DataTable
                            Dim tshpBl_no, consignee_code, shipping_code, consignee_tax_no, consignee_branch As String
                            Dim consignee_name, consignee_addr1, consignee_addr2 As String
                            Dim district, subprovince, province, postcode, country As String

                            Dim snd_tax_no, snd_branch, snd_name, snd_addr1, snd_addr2 As String
                            Dim snd_district, snd_subprovince, snd_province, snd_postcode, snd_country, netwt As String

                            tshpBl_no = ""
                            consignee_code = ""
                            shipping_code = ""
                            consignee_tax_no = ""
                            consignee_branch = ""
                            consignee_name = ""
                            consignee_addr1 = ""
                            consignee_addr2 = ""
                            district = ""
                            subprovince = ""
                            province = ""
                            postcode = ""
                            country = ""

                            snd_tax_no = ""
                            snd_branch = ""
                            snd_name = ""
                            snd_addr1 = ""
                            snd_addr2 = ""
                            snd_district = ""
                            snd_subprovince = ""
                            snd_province = ""
                            snd_postcode = ""
                            snd_country = ""
                            netwt = ""

                            Dim shedno, mark_no As String
                            Dim no_of_pkg, pkg_unit, gwt, wt_unit As String

                            shedno = ""
                            mark_no = ""

                            no_of_pkg = ""
                            pkg_unit = ""
                            gwt = ""
                            wt_unit = ""

                            ' The POL and port of discharge now come from this bill, replacing the
                            ' values the header lookup took from the first cargo_movment '3' bill.
                            myPol = Brow("pol").ToString
                            myPortOfDischarge = Brow("port_of_discharge").ToString

                            no_of_pkg = Brow("no_of_pkg").ToString
                            pkg_unit = Brow("pkg_unit").ToString
                            gwt = Brow("gwt").ToString
                            wt_unit = Brow("wt_unit").ToString
                            shedno = Brow("shed_no").ToString
                            mark_no = Brow("marks_no").ToString

                            ' consignee_code is reset above and only taken from the customer
                            ' table, so a code missing from customer is stored as empty. With
                            ' several matches the last one wins. The shipper lookup below works
                            ' the same way.
                            cmdstr = " Select * from customer where cust_code = '" & SqlText(Brow("consignee_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow2 In bt.Rows
                                consignee_code = Brow2("cust_code").ToString
                                consignee_tax_no = Brow2("company_tax_no").ToString
                                consignee_branch = Brow2("company_branch").ToString
                                consignee_name = Brow2("cust_name").ToString
                                consignee_addr1 = ""
                                consignee_addr2 = Brow2("cust_address").ToString
                                district = Brow2("district").ToString
                                subprovince = Brow2("sub_province").ToString
                                province = Brow2("province").ToString
                                postcode = Brow2("post_code").ToString
                                country = Brow2("cust_country").ToString
                            Next

                            ' The shipper is looked up in the same customer table by
                            ' shipping_code. A code that is not found leaves ShipperCode and every
                            ' shipper field empty in the insert.
                            cmdstr = " Select * from customer where cust_code = '" & SqlText(Brow("shipping_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow3 In bt.Rows
                                shipping_code = Brow3("cust_code").ToString
                                snd_tax_no = Brow3("company_tax_no").ToString
                                snd_branch = Brow3("company_branch").ToString
                                snd_name = Brow3("cust_name").ToString
                                snd_addr1 = ""
                                snd_addr2 = Brow3("cust_address").ToString
                                snd_district = Brow3("district").ToString
                                snd_subprovince = Brow3("sub_province").ToString
                                snd_province = Brow3("province").ToString
                                snd_postcode = Brow3("post_code").ToString
                                snd_country = Brow3("cust_country").ToString
                            Next

                            ' The connection is recycled before getSeqNoApp, which receives only
                            ' the query and a table name, not SqlConn.
                            Conn.CloseConnection(SqlConn)
                            SqlConn = Conn.OpenConnection("")
                            Dim mseq As String = ""

                            cmdstr = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '1' "
                            ' Seq is counted within item 1 of this declaration. getSeqNoApp's
                            ' result is placed unquoted, so it must be numeric text.
                            mseq = gen.getSeqNoApp(cmdstr, "tship_imp_edi")

                            ' Fixed values in this insert are ModeofTransport '1', empty
                            ' ConsineeTel and ShipperTel, LastEntry 'N' and bl_no_ex 'dummy'.
                            ' ItemNo is always '1' in this branch, which matches the item used by
                            ' the Seq query above.
                            cmdBL = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                            cmdBL = cmdBL & ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                            cmdBL = cmdBL & ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                            cmdBL = cmdBL & ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, OriginCountry, ConsigmentCountry, LastEntry,bl_no_ex,Seq)values"
                            ' CDate parses the stored arrival date text with the current culture
                            ' and throws on an empty string, which is what is left when no
                            ' hman_edi row was found.
                            cmdBL = cmdBL & "('" & SqlText(sReferenceNo) & "','1','" & SqlText(bl_no) & "','1','" & SqlText(myVessel) & "','" & SqlText(myPortOfDischarge) & "','" & CDate(myArrivalDate).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                            ' ConsineeAddress takes cust_address. The consignee tax number and
                            ' branch read above do not appear among this insert's columns.
                            cmdBL = cmdBL & ",'" & SqlText(consignee_code) & "','" & SqlText(consignee_name) & "','" & SqlText(consignee_addr2) & "','" & SqlText(district) & "','" & SqlText(subprovince) & "','" & SqlText(province) & "','" & SqlText(postcode) & "','','" & SqlText(country) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(shipping_code) & "','" & SqlText(snd_name) & "','" & SqlText(snd_addr2) & "','" & SqlText(snd_district) & "','" & SqlText(snd_subprovince) & "','" & SqlText(snd_province) & "','" & SqlText(snd_postcode) & "','','" & SqlText(snd_country) & "'"
                            ' no_of_pkg, gwt and mseq go in without quotes, so they must be
                            ' numeric text with a point as decimal separator; an empty no_of_pkg
                            ' or gwt goes in as NULL. OriginCountry and ConsigmentCountry
                            ' both take the first two characters of the POL, for example SGSIN
                            ' gives SG.
                            cmdBL = cmdBL & ",'" & SqlText(mark_no) & "'," & IIf(no_of_pkg = "", "NULL", no_of_pkg) & ",'" & SqlText(pkg_unit) & "'," & IIf(gwt = "", "NULL", gwt) & ",'" & SqlText(wt_unit) & "','" & SqlText(myPol) & "','" & SqlText(shedno) & "','" & SqlText(Mid(myPol, 1, 2)) & "','" & SqlText(Mid(myPol, 1, 2)) & "','N','dummy'," & mseq & ")"

                            ' A False result for one bill does not stop the loop. Later rows of
                            ' the same bill and later ticked bills are still tried, and nothing
                            ' reports the failure.
                            myCall = Conn.Update_Insert_Delete_Data(cmdBL, SqlConn)

                        Next
                        ' The connection is closed once per ticked bill. The CloseConnection after
                        ' the loop then runs again on whichever connection SqlConn last held.
                        Conn.CloseConnection(SqlConn)
                    End If
                Next
                Conn.CloseConnection(SqlConn)

            Else
                ' Adds one goods item to the existing declaration sReferenceNo; the header is not
                ' touched.
                Dim reference_code, myCallsign, unit_code, manifest_no, myVoyage As String

                ' This branch reads the manifest only for vessel and arrival date. The declaration
                ' header, with its applicant and broker values, is left exactly as it is.
                myCallsign = ""
                reference_code = ""
                unit_code = ""
                Dim myDate As String = ""
                manifest_no = ""
                myVoyage = ""

                Dim Cusrep As String
                Dim Cus_Code, myVessel, cmdstr, refno As String
                Dim loy As Integer
                Cus_Code = ""
                myVessel = ""
                cmdstr = ""
                ' As in the new-declaration branch, the hidden Refno of the first ticked row
                ' selects the hman_edi row.
                Cusrep = "Select * from hman_edi Where reference_no = '" & SqlText(lsTranship.CheckedItems(0).SubItems(2).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Cusrep, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                Dim callsig As New DataSet
                Dim cTable As New DataTable

                ' With several hman_edi rows, the last one sets myVessel and myDate. With none,
                ' both stay empty, and the CDate in the bill inserts then throws as soon as a bill
                ' is inserted.
                For Each dr In dt.Rows
                    manifest_no = dr("reference_no").ToString

                    reference_code = "28"

                    myCallsign = dr("callsign").ToString
                    Dim rs2 As String = " Select * from callsign where callsign = '" & SqlText(myCallsign) & "'"

                    ' The callsign query runs on the connection opened above. That connection
                    ' stays open through the goods description query, the item number query and
                    ' the item insert.
                    callsig = Conn.SelectDataset(rs2, "callsign", SqlConn)
                    cTable = callsig.Tables("callsign")
                    For Each dcs In cTable.Rows


                        ' myVessel holds the vessel name and is written to VesselName below.
                        myVessel = dcs("vessel").ToString
                    Next

                    myVoyage = dr("voyage").ToString
                    myDate = dr("arrival_date").ToString


                    unit_code = "1"

                Next

                Dim bl_no As String = ""

                ' bl_no first carries the goods description of the first cargo_movment '3' bill
                ' for the new item. The bill loop below reuses it for BL numbers.
                Dim rs As String = " Select top 1 * from hman_bl_edi Where reference_no = '" & SqlText(lsTranship.CheckedItems(0).SubItems(2).Text) & "' and cargo_movment in ('3')"
                callsig = Conn.SelectDataset(rs, "detail1", SqlConn)
                cTable = callsig.Tables("detail1")
                ' A manifest with no cargo_movment '3' bill leaves bl_no empty, so the new item's
                ' GoodsDescEN is inserted empty.
                For Each drow In cTable.Rows
                    Dim goods_desc As New DataSet
                    Dim Gdtable As New DataTable
                    bl_no = drow("goods_desc").ToString
                Next

                Dim cmdItem, NewItem As String
                NewItem = ""
                ' An aggregate without GROUP BY returns one row even for a declaration with no
                ' items, with maxs null. ToString then gives "" and CInt throws, so the Catch
                ' yields 1. With items 1 and 2 the new item is 3.
                cmdItem = "Select max(CAST(ItemNo as int)) as maxs From tship_bl_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' "
                Dim _dCheck As New DataSet
                Dim dTable As New DataTable
                Dim ikNo As Integer = 0
                ' The maximum covers every goods item of sReferenceNo, whichever import added it,
                ' because tship_bl_edi is filtered only by ReferenceNo.
                _dCheck = Conn.SelectDataset(cmdItem, "max", SqlConn)
                dTable = _dCheck.Tables("max")

                If dTable.Rows.Count > 0 Then

                    For Each mrow In dTable.Rows
                        Try

                            ikNo = CInt(mrow("maxs").ToString) + 1
                        Catch ex As Exception
                            ikNo = 1
                        End Try
                    Next
                Else
                    ikNo = 1
                End If
                NewItem = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                NewItem = NewItem & ",LastEntry,label_status,last_user,last_update,active_status)values"
                ' Uses the same tariff defaults as item 1 of a new declaration: '0', '00000', '0'.
                NewItem = NewItem & "('" & SqlText(sReferenceNo) & "','" & ikNo.ToString & "','0','00000','0','" & SqlText(bl_no) & "',''"
                NewItem = NewItem & ",'N','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                myCall = Conn.Update_Insert_Delete_Data(NewItem, SqlConn)
                ' itemAdded gates the bill loop below. When the item insert returns False, no bill
                ' is imported, but the form still closes.
                Dim itemAdded As Boolean = myCall
                Conn.CloseConnection(SqlConn)

                For ItemLine = 0 To lsTranship.Items.Count - 1

                    If itemAdded AndAlso lsTranship.Items(ItemLine).Checked Then

                        Dim vtariffCode, vchgunit, ccltrate As String
                        Dim vtariffSeq As Long

                        Dim cmdBL, bl_No_ex, refno_ex, imp_bl_no, _bkg_no As String

                        cmdstr = ""
                        cmdBL = ""
                        bl_No_ex = ""
                        refno_ex = ""
                        bl_no = ""


                        ' refno is reassigned to each bill's manifest reference and is used only
                        ' in the bill query. The insert is keyed on sReferenceNo and ikNo.
                        refno = lsTranship.Items(ItemLine).SubItems(2).Text
                        bl_no = lsTranship.Items(ItemLine).SubItems(3).Text

                        SqlConn = Conn.OpenConnection("")
                        loy = 0

                        '---- Get B/L Detail --------

                        cmdBL = " Select  * from hman_bl_edi" & _
                                    " Where reference_no = '" & SqlText(refno) & "'" & _
                                    " and bl_no = '" & SqlText(bl_no) & "'"

                        ' callsig and cTable are reused here for the bill rows. The goods
                        ' description and the item number they held earlier have already been
                        ' used.
                        callsig = Conn.SelectDataset(cmdBL, "detail", SqlConn)
                        cTable = callsig.Tables("detail")
                        For Each bBrow In cTable.Rows
                            Dim _bl As New DataSet
                            Dim bt As New DataTable

                            Dim tshpBl_no, bkg_no, consignee_code, shipping_code, consignee_tax_no, consignee_branch As String
                            Dim consignee_name, consignee_addr1, consignee_addr2 As String
                            Dim district, subprovince, province, postcode, country As String

                            Dim snd_tax_no, snd_branch, snd_name, snd_addr1, snd_addr2 As String
                            Dim snd_district, snd_subprovince, snd_province, snd_postcode, snd_country, netwt As String

                            tshpBl_no = ""

                            consignee_code = ""
                            shipping_code = ""
                            consignee_tax_no = ""
                            consignee_branch = ""
                            consignee_name = ""
                            consignee_addr1 = ""
                            consignee_addr2 = ""
                            district = ""
                            subprovince = ""
                            province = ""
                            postcode = ""
                            country = ""

                            snd_tax_no = ""
                            snd_branch = ""
                            snd_name = ""
                            snd_addr1 = ""
                            snd_addr2 = ""
                            snd_district = ""
                            snd_subprovince = ""
                            snd_province = ""
                            snd_postcode = ""
                            snd_country = ""
                            netwt = ""
                            Dim pol, pod, shedno, mark_no As String
                            Dim no_of_pkg, pkg_unit, gwt, wt_unit As String
                            pol = ""
                            pod = ""
                            shedno = ""
                            mark_no = ""
                            no_of_pkg = ""
                            pkg_unit = ""
                            gwt = ""
                            wt_unit = ""

                            ' pol and pod are locals in this branch, read fresh from each bill
                            ' row. They feed POL and POD directly.
                            pol = bBrow("pol").ToString
                            pod = bBrow("port_of_discharge").ToString

                            no_of_pkg = bBrow("no_of_pkg").ToString
                            pkg_unit = bBrow("pkg_unit").ToString
                            gwt = bBrow("gwt").ToString
                            wt_unit = bBrow("wt_unit").ToString
                            shedno = bBrow("shed_no").ToString
                            mark_no = bBrow("marks_no").ToString

                            cmdstr = " Select * from customer where cust_code = '" & SqlText(bBrow("consignee_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow2 In bt.Rows
                                consignee_code = Brow2("cust_code").ToString
                                consignee_tax_no = Brow2("company_tax_no").ToString
                                consignee_branch = Brow2("company_branch").ToString
                                consignee_name = Brow2("cust_name").ToString
                                consignee_addr1 = ""
                                consignee_addr2 = Brow2("cust_address").ToString
                                district = Brow2("district").ToString
                                subprovince = Brow2("sub_province").ToString
                                province = Brow2("province").ToString
                                postcode = Brow2("post_code").ToString
                                country = Brow2("cust_country").ToString
                            Next

                            cmdstr = " Select * from customer where cust_code = '" & SqlText(bBrow("shipping_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow3 In bt.Rows
                                shipping_code = Brow3("cust_code").ToString
                                snd_tax_no = Brow3("company_tax_no").ToString
                                snd_branch = Brow3("company_branch").ToString
                                snd_name = Brow3("cust_name").ToString
                                snd_addr1 = ""
                                snd_addr2 = Brow3("cust_address").ToString
                                snd_district = Brow3("district").ToString
                                snd_subprovince = Brow3("sub_province").ToString
                                snd_province = Brow3("province").ToString
                                snd_postcode = Brow3("post_code").ToString
                                snd_country = Brow3("cust_country").ToString
                            Next

                            ' The connection is recycled before getSeqNoApp, as in the
                            ' new-declaration branch.
                            Conn.CloseConnection(SqlConn)
                            SqlConn = Conn.OpenConnection("")
                            Dim mseq As String = ""

                            ' Seq is counted within the new item ikNo.
                            cmdstr = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & ikNo.ToString & "' "
                            mseq = gen.getSeqNoApp(cmdstr, "tship_imp_edi")

                            cmdBL = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                            cmdBL = cmdBL & ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                            cmdBL = cmdBL & ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                            ' This branch leaves OriginCountry and ConsigmentCountry out of the
                            ' insert.
                            cmdBL = cmdBL & ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, LastEntry,bl_no_ex,Seq)values"
                            ' POD comes from this bill and VesselName from the last callsign
                            ' match. The arrival date text goes through CDate, so an empty myDate
                            ' throws here.
                            cmdBL = cmdBL & "('" & SqlText(sReferenceNo) & "','" & ikNo.ToString & "','" & SqlText(bl_no) & "','1','" & SqlText(myVessel) & "','" & SqlText(pod) & "','" & CDate(myDate).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(consignee_code) & "','" & SqlText(consignee_name) & "','" & SqlText(consignee_addr2) & "','" & SqlText(district) & "','" & SqlText(subprovince) & "','" & SqlText(province) & "','" & SqlText(postcode) & "','','" & SqlText(country) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(shipping_code) & "','" & SqlText(snd_name) & "','" & SqlText(snd_addr2) & "','" & SqlText(snd_district) & "','" & SqlText(snd_subprovince) & "','" & SqlText(snd_province) & "','" & SqlText(snd_postcode) & "','','" & SqlText(snd_country) & "'"
                            ' Package and GrossWeight follow the same rule as in item 1: they are
                            ' unquoted when present and NULL when empty. POL here is the bill's
                            ' own pol.
                            cmdBL = cmdBL & ",'" & SqlText(mark_no) & "'," & IIf(no_of_pkg = "", "NULL", no_of_pkg) & ",'" & SqlText(pkg_unit) & "'," & IIf(gwt = "", "NULL", gwt) & ",'" & SqlText(wt_unit) & "','" & SqlText(pol) & "','" & SqlText(shedno) & "','N','dummy'," & mseq & ")"

                            ' As in the first branch, each bill's result is stored but does not
                            ' stop the loop.
                            myCall = Conn.Update_Insert_Delete_Data(cmdBL, SqlConn)
                        Next
                        Conn.CloseConnection(SqlConn)
                    End If
                Next

                Conn.CloseConnection(SqlConn)
            End If

            ' The form closes after any import, whatever the insert results were. The declaration
            ' number stays in sReferenceNo.
            sCaseSelect = ""
            ' The close runs after either branch. An exception thrown earlier, for example by
            ' CDate, skips both the reset of sCaseSelect and this close, so the form stays open
            ' with whatever rows were already inserted.
            Me.Close()

        End If
    End Sub


    ''' <summary>
    ''' Closes the form without changing sReferenceNo or sCaseSelect.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim CmdStr, CmdString As String
        CmdStr = ""
        CmdString = ""
        ' A reference number overrides every other criterion.
        If cbRefno.Text <> "" Then
            ' cbRefno.Text is used as typed or picked. It must name a manifest that also has a
            ' '3', '7' or 'L' bill, or the join in sStr returns nothing.
            CmdStr = CmdStr & " and h.reference_no = '" & SqlText(cbRefno.Text) & "'"
        Else
            If cbCallsign.Text <> "" Then
                ' SelectedValue is the bare callsign, while Text may hold "callsign | vessel".
                CmdStr = CmdStr & " and h.Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
            End If

            ' Voyage is compared for exact equality and is combined with the callsign when both
            ' are given.
            If txVoy.Text <> "" Then
                CmdStr = CmdStr & " and h.voyage = '" & SqlText(txVoy.Text) & "'"
            End If


            ' The arrival date range applies only when neither callsign nor voyage is given. It
            ' covers from midnight of the first date to 23:59:59 of the second.
            If CmdStr = "" Then
                CmdStr = CmdStr & " and (h.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and h.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
            End If
        End If

        ' sStr ends with the cargo_movment filter, so every criterion is appended as an extra '
        ' and' condition. With no reference, callsign or voyage the date range is added, so CmdStr
        ' is never empty and the query is always filtered.
        CmdString = sStr & CmdStr
        SqlConn = Conn.OpenConnection("")

        ' The dataset table is named after sCaseSelect, which Load set to MMAN, and is read back
        ' under the same name.
        sSQLrec = Conn.SelectDataset(CmdString, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)
        Dim seq_no, reference_no, voyage, vessel_name, processing_indicator As String
        Dim arrival_date, port_of_discharge, ship_agent_name As String

        seq_no = ""
        reference_no = ""
        voyage = ""
        vessel_name = ""
        processing_indicator = ""
        arrival_date = ""
        port_of_discharge = ""
        ship_agent_name = ""


        ''Query Criteria''
        lsSelect.Items.Clear()

        ' lsSelect was cleared just before this loop, but the two bill lists were not. Bills from
        ' a manifest clicked earlier therefore stay listed and tickable until another manifest row
        ' is clicked.
        For Each dr In dt.Rows

            seq_no = dr("seq_no").ToString
            reference_no = dr("reference_no").ToString
            voyage = dr("voyage").ToString

            Dim dsSql As New DataSet
            Dim dSql As New DataTable

            ' vessel_name is reset before the callsign loop. A manifest whose callsign has no
            ' callsign row shows an empty vessel rather than the previous manifest's vessel.
            Dim sqlStr As String = " Select * from callsign where callsign = '" & SqlText(dr("callsign").ToString) & "'"
            dsSql = Conn.SelectDataset(sqlStr, "Callsign", SqlConn)
            dSql = dsSql.Tables("Callsign")

            vessel_name = ""
            For Each dp In dSql.Rows
                vessel_name = dp("vessel").ToString
            Next

            ' CDate parses the stored text with the current culture, so an empty or null
            ' arrival_date throws.
            arrival_date = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")


            processing_indicator = dr("processing_indicator").ToString
            port_of_discharge = dr("port_of_discharge").ToString

            ' Shows the tax number first. A shipagent row with that tax_id replaces it with the
            ' agent's name.
            If sCaseSelect = "MMAN" Then
                ship_agent_name = dr("company_tax_no").ToString
            Else
                ship_agent_name = dr("shipagent_tax_id").ToString
            End If

            ' The shipagent lookup always uses company_tax_no, whichever column filled
            ' ship_agent_name. When several rows match, the last one names the agent.
            sqlStr = " Select * from shipagent where tax_id = '" & SqlText(dr("company_tax_no").ToString) & "'"

            dsSql = Conn.SelectDataset(sqlStr, "shipagent", SqlConn)
            dSql = dsSql.Tables("shipagent")

            For Each dq In dSql.Rows
                ship_agent_name = dq("shipagent_name").ToString
            Next
            ' The order must match lsSelect's columns: hidden seq_no, reference number, voyage,
            ' vessel, hidden processing indicator, arrival date, hidden POD, ship agent. The
            ' click on a row reads the reference number from SubItems(1).
            AnyData = New String() {seq_no, reference_no, voyage, vessel_name, processing_indicator, arrival_date, port_of_discharge, ship_agent_name}
            wItem = New ListViewItem(AnyData)

            lsSelect.Items.Add(wItem)

        Next
        ' One connection serves the list query and every callsign and shipagent lookup, and it is
        ' closed once after the loop.
        Conn.CloseConnection(SqlConn)

    End Sub


    Private Sub frmChg1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        ' All three lists start empty on each load, so the form opens with no rows unless
        ' sDocReferenceNo triggers a search.
        lsSelect.Items.Clear()
        lsTranship.Items.Clear()
        lsTransit.Items.Clear()

        cbRefno.SelectedValue = ""

        ' This is set before any drop-down or search can run, because cbRefno_DropDown builds its
        ' query only for MMAN and btList uses this value as its table name.
        sCaseSelect = "MMAN"

        ' sCaseSelect was just set, so this always holds on load. The join returns one row per
        ' bill, and distinct collapses them to one per manifest.
        If sCaseSelect = "MMAN" Then
            sStr = "Select distinct h.seq_no,h.reference_no,h.voyage, h.callsign, h.arrival_date, h.processing_indicator, h.port_of_discharge, h.company_tax_no " & _
                        "From hman_edi h,hman_bl_edi d where h.reference_no = d.reference_no and d.cargo_movment in ('3','7','L') "
        End If

        '' Direct Form
        If Trim(sDocReferenceNo) <> "" Then
            ' When sDocReferenceNo is set, the form lists that manifest straight away.
            cbRefno.Text = sDocReferenceNo
            ' btList ignores its sender and event arguments, so passing Load's own changes
            ' nothing. Only the manifest list is filled here; the bill lists stay empty until a
            ' row is clicked.
            btList_Click(sender, e)
        End If

    End Sub

    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        ' This local sStr hides the form field, so opening the drop-down leaves the list query
        ' untouched.
        Dim sStr As String = ""

        If sCaseSelect = "MMAN" Then
            ' The query uses the same join and cargo_movment filter as the list query, so every
            ' reference offered here can be found by btList.
            sStr = "Select distinct h.reference_no From hman_edi h,hman_bl_edi d where h.reference_no = d.reference_no and d.cargo_movment in ('3','7','L') order by h.reference_no"
        End If
        ' Reference numbers are both shown and returned, so Text and SelectedValue agree.
        Set_Dropdown(sStr, "reference_no", cbRefno, "reference_no", "reference_no")
    End Sub

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim str As String = ""
        ' The display text is "callsign | vessel" and the value is the bare callsign; the Leave
        ' handlers split on the bar.
        str = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        ' 'tblPort' is only the name given to the DataTable; the rows come from callsign.
        Set_Dropdown(str, "tblPort", cbCallsign, "Show", "callsign")
    End Sub

    ''' <summary>
    ''' Rebinds the combo box to only the callsign typed or picked, so SelectedValue holds it for
    ''' btList. The text before the bar keeps a trailing space, for example "ABC1 | X" gives "ABC1
    ''' "; SQL Server ignores trailing spaces in = comparisons, so it still matches.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim st As String = ""
        Dim _Split() As String

        ' A text without a bar, such as a bare callsign typed in, splits into one element, so the
        ' whole text is looked up.
        _Split = Split(cbCallsign.Text, "|")
        st = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(_Split(0)) & "'"
        ' After this, the combo box lists only the matching callsign and shows it bare rather than
        ' as 'callsign | vessel'. Opening the drop-down again rebinds it to all callsigns.
        Set_Dropdown(st, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Leave and LostFocus both fire when focus moves away, so the rebinding runs twice. Keep the
    ''' two handlers the same.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim st As String = ""
        Dim _Split() As String

        _Split = Split(cbCallsign.Text, "|")
        st = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(_Split(0)) & "'"
        ' When this runs after Leave, the text already holds the bare callsign. It splits into one
        ' element and binds the same single row again.
        Set_Dropdown(st, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    Private Sub lsSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        ' Nothing happens when the click leaves no row selected, so the bill lists keep their
        ' contents.
        If Me.lsSelect.SelectedItems.Count > 0 Then
            Dim ReferenceNo As String = ""

            ' SubItems(1) is the reference number.
            ReferenceNo = lsSelect.SelectedItems(0).SubItems(1).Text

            ' SetGrid clears and refills both bill lists, which drops any ticks made for the
            ' previous manifest.
            SetGrid(ReferenceNo)

        End If
    End Sub

    ''' <summary>
    ''' Fills the two bill lists from every hman_bl_edi row of the manifest. cargo_movment '3' goes
    ''' to transshipment and '7' or 'L' to transit; other codes are not shown.
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)
        Dim sSql As String
        Dim sItemNo, sBlNo, sPOD, sPOL, sApplicantDetail, sConsigneeDetail, sConsigneeCountry, sCargoMovment As String

        sSql = ""

        ' All bills of the manifest are read; the split by cargo_movment happens in the loop below
        ' rather than in SQL.
        sSql = "Select * from hman_bl_edi where reference_no = '" & SqlText(ReferenceNo) & "' "

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSql, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        ' The connection is closed before the lists are filled, since the rows are already held in
        ' the DataTable.
        Conn.CloseConnection(SqlConn)

        lsTranship.Items.Clear()
        lsTransit.Items.Clear()

        For Each dr In dt.Rows

            sItemNo = ""
            sBlNo = ""
            sPOL = ""
            sPOD = ""
            sApplicantDetail = ""
            sConsigneeDetail = ""
            sConsigneeCountry = ""
            sCargoMovment = ""

            ' The imports take only the reference and BL number from a row; this seq_no is shown
            ' in the Seq No. column.
            sItemNo = dr("seq_no").ToString
            sBlNo = dr("bl_no").ToString
            sPOL = dr("pol").ToString
            sPOD = dr("port_of_discharge").ToString
            sApplicantDetail = dr("applicant_detail").ToString
            sConsigneeDetail = dr("cnee_detail").ToString
            sConsigneeCountry = dr("cnee_country").ToString
            sCargoMovment = dr("cargo_movment").ToString

            ' The order must match the list columns: blank under the checkbox, Seq No., hidden
            ' Refno, BL No., POD, POL, consignee, consignee country. The imports read SubItems(2)
            ' and SubItems(3).
            AnyData = New String() {"", sItemNo, ReferenceNo, sBlNo, sPOD, sPOL, sConsigneeDetail, sConsigneeCountry}

            wItem = New ListViewItem(AnyData)
            ' A bill with any other cargo_movment, including an empty one, is built but added to
            ' neither list.
            If sCargoMovment = "3" Then
                lsTranship.Items.Add(wItem)
            ElseIf sCargoMovment = "7" Or sCargoMovment = "L" Then
                lsTransit.Items.Add(wItem)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Affects only the transshipment list.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSelect.Click
        ' Ticks every transshipment row, including rows scrolled out of view, so the next
        ' transshipment import takes them all.
        For ItemLine = 0 To lsTranship.Items.Count - 1
            lsTranship.Items(ItemLine).Checked = True
        Next
    End Sub

    Private Sub btDesel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDesel.Click
        ' With every tick cleared, the transshipment import button does nothing until a row is
        ' ticked again.
        For ItemLine = 0 To lsTranship.Items.Count - 1
            lsTranship.Items(ItemLine).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' The same select-all and clear-all for the transit list.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        For ItemLine = 0 To lsTransit.Items.Count - 1
            lsTransit.Items(ItemLine).Checked = True
        Next
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' With every transit tick cleared, the transit import button does nothing until a row is
        ' ticked again.
        For ItemLine = 0 To lsTransit.Items.Count - 1
            lsTransit.Items(ItemLine).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Clears the lists and the chosen reference, as frmChg1's Clear does.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        ' Only the lists and the reference text are cleared. The callsign, voyage, dates and
        ' sReferenceNo keep their values.
        lsSelect.Items.Clear()
        lsTranship.Items.Clear()
        lsTransit.Items.Clear()
        cbRefno.Text = ""
    End Sub

    ''' <summary>
    ''' Follows the same flow as the transshipment import, but for the transit list. It uses
    ''' reference code "24" and TranshipmentType '2', and creates the goods item with empty tariff
    ''' code, tariff sequence and statistical code.
    ''' </summary>
    Private Sub btImTransit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImTransit.Click

        Dim myDocType As String
        Dim myUpdate, myCall As Boolean

        ' The transit import runs only when transit rows are ticked; ticks in the transshipment
        ' list play no part here.
        If lsTransit.CheckedItems.Count > 0 Then
            myDocType = "MMAN"
            Dim InsertRefno As String = ""
            myUpdate = False

            ' The same sReferenceNo test as in the transshipment import applies: empty or only
            ' spaces creates a new declaration, and anything else adds an item to that
            ' declaration.
            If Trim(sReferenceNo) = "" Then

                Dim myCallsign, reference_code, applicant_taxno, applicant_branch As String
                Dim applicant_code, applicant_address, applicant_district, applicant_subprovince As String
                Dim applicant_province, applicant_postcode, applicant_country As String
                Dim applicant_name_en, applicant_name_th, applicant_brokerTaxno, applicant_brokerBranch As String
                Dim sender_id, brokerTaxno, brokerBranch, ship_taxno, ship_branch As String
                Dim myUnitID, myGoodsDesc, myPol As String

                reference_code = ""
                myCallsign = ""
                applicant_branch = ""
                applicant_address = ""
                applicant_code = ""
                applicant_taxno = ""
                applicant_district = ""
                applicant_postcode = ""
                applicant_name_en = ""
                applicant_name_th = ""
                applicant_province = ""
                applicant_subprovince = ""
                applicant_country = ""
                applicant_brokerTaxno = ""
                applicant_brokerBranch = ""
                brokerTaxno = ""
                brokerBranch = ""
                ship_taxno = ""
                ship_branch = ""
                myUnitID = ""
                myGoodsDesc = ""
                myPol = ""

                sender_id = ""
                Dim myVoyage As String = ""
                Dim myVessel As String = ""
                Dim myArrivalDate As String = ""
                Dim myPortOfDischarge As String = ""

                Dim cmdstr As String = ""
                Dim refno As String = ""
                Dim t_mani_no As String = ""
                Dim bl_no As String
                Dim loy As Integer

                Dim tSeqNo As String = ""

                ' The manifest is chosen from the hidden Refno column of the first ticked transit
                ' row.
                cmdstr = "Select * from hman_edi Where reference_no = '" & SqlText(lsTransit.CheckedItems(0).SubItems(2).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(cmdstr, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                For Each dr In dt.Rows
                    tSeqNo = dr("received_ctrn_no").ToString
                    refno = dr("reference_no").ToString

                    Dim Profile As New DataSet
                    Dim pTable As New DataTable
                    Dim brokerage As New DataSet
                    Dim bTable As New DataTable
                    cmdstr = " Select * from profile "
                    ' The connection is recycled for each hman_edi row, as in the transshipment
                    ' import.
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    Profile = Conn.SelectDataset(cmdstr, "profile", SqlConn)
                    pTable = Profile.Tables("profile")
                    For Each drow1 In pTable.Rows
                    Next
                    ' This is the transit ProcessingIndicator. Like '28', it is a literal quoted
                    ' without SqlText, and it stays empty when no hman_edi row exists.
                    reference_code = "24"

                    myCallsign = dr("callsign").ToString

                    cmdstr = " Select * from callsign where callsign = '" & SqlText(myCallsign) & "'"
                    brokerage = Conn.SelectDataset(cmdstr, "callsign", SqlConn)
                    bTable = brokerage.Tables("callsign")
                    For Each drow In bTable.Rows
                        myVessel = drow("vessel").ToString
                    Next

                    myVoyage = dr("voyage").ToString
                    ' As in the other import, this text is parsed by CDate for each bill insert.
                    myArrivalDate = dr("arrival_date").ToString

                    ship_taxno = dr("company_tax_no").ToString
                    ship_branch = dr("company_branch").ToString
                    If ship_branch = "" Then ship_branch = "000000"

                    ''Applicant  from ship

                    cmdstr = " Select top 1 * from hman_bl_edi Where reference_no = '" & SqlText(lsTransit.CheckedItems(0).SubItems(2).Text) & "' and cargo_movment in ('7','L')"
                    ' This reads the first cargo_movment '7' or 'L' bill.
                    ' A manifest with no transit bill therefore leaves pol, goods description
                    ' and all applicant fields empty.
                    brokerage = Conn.SelectDataset(cmdstr, "detail", SqlConn)
                    bTable = brokerage.Tables("detail")
                    ' Only this one transit bill supplies the header goods description; pol and
                    ' port of discharge are replaced for each bill below.
                    For Each drow In bTable.Rows
                        Dim applicant_detail As New DataSet
                        Dim adTable As New DataTable
                        myPol = drow("pol").ToString
                        myPortOfDischarge = drow("port_of_discharge").ToString

                        myGoodsDesc = drow("goods_desc").ToString

                        cmdstr = " Select * from profile_applicant"

                        Dim applicantFlag As String = ""
                        ' The applicant rules match the transshipment import: every
                        ' profile_applicant row is visited, and the last one decides the
                        ' applicant, the broker numbers and sender_id.
                        applicant_detail = Conn.SelectDataset(cmdstr, "profile_applicant", SqlConn)
                        adTable = applicant_detail.Tables("profile_applicant")

                        For Each ad_row In adTable.Rows
                            applicantFlag = ad_row("brokerFlag").ToString
                            If applicantFlag = "1" Then
                                If ad_row("BrokerTaxno").ToString <> "" Then
                                    applicant_brokerTaxno = ad_row("BrokerTaxno").ToString
                                    applicant_brokerBranch = ad_row("BrokerBranch").ToString
                                End If

                                cmdstr = " Select top 1 * from tblBroker_Applicant" & _
                                            " Where BrokerTaxno = '" & SqlText(applicant_brokerTaxno) & "'" & _
                                             " and BrokerBranch = '" & SqlText(applicant_brokerBranch) & "' "

                                ' Reassigning adTable does not change the rows the outer For Each
                                ' walks.
                                applicant_detail = Conn.SelectDataset(cmdstr, "tblBroker_Applicant", SqlConn)
                                adTable = applicant_detail.Tables("tblBroker_Applicant")
                                For Each tbdRow In adTable.Rows
                                    ' Here too applicant_code is only ever set to empty, so
                                    ' ApplicantCode goes in empty.
                                    applicant_code = ""
                                    applicant_taxno = tbdRow("ApplicantTaxno").ToString
                                    applicant_branch = tbdRow("ApplicantBranch").ToString
                                    applicant_name_en = tbdRow("ApplicantNameEN").ToString
                                    applicant_name_th = tbdRow("ApplicantNameTH").ToString
                                    applicant_address = tbdRow("ApplicantAddress").ToString
                                    applicant_district = tbdRow("ApplicantDistrict").ToString
                                    applicant_subprovince = tbdRow("ApplicantSubprovince").ToString
                                    applicant_province = tbdRow("ApplicantProvince").ToString
                                    applicant_postcode = tbdRow("ApplicantPostcode").ToString
                                    applicant_country = tbdRow("ApplicantCountry").ToString
                                Next
                            Else
                                applicant_taxno = ad_row("ApplicantTaxno").ToString
                                applicant_branch = ad_row("ApplicantBranch").ToString
                                applicant_name_en = ad_row("ApplicantNameEN").ToString
                                applicant_name_th = ad_row("ApplicantNameTH").ToString
                                applicant_address = ad_row("ApplicantAddress").ToString
                                applicant_district = ad_row("ApplicantDistrict").ToString
                                applicant_subprovince = ad_row("ApplicantSubprovince").ToString
                                applicant_province = ad_row("ApplicantProvince").ToString
                                applicant_postcode = ad_row("ApplicantPostcode").ToString
                                applicant_country = ad_row("ApplicantCountry").ToString
                                ' A row without brokerFlag '1' clears the broker numbers, so they
                                ' reach the header only when the last row has brokerFlag '1'.
                                applicant_brokerTaxno = ""
                                applicant_brokerBranch = ""
                            End If

                            sender_id = ad_row("xml_user_id_appli").ToString


                        Next
                    Next

                    myUnitID = "1"

                Next

                ' From here sReferenceNo, not refno, carries the declaration number into the bill
                ' loop.
                Conn.CloseConnection(SqlConn)
                ' As before, the counter update follows only a header insert that returns True.
                refno = gen.GenerateRefnoApp("TSHIP", "")
                'InsertRefno 
                SqlConn = Conn.OpenConnection("")
                cmdstr = ""
                cmdstr = "Insert INTO tship_edi(ReferenceNo,ProcessingIndicator,TranshipmentType,ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH "
                cmdstr = cmdstr & ",ApplicantCode,ApplicantAddress,ApplicantDistrict,ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry"
                cmdstr = cmdstr & ",SenderRegistrationID,active_status,last_user,last_update,BrokerTaxno,BrokerBranch)values"
                ' TranshipmentType '2' marks the transit header, where the transshipment import
                ' writes '1'.
                cmdstr = cmdstr & "('" & SqlText(refno) & "','" & reference_code & "','2','" & SqlText(applicant_taxno) & "','" & SqlText(applicant_branch) & "','" & SqlText(applicant_name_en) & "','" & SqlText(applicant_name_th) & "'"
                cmdstr = cmdstr & ",'" & SqlText(applicant_code) & "','" & SqlText(applicant_address) & "','" & SqlText(applicant_district) & "','" & SqlText(applicant_subprovince) & "','" & SqlText(applicant_province) & "','" & SqlText(applicant_postcode) & "','" & SqlText(applicant_country) & "'"
                cmdstr = cmdstr & ",'" & SqlText(sender_id) & "','1','" & SqlText(sLoginUser) & "',getdate(),'" & SqlText(applicant_brokerTaxno) & "','" & SqlText(applicant_brokerBranch) & "')"
                myCall = Conn.Update_Insert_Delete_Data(cmdstr, SqlConn)

                If myCall = True Then
                    ' Setting sReferenceNo is what lets the transit bill loop below act; when the
                    ' header insert returns False, it stays empty and no bill is imported.
                    sReferenceNo = refno
                    Conn.CloseConnection(SqlConn)
                    gen.UpdaterefnoApp("TSHIP")

                    Dim cmdString As String = ""
                    SqlConn = Conn.OpenConnection("")

                    cmdString = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                    cmdString = cmdString & ",LastEntry,label_status,last_user,last_update,active_status)values"
                    ' Transit goods items get empty tariff code, tariff sequence and statistical
                    ' code, unlike the '0', '00000', '0' of transshipment.
                    cmdString = cmdString & "('" & SqlText(refno) & "','1','','','','" & SqlText(myGoodsDesc) & "',''"
                    cmdString = cmdString & ",'N','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                    ' As in the transshipment import, the bill loop does not look at this result.
                    myCall = Conn.Update_Insert_Delete_Data(cmdString, SqlConn)
                End If
                Conn.CloseConnection(SqlConn)

                ' Every ticked transit row is imported under item 1 of the new declaration.
                For ItemLine = 0 To lsTransit.Items.Count - 1
                    If Trim(sReferenceNo) <> "" AndAlso lsTransit.Items(ItemLine).Checked Then

                        Dim vtariffCode, vchgunit, ccltrate As String
                        Dim vtariffSeq As Long
                        Dim CheckError As Integer

                        Dim cmdBL, bl_no_ex, refno_ex, imp_bl_no, bkg_no As String

                        cmdstr = ""
                        cmdBL = ""
                        bl_no_ex = ""
                        refno_ex = ""
                        bl_no = ""

                        CheckError = 0

                        refno = lsTransit.Items(ItemLine).SubItems(2).Text
                        bl_no = lsTransit.Items(ItemLine).SubItems(3).Text

                        ' One connection is opened per ticked bill and shared by that bill's
                        ' customer lookups.
                        SqlConn = Conn.OpenConnection("")
                        loy = 0

                        Dim bl As New DataSet
                        Dim bTable As New DataTable
                        cmdBL = " Select  * from hman_bl_edi" & _
                                " Where reference_no = '" & SqlText(refno) & "'" & _
                                " and bl_no = '" & SqlText(bl_no) & "'"
                        bl = Conn.SelectDataset(cmdBL, "detail", SqlConn)
                        bTable = bl.Tables("detail")
                        ' As in the transshipment import, duplicate or missing hman_bl_edi rows
                        ' for a reference and BL number give duplicate imports or none.
                        For Each Brow In bTable.Rows
                            Dim _bl As New DataSet
                            Dim bt As New DataTable
                            Dim tshpBl_no, consignee_code, shipping_code, consignee_tax_no, consignee_branch As String
                            Dim consignee_name, consignee_addr1, consignee_addr2 As String
                            Dim district, subprovince, province, postcode, country As String

                            Dim snd_tax_no, snd_branch, snd_name, snd_addr1, snd_addr2 As String
                            Dim snd_district, snd_subprovince, snd_province, snd_postcode, snd_country, netwt As String

                            tshpBl_no = ""
                            consignee_code = ""
                            shipping_code = ""
                            consignee_tax_no = ""
                            consignee_branch = ""
                            consignee_name = ""
                            consignee_addr1 = ""
                            consignee_addr2 = ""
                            district = ""
                            subprovince = ""
                            province = ""
                            postcode = ""
                            country = ""

                            snd_tax_no = ""
                            snd_branch = ""
                            snd_name = ""
                            snd_addr1 = ""
                            snd_addr2 = ""
                            snd_district = ""
                            snd_subprovince = ""
                            snd_province = ""
                            snd_postcode = ""
                            snd_country = ""
                            netwt = ""

                            Dim shedno, mark_no As String
                            Dim no_of_pkg, pkg_unit, gwt, wt_unit As String

                            shedno = ""
                            mark_no = ""

                            no_of_pkg = ""
                            pkg_unit = ""
                            gwt = ""
                            wt_unit = ""

                            ' The bill's own pol replaces the header value and feeds POL,
                            ' OriginCountry and ConsigmentCountry.
                            myPol = Brow("pol").ToString
                            myPortOfDischarge = Brow("port_of_discharge").ToString

                            no_of_pkg = Brow("no_of_pkg").ToString
                            pkg_unit = Brow("pkg_unit").ToString
                            gwt = Brow("gwt").ToString
                            wt_unit = Brow("wt_unit").ToString
                            shedno = Brow("shed_no").ToString
                            mark_no = Brow("marks_no").ToString

                            ' The consignee and shipper lookups keep the last matching customer
                            ' row and leave the values empty when no row matches.
                            cmdstr = " Select * from customer where cust_code = '" & SqlText(Brow("consignee_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow2 In bt.Rows
                                consignee_code = Brow2("cust_code").ToString
                                consignee_tax_no = Brow2("company_tax_no").ToString
                                consignee_branch = Brow2("company_branch").ToString
                                consignee_name = Brow2("cust_name").ToString
                                consignee_addr1 = ""
                                consignee_addr2 = Brow2("cust_address").ToString
                                district = Brow2("district").ToString
                                subprovince = Brow2("sub_province").ToString
                                province = Brow2("province").ToString
                                postcode = Brow2("post_code").ToString
                                country = Brow2("cust_country").ToString
                            Next

                            cmdstr = " Select * from customer where cust_code = '" & SqlText(Brow("shipping_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow3 In bt.Rows
                                shipping_code = Brow3("cust_code").ToString
                                snd_tax_no = Brow3("company_tax_no").ToString
                                snd_branch = Brow3("company_branch").ToString
                                snd_name = Brow3("cust_name").ToString
                                snd_addr1 = ""
                                snd_addr2 = Brow3("cust_address").ToString
                                snd_district = Brow3("district").ToString
                                snd_subprovince = Brow3("sub_province").ToString
                                snd_province = Brow3("province").ToString
                                snd_postcode = Brow3("post_code").ToString
                                snd_country = Brow3("cust_country").ToString
                            Next

                            ' The connection is recycled before getSeqNoApp, which takes no
                            ' connection.
                            Conn.CloseConnection(SqlConn)
                            SqlConn = Conn.OpenConnection("")
                            Dim mseq As String = ""

                            ' Seq is counted within item 1.
                            cmdstr = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '1' "
                            mseq = gen.getSeqNoApp(cmdstr, "tship_imp_edi")

                            cmdBL = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                            cmdBL = cmdBL & ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                            cmdBL = cmdBL & ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                            cmdBL = cmdBL & ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, OriginCountry, ConsigmentCountry, LastEntry,bl_no_ex,Seq)values"
                            ' An arrival date that does not parse stops the handler here with an
                            ' exception. Rows inserted earlier stay in place and the form stays
                            ' open.
                            cmdBL = cmdBL & "('" & SqlText(sReferenceNo) & "','1','" & SqlText(bl_no) & "','1','" & SqlText(myVessel) & "','" & SqlText(myPortOfDischarge) & "','" & CDate(myArrivalDate).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(consignee_code) & "','" & SqlText(consignee_name) & "','" & SqlText(consignee_addr2) & "','" & SqlText(district) & "','" & SqlText(subprovince) & "','" & SqlText(province) & "','" & SqlText(postcode) & "','','" & SqlText(country) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(shipping_code) & "','" & SqlText(snd_name) & "','" & SqlText(snd_addr2) & "','" & SqlText(snd_district) & "','" & SqlText(snd_subprovince) & "','" & SqlText(snd_province) & "','" & SqlText(snd_postcode) & "','','" & SqlText(snd_country) & "'"
                            ' The same unquoted numeric rule and the two-letter country taken from
                            ' the POL apply as in the transshipment import.
                            cmdBL = cmdBL & ",'" & SqlText(mark_no) & "'," & IIf(no_of_pkg = "", "NULL", no_of_pkg) & ",'" & SqlText(pkg_unit) & "'," & IIf(gwt = "", "NULL", gwt) & ",'" & SqlText(wt_unit) & "','" & SqlText(myPol) & "','" & SqlText(shedno) & "','" & SqlText(Mid(myPol, 1, 2)) & "','" & SqlText(Mid(myPol, 1, 2)) & "','N','dummy'," & mseq & ")"

                            ' A False result is not reported, and the loop goes on to the next
                            ' row.
                            myCall = Conn.Update_Insert_Delete_Data(cmdBL, SqlConn)

                        Next
                        Conn.CloseConnection(SqlConn)
                    End If
                Next
                Conn.CloseConnection(SqlConn)
            Else
                ' This branch adds a transit goods item to declaration sReferenceNo without
                ' touching its header.
                Dim reference_code, myCallsign, unit_code, manifest_no, myVoyage As String

                myCallsign = ""
                reference_code = ""
                unit_code = ""
                Dim myDate As String = ""
                manifest_no = ""
                myVoyage = ""

                Dim Cusrep As String
                Dim Cus_Code, myVessel, cmdstr, refno As String
                Dim loy As Integer
                Cus_Code = ""
                myVessel = ""
                cmdstr = ""
                ' The first ticked transit row names the manifest that supplies vessel and arrival
                ' date.
                Cusrep = "Select * from hman_edi Where reference_no = '" & SqlText(lsTransit.CheckedItems(0).SubItems(2).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Cusrep, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                Dim callsig As New DataSet
                Dim cTable As New DataTable

                ' The last hman_edi row sets the vessel and date; with no row, both stay empty.
                For Each dr In dt.Rows
                    manifest_no = dr("reference_no").ToString

                    reference_code = "24"

                    myCallsign = dr("callsign").ToString
                    Dim rs2 As String = " Select * from callsign where callsign = '" & SqlText(myCallsign) & "'"

                    callsig = Conn.SelectDataset(rs2, "callsign", SqlConn)
                    cTable = callsig.Tables("callsign")
                    For Each dcs In cTable.Rows


                        myVessel = dcs("vessel").ToString
                    Next

                    myVoyage = dr("voyage").ToString
                    myDate = dr("arrival_date").ToString


                    unit_code = "1"

                Next

                Dim bl_no As String = ""

                ' bl_no carries the goods description for the new item, from a cargo_movment
                ' '7' or 'L' bill. The loop below reuses it for BL numbers.
                Dim rs As String = " Select top 1 * from hman_bl_edi Where reference_no = '" & SqlText(lsTransit.CheckedItems(0).SubItems(2).Text) & "' and cargo_movment in ('7','L')"
                ' With no transit bill in the manifest, bl_no stays empty, and so does the new
                ' item's GoodsDescEN.
                callsig = Conn.SelectDataset(rs, "detail1", SqlConn)
                cTable = callsig.Tables("detail1")
                For Each drow In cTable.Rows
                    Dim goods_desc As New DataSet
                    Dim Gdtable As New DataTable
                    bl_no = drow("goods_desc").ToString
                Next

                Dim cmdItem, NewItem As String
                NewItem = ""
                ' Follows the same next-item rule as the transshipment branch: a null maximum
                ' gives 1.
                cmdItem = "Select max(CAST(ItemNo as int)) as maxs From tship_bl_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' "
                Dim _dCheck As New DataSet
                Dim dTable As New DataTable
                Dim ikNo As Integer = 0
                ' The maximum spans every goods item of the declaration, whichever import added
                ' it. With items 1 and 2 present, the new transit item is 3.
                _dCheck = Conn.SelectDataset(cmdItem, "max", SqlConn)
                dTable = _dCheck.Tables("max")

                If dTable.Rows.Count > 0 Then

                    For Each mrow In dTable.Rows
                        Try

                            ikNo = CInt(mrow("maxs").ToString) + 1
                        Catch ex As Exception
                            ikNo = 1
                        End Try
                    Next
                Else
                    ikNo = 1
                End If
                NewItem = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                NewItem = NewItem & ",LastEntry,label_status,last_user,last_update,active_status)values"
                ' The added item carries the same empty tariff fields as item 1 of a new transit
                ' declaration, and its ItemNo is ikNo written as text.
                NewItem = NewItem & "('" & SqlText(sReferenceNo) & "','" & ikNo.ToString & "','','','','" & SqlText(bl_no) & "',''"
                NewItem = NewItem & ",'N','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                myCall = Conn.Update_Insert_Delete_Data(NewItem, SqlConn)
                ' When the item insert returns False, no transit bill is imported and the form
                ' still closes.
                Dim itemAdded As Boolean = myCall
                Conn.CloseConnection(SqlConn)

                For ItemLine = 0 To lsTransit.Items.Count - 1

                    If itemAdded AndAlso lsTransit.Items(ItemLine).Checked Then

                        Dim vtariffCode, vchgunit, ccltrate As String
                        Dim vtariffSeq As Long

                        Dim cmdBL, bl_No_ex, refno_ex, imp_bl_no, _bkg_no As String

                        cmdstr = ""
                        cmdBL = ""
                        bl_No_ex = ""
                        refno_ex = ""
                        bl_no = ""

                        ' refno here is used only to find the bill in hman_bl_edi; the insert is
                        ' keyed on sReferenceNo and ikNo.
                        refno = lsTransit.Items(ItemLine).SubItems(2).Text
                        bl_no = lsTransit.Items(ItemLine).SubItems(3).Text

                        SqlConn = Conn.OpenConnection("")
                        loy = 0

                        '---- Get B/L Detail --------

                        cmdBL = " Select  * from hman_bl_edi" & _
                                    " Where reference_no = '" & SqlText(refno) & "'" & _
                                    " and bl_no = '" & SqlText(bl_no) & "'"

                        ' callsig and cTable now hold the bill rows; the item number and goods
                        ' description they held earlier are already used.
                        callsig = Conn.SelectDataset(cmdBL, "detail", SqlConn)
                        cTable = callsig.Tables("detail")
                        For Each Brow In cTable.Rows
                            Dim _bl As New DataSet
                            Dim bt As New DataTable

                            Dim tshpBl_no, bkg_no, consignee_code, shipping_code, consignee_tax_no, consignee_branch As String
                            Dim consignee_name, consignee_addr1, consignee_addr2 As String
                            Dim district, subprovince, province, postcode, country As String

                            Dim snd_tax_no, snd_branch, snd_name, snd_addr1, snd_addr2 As String
                            Dim snd_district, snd_subprovince, snd_province, snd_postcode, snd_country, netwt As String

                            tshpBl_no = ""

                            consignee_code = ""
                            shipping_code = ""
                            consignee_tax_no = ""
                            consignee_branch = ""
                            consignee_name = ""
                            consignee_addr1 = ""
                            consignee_addr2 = ""
                            district = ""
                            subprovince = ""
                            province = ""
                            postcode = ""
                            country = ""

                            snd_tax_no = ""
                            snd_branch = ""
                            snd_name = ""
                            snd_addr1 = ""
                            snd_addr2 = ""
                            snd_district = ""
                            snd_subprovince = ""
                            snd_province = ""
                            snd_postcode = ""
                            snd_country = ""
                            netwt = ""
                            Dim pol, pod, shedno, mark_no As String
                            Dim no_of_pkg, pkg_unit, gwt, wt_unit As String
                            pol = ""
                            pod = ""
                            shedno = ""
                            mark_no = ""
                            no_of_pkg = ""
                            pkg_unit = ""
                            gwt = ""
                            wt_unit = ""

                            ' The locals pol and pod feed POL and POD directly in this branch.
                            pol = Brow("pol").ToString
                            pod = Brow("port_of_discharge").ToString

                            no_of_pkg = Brow("no_of_pkg").ToString
                            pkg_unit = Brow("pkg_unit").ToString
                            gwt = Brow("gwt").ToString
                            wt_unit = Brow("wt_unit").ToString
                            shedno = Brow("shed_no").ToString
                            mark_no = Brow("marks_no").ToString

                            cmdstr = " Select * from customer where cust_code = '" & SqlText(Brow("consignee_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow2 In bt.Rows
                                consignee_code = Brow2("cust_code").ToString
                                consignee_tax_no = Brow2("company_tax_no").ToString
                                consignee_branch = Brow2("company_branch").ToString
                                consignee_name = Brow2("cust_name").ToString
                                consignee_addr1 = ""
                                consignee_addr2 = Brow2("cust_address").ToString
                                district = Brow2("district").ToString
                                subprovince = Brow2("sub_province").ToString
                                province = Brow2("province").ToString
                                postcode = Brow2("post_code").ToString
                                country = Brow2("cust_country").ToString
                            Next

                            cmdstr = " Select * from customer where cust_code = '" & SqlText(Brow("shipping_code").ToString) & "'"
                            _bl = Conn.SelectDataset(cmdstr, "customer", SqlConn)
                            bt = _bl.Tables("customer")
                            For Each Brow3 In bt.Rows
                                shipping_code = Brow3("cust_code").ToString
                                snd_tax_no = Brow3("company_tax_no").ToString
                                snd_branch = Brow3("company_branch").ToString
                                snd_name = Brow3("cust_name").ToString
                                snd_addr1 = ""
                                snd_addr2 = Brow3("cust_address").ToString
                                snd_district = Brow3("district").ToString
                                snd_subprovince = Brow3("sub_province").ToString
                                snd_province = Brow3("province").ToString
                                snd_postcode = Brow3("post_code").ToString
                                snd_country = Brow3("cust_country").ToString
                            Next

                            ' The connection is recycled before the Seq lookup, as elsewhere.
                            Conn.CloseConnection(SqlConn)
                            SqlConn = Conn.OpenConnection("")
                            Dim mseq As String = ""

                            ' Seq is counted within the new item ikNo.
                            cmdstr = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & ikNo.ToString & "' "
                            mseq = gen.getSeqNoApp(cmdstr, "tship_imp_edi")

                            cmdBL = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                            cmdBL = cmdBL & ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                            cmdBL = cmdBL & ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                            ' As in the transshipment item branch, OriginCountry and
                            ' ConsigmentCountry are left out of this insert.
                            cmdBL = cmdBL & ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, LastEntry,bl_no_ex,Seq)values"
                            ' An empty myDate, which is what remains when the manifest had no
                            ' hman_edi row, makes CDate throw here.
                            cmdBL = cmdBL & "('" & SqlText(sReferenceNo) & "','" & ikNo.ToString & "','" & SqlText(bl_no) & "','1','" & SqlText(myVessel) & "','" & SqlText(pod) & "','" & CDate(myDate).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(consignee_code) & "','" & SqlText(consignee_name) & "','" & SqlText(consignee_addr2) & "','" & SqlText(district) & "','" & SqlText(subprovince) & "','" & SqlText(province) & "','" & SqlText(postcode) & "','','" & SqlText(country) & "'"
                            cmdBL = cmdBL & ",'" & SqlText(shipping_code) & "','" & SqlText(snd_name) & "','" & SqlText(snd_addr2) & "','" & SqlText(snd_district) & "','" & SqlText(snd_subprovince) & "','" & SqlText(snd_province) & "','" & SqlText(snd_postcode) & "','','" & SqlText(snd_country) & "'"
                            ' no_of_pkg, gwt and mseq go in unquoted, so they must be numeric text
                            ' with a point as decimal separator; an empty no_of_pkg or gwt becomes
                            ' NULL.
                            cmdBL = cmdBL & ",'" & SqlText(mark_no) & "'," & IIf(no_of_pkg = "", "NULL", no_of_pkg) & ",'" & SqlText(pkg_unit) & "'," & IIf(gwt = "", "NULL", gwt) & ",'" & SqlText(wt_unit) & "','" & SqlText(pol) & "','" & SqlText(shedno) & "','N','dummy'," & mseq & ")"

                            ' Each bill is inserted on its own, and a False result does not stop
                            ' the rest.
                            myCall = Conn.Update_Insert_Delete_Data(cmdBL, SqlConn)
                        Next
                        Conn.CloseConnection(SqlConn)
                    End If
                Next

                Conn.CloseConnection(SqlConn)
            End If

            ' The form closes whatever the inserts returned. The declaration number stays in
            ' sReferenceNo.
            sCaseSelect = ""
            ' An exception thrown earlier, for example by CDate, skips this close and the reset of
            ' sCaseSelect, so the form stays open.
            Me.Close()

        End If

    End Sub

End Class
