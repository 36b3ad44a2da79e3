' Lets the user pick a reference from the tship tables and copy its chosen item rows into the tgds
' tables. btList_Click fills lsSelect from tship_edi joined with tship_exp_edi, using the base
' query that the Load handler puts in sStr. Clicking a row in lsSelect calls SetGrid, which fills
' lsTransit with that reference's items and the latest exchange rate for each item's currency.
' btImTransit_Click then writes the checked items into tgds_imp_edi and tgds_exp_edi under
' sReferenceNo, which this class reads and sets but does not declare; when sReferenceNo is empty
' it first creates a new tgds_edi header and takes its reference number. The expected order is
' Load, list, select a row, check items, import; the import reads lsSelect's selected row, so a
' row must be selected first.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization

Public Class frmImportTSHIP
    ''' <summary>
    ''' Connection helper shared by every method here. Each method stores the result of
    ''' OpenConnection in SqlConn, which is not declared in this class, so every method reassigns
    ''' the same variable.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Supplies the new tgds reference number, advances its counter and gives the Seq value for
    ''' each tgds_imp_edi row during an import.
    ''' </summary>
    Dim gen As New cls_generate
    ''' <summary>
    ''' Reused by Set_Dropdown, btList_Click and SetGrid. Set_Dropdown binds the table inside it to
    ''' a combo box, and a later reassignment of this field does not change the table that is
    ''' already bound.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' dt and dr are shared fields, and several methods use dr as their For Each variable. After
    ''' any loop, dr holds that loop's last row.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Row buffer for new ListViewItems. A fresh array is built for every row, so items already
    ''' added never share a buffer.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' In the code shown, this is only reset to empty after an import.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base query set in the Load handler. btList_Click appends filters that begin with " and", so
    ''' this text must end inside a WHERE clause.
    ''' </summary>
    Dim sStr As String = ""

    ''' <summary>
    ''' Runs str_sql and binds the table named table_name to cb_name: display_name is the column
    ''' shown and value_name is the column returned as SelectedValue. On any exception the
    ''' connection is closed and the method returns without rethrowing, so the combo keeps whatever
    ''' binding it had.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                ' Makes the open list wider than the box so long references are not cut off.
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Runs str_sql and writes the display_name column into cb_name's text, with no binding. If the
    ''' query returns no rows, the text is left unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim row As DataRow
            Dim dtCheck As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtCheck = sSQLrec.Tables(table_name)
            ' Each row overwrites the text, so the last row wins. For rows whose column holds A
            ' and then B, the combo ends up showing B.
            For Each row In dtCheck.Rows
                cb_name.Text = row.Item(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless at least one item in lsTransit is checked. When sReferenceNo is empty,
    ''' it creates a new tgds_edi header and a tgds_bl_edi row, stores the new number in
    ''' sReferenceNo and copies the checked items. Otherwise it adds a tgds_bl_edi row if one is
    ''' missing and copies the checked items under the existing number. In both cases the form
    ''' closes afterwards.
    ''' </summary>
    Private Sub btImTransit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImTransit.Click
        If lsTransit.CheckedItems.Count > 0 Then
            Dim status_ As String = "TSHIP"
            ' First holds the newly generated tgds number. Inside the item loop it is reused for
            ' each checked item's source reference from column 2.
            Dim approval_code As String = ""
            ' Holds the result of the last insert. Only the tgds_edi header insert changes what
            ' happens next.
            Dim bStatus As Boolean = False

            ' An empty sReferenceNo means no tgds reference exists yet, so this branch creates
            ' one.
            If Trim(sReferenceNo) = "" Then
                Dim Constr As String
                Dim tship_dec_no As String
                Dim refno As String
                Dim processing_indicator As String
                Dim trans_ty As String
                Dim app_ctc As String
                Dim app_taxno As String
                Dim app_branch As String
                Dim app_nameen As String
                Dim app_nameth As String
                Dim app_add As String
                Dim app_dist As String
                Dim app_subp As String
                Dim app_pros As String
                Dim app_post As String
                Dim app_country As String
                Dim app_taxno_S As String
                Dim app_branch_S As String
                Dim sender_id As String
                Dim mbl_no As String
                Dim mode_oftransport As String
                Dim xml_user_id_appli As String
                Dim vesselname_ex As String
                Dim goodsdesc As String
                Dim pod As String
                Dim pol As String
                Dim voyage As String
                Dim vesselname As String
                Dim consigneename As String
                Dim tax_incen_id As String
                Dim bon_port As String
                Dim pol_im As String
                Dim sheno_im As String
                Dim sheno_ex As String
                Dim arrDate As String

                ' Everything starts as an empty string so that, if a lookup returns no rows, the
                ' header insert still gets a value for each column.
                tship_dec_no = ""
                processing_indicator = ""
                trans_ty = ""
                app_ctc = ""
                app_taxno = ""
                app_branch = ""
                app_nameen = ""
                app_nameth = ""
                app_add = ""
                app_dist = ""
                app_subp = ""
                app_pros = ""
                app_post = ""
                app_country = ""
                app_taxno_S = ""
                app_branch_S = ""
                sender_id = ""
                mbl_no = ""
                mode_oftransport = ""
                xml_user_id_appli = ""
                vesselname_ex = ""
                goodsdesc = ""
                pod = ""
                pol = ""
                voyage = ""
                vesselname = ""
                consigneename = ""
                tax_incen_id = ""
                bon_port = ""
                pol_im = ""
                sheno_im = ""
                sheno_ex = ""
                Constr = ""
                arrDate = ""
                refno = ""
                ' The source reference comes from column 1 of the selected row in lsSelect, which
                ' is where btList_Click puts Referenceno. This line needs a row to be selected.
                Constr = "Select * from tship_edi Where Referenceno = '" & SqlText(lsSelect.SelectedItems(0).SubItems(1).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Constr, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                ' Loops over the header rows for the reference. If there is more than one row,
                ' each row overwrites tship_dec_no and the other fields, so the last row's values
                ' are the ones inserted.
                For Each dr In dt.Rows
                    tship_dec_no = dr("tship_dec_no").ToString
                    refno = dr("Referenceno").ToString
                    Dim Prepare_dt As New DataSet
                    Dim row_dt As New DataTable
                    Dim dt_detail As New DataSet
                    Dim row_detail As New DataTable
                    Dim applicant_detail As New DataSet
                    Dim adTable As New DataTable
                    ' Values are trimmed before they are written to tgds_edi.
                    processing_indicator = Trim(dr("ProcessingIndicator").ToString)
                    trans_ty = Trim(dr("TranshipmentType").ToString)
                    tax_incen_id = Trim(dr("TaxIncentivesID").ToString)
                    bon_port = Trim(dr("BondedPort").ToString)
                    ' Reads every profile_applicant row. Each row overwrites the applicant and
                    ' broker fields, so the last row decides what the header gets.
                    Constr = " Select * from profile_applicant"
                    Dim bRole As String = ""
                    applicant_detail = Conn.SelectDataset(Constr, "profile_applicant", SqlConn)
                    adTable = applicant_detail.Tables("profile_applicant")
                    For Each row In adTable.Rows
                        bRole = row.Item("brokerFlag").ToString
                        ' A brokerFlag of "1" means the applicant details come from
                        ' tblBroker_Applicant, looked up by broker tax number and branch. Any
                        ' other value means they come from the profile row itself.
                        If bRole = "1" Then
                            ' A blank BrokerTaxno leaves the broker values from an earlier row, or
                            ' the initial empty strings, for the lookup that follows.
                            If row.Item("BrokerTaxno").ToString <> "" Then
                                app_taxno_S = row.Item("BrokerTaxno").ToString
                                app_branch_S = row.Item("BrokerBranch").ToString
                            End If
                            ' "top 1" returns at most one row. If no row matches, the applicant
                            ' fields keep the values they already had.
                            Constr = " Select top 1 * from tblBroker_Applicant Where BrokerTaxno = '" & SqlText(app_taxno_S) & "' and BrokerBranch = '" & SqlText(app_branch_S) & "' "
                            ' Reassigning adTable does not change the outer For Each, which keeps
                            ' enumerating the rows it started with.
                            applicant_detail = Conn.SelectDataset(Constr, "tblBroker_Applicant", SqlConn)
                            adTable = applicant_detail.Tables("tblBroker_Applicant")
                            For Each row3 In adTable.Rows
                                ' Cleared here but never written to any table.
                                app_ctc = ""
                                app_taxno = row3.Item("ApplicantTaxno").ToString
                                app_branch = row3.Item("ApplicantBranch").ToString
                                app_nameen = row3.Item("ApplicantNameEN").ToString
                                app_nameth = row3.Item("ApplicantNameTH").ToString
                                app_add = row3.Item("ApplicantAddress").ToString
                                app_dist = row3.Item("ApplicantDistrict").ToString
                                app_subp = row3.Item("ApplicantSubprovince").ToString
                                app_pros = row3.Item("ApplicantProvince").ToString
                                app_post = row3.Item("ApplicantPostcode").ToString
                                app_country = row3.Item("ApplicantCountry").ToString
                            Next
                        Else
                            ' When the profile row is not a broker row, it supplies the applicant
                            ' directly. The broker tax number and branch are blanked so the header
                            ' stores no broker.
                            app_taxno = row.Item("ApplicantTaxno").ToString
                            app_branch = row.Item("ApplicantBranch").ToString
                            app_nameen = row.Item("ApplicantNameEN").ToString
                            app_nameth = row.Item("ApplicantNameTH").ToString
                            app_add = row.Item("ApplicantAddress").ToString
                            app_dist = row.Item("ApplicantDistrict").ToString
                            app_subp = row.Item("ApplicantSubprovince").ToString
                            app_pros = row.Item("ApplicantProvince").ToString
                            app_post = row.Item("ApplicantPostcode").ToString
                            app_country = row.Item("ApplicantCountry").ToString
                            app_taxno_S = ""
                            app_branch_S = ""
                        End If
                        ' Taken from the profile row in both cases. It becomes
                        ' SenderRegistrationID in the header insert.
                        xml_user_id_appli = row.Item("xml_user_id_appli").ToString
                    Next
                    'Vessel Name At Exp And voyage
                    Dim bl_tship As String = lsTransit.CheckedItems(0).SubItems(3).Text
                    ' Joins the import and export rows of the selected reference for one bill: the
                    ' column-3 value of the first checked item only, which SetGrid fills from
                    ' ex.bl_no_im. Through the join, that value is matched against im.bl_no.
                    Constr = " Select im.ModeofTransport as Movement,im.ShedNo as shed_im,im.POD as POD,ex.ShedNo as shed_ex,ex.POL as POL,ex.VesselName as VesselName,ex.Voyage as Voyage "
                    Constr = Constr & "from tship_imp_edi im,tship_exp_edi ex Where im.Referenceno = ex.Referenceno and im.bl_no = ex.bl_no_im and im.Referenceno = '" & SqlText(lsSelect.SelectedItems(0).SubItems(1).Text) & "' and im.bl_no = '" & SqlText(bl_tship) & "'"
                    dt_detail = Conn.SelectDataset(Constr, "detail", SqlConn)
                    row_detail = dt_detail.Tables("detail")
                    ' Each detail row overwrites the shed numbers, POD and POL, so the last row
                    ' wins. vesselname and voyage are set to empty here, so tgds_edi receives
                    ' empty VesselName and Voyage from this branch.
                    For Each row4 In row_detail.Rows
                        pol_im = ""
                        sheno_im = row4.Item("shed_im").ToString
                        sheno_ex = row4.Item("shed_ex").ToString
                        pod = row4.Item("POD").ToString
                        pol = row4.Item("POL").ToString
                        vesselname = ""
                        voyage = ""
                    Next
                Next
                'tgds_edi
                approval_code = gen.GenerateRefnoApp("TGDS", "")
                SqlConn = Conn.OpenConnection("")
                Constr = ""
                ' Header insert. active_status is '1' and last_update is the database server's
                ' time from getdate().
                Constr = "Insert INTO tgds_edi(ReferenceNo, ProcessingIndicator, TranshipmentType, ApplicantTaxno, ApplicantBranch, ApplicantNameEN, ApplicantNameTH "
                Constr = Constr & ",TaxIncentivesID, BondedPort,  VesselName, Voyage, ShedNoImp, ShedNoExp,BrokerTaxno,BrokerBranch"
                Constr = Constr & ",SenderRegistrationID,active_status,last_user,last_update)values"
                Constr = Constr & "('" & SqlText(approval_code) & "','" & SqlText(processing_indicator) & "','" & SqlText(trans_ty) & "','" & SqlText(app_taxno) & "','" & SqlText(app_branch) & "','" & SqlText(app_nameen) & "','" & SqlText(app_nameth) & "'"
                Constr = Constr & ",'" & SqlText(tax_incen_id) & "','" & SqlText(bon_port) & "','" & SqlText(vesselname) & "','" & SqlText(voyage) & "','" & SqlText(sheno_im) & "','" & SqlText(sheno_ex) & "','" & SqlText(app_taxno_S) & "','" & SqlText(app_branch_S) & "'"
                Constr = Constr & ",'" & SqlText(xml_user_id_appli) & "','1','" & SqlText(sLoginUser) & "',getdate())"
                bStatus = Conn.Update_Insert_Delete_Data(Constr, SqlConn)
                ' Only when the header insert succeeds does sReferenceNo take the new number and
                ' the counter advance. After a failed header insert, sReferenceNo stays empty, and
                ' the condition on the item loop then skips every item.
                If bStatus = True Then
                    sReferenceNo = approval_code
                    gen.UpdaterefnoApp("TGDS")
                    'tgds_bl_edi
                    Constr = ""
                    SqlConn = Conn.OpenConnection("")
                    Constr = "Insert INTO tgds_bl_edi(ReferenceNo,tship_dec_no,noBL,LastEntry,label_status,last_user,last_update,active_status)values"
                    ' noBL records how many items were checked at this moment. LastEntry and
                    ' label_status both start as 'N'.
                    Constr = Constr & "('" & SqlText(approval_code) & "','" & SqlText(tship_dec_no) & "'," & lsTransit.CheckedItems.Count.ToString & ",'N','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                    bStatus = Conn.Update_Insert_Delete_Data(Constr, SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                ' Walks every item in lsTransit by index, not only the checked ones, and tests
                ' Checked on each.
                For i1 As Integer = 0 To lsTransit.Items.Count - 1
                    'tgds_imp_edi
                    If lsTransit.Items.Item(i1).Checked = True AndAlso Trim(sReferenceNo) <> "" Then
                        Dim SQLins As String = ""
                        Dim bl_noex As String = ""
                        Dim vesselnameim As String = ""
                        Dim goodsdesc_im As String = ""
                        Dim bl_no As String = ""
                        Dim bl_noim As String = ""
                        Dim itemno As String = ""
                        Dim seqno As String = ""
                        ' Columns follow SetGrid's layout: 1 is ItemNo, 2 is the source reference,
                        ' 3 is ex.bl_no_im, 4 is ex.bl_no, 9 is the English goods description and
                        ' 14 is Seq.
                        itemno = lsTransit.Items.Item(i1).SubItems(1).Text
                        approval_code = lsTransit.Items.Item(i1).SubItems(2).Text
                        bl_no = lsTransit.Items.Item(i1).SubItems(3).Text
                        bl_noim = lsTransit.Items.Item(i1).SubItems(4).Text
                        goodsdesc_im = lsTransit.Items.Item(i1).SubItems(9).Text
                        ' Seq must hold a number, because SqlNumber parses it with Decimal.Parse,
                        ' which throws on empty or non-numeric text.
                        seqno = lsTransit.Items.Item(i1).SubItems(14).Text
                        SqlConn = Conn.OpenConnection("")
                        Dim x As Integer = 0
                        Dim dt_im As New DataSet
                        Dim row_im As New DataTable
                        Dim strSQL_im As String
                        ' Picks the import rows that match this item exactly, by source reference,
                        ' ItemNo and Seq.
                        strSQL_im = " Select  * from tship_imp_edi Where Referenceno = '" & SqlText(approval_code) & "' and ItemNo = '" & SqlText(itemno) & "' and Seq = " & SqlNumber(seqno)
                        dt_im = Conn.SelectDataset(strSQL_im, "tship_imp_edi", SqlConn)
                        row_im = dt_im.Tables("tship_imp_edi")
                        For Each rowim In row_im.Rows
                            Dim dt_bl_im As New DataSet
                            Dim row_bl_im As New DataTable
                            Dim consigneename_im As String = ""
                            Dim fromcountryim As String = ""
                            Dim consigneectry_im As String = ""
                            Dim package As String = ""
                            Dim packageu As String = ""
                            Dim grossw As String = ""
                            Dim grosswu As String = ""
                            Dim netw As String = ""
                            Dim netwu As String = ""
                            Dim quantity As String = ""
                            Dim quantityu As String = ""
                            Dim shedno As String = ""
                            Dim shipmarks As String = ""
                            Dim Originctry_im As String = ""
                            Dim dest_ctry As String = ""
                            Dim mbl_noim As String = ""
                            Dim mode_transim As String = ""
                            ' arrDate is shared with the export loop below, which overwrites it
                            ' with DepartureDate.
                            arrDate = rowim.Item("ArrivalDate").ToString
                            pol = rowim.Item("POL").ToString
                            package = rowim.Item("Package").ToString
                            packageu = rowim.Item("PackageUnit").ToString
                            grossw = rowim.Item("GrossWeight").ToString
                            grosswu = rowim.Item("GrossWeightUnit").ToString
                            quantity = rowim.Item("Quantity").ToString
                            quantityu = rowim.Item("QuantityUnit").ToString
                            netw = rowim.Item("NetWeight").ToString
                            netwu = rowim.Item("NetWeightUnit").ToString
                            shedno = rowim.Item("ShedNo").ToString
                            shipmarks = rowim.Item("ShippingMarks").ToString
                            mbl_noim = rowim.Item("mbl_no").ToString
                            mode_transim = rowim.Item("ModeofTransport").ToString
                            vesselname = rowim.Item("VesselName").ToString
                            consigneename_im = rowim.Item("ConsineeName").ToString
                            consigneectry_im = rowim.Item("ConsineeCountry").ToString
                            Originctry_im = rowim.Item("OriginCountry").ToString
                            dest_ctry = rowim.Item("ConsigmentCountry").ToString
                            ' Empty numeric fields become "0" because SqlNumber would throw on an
                            ' empty string. The unit fields are left as they are.
                            If netw = "" Then
                                netw = "0"
                            End If
                            If grossw = "" Then
                                grossw = "0"
                            End If
                            If package = "" Then
                                package = "0"
                            End If
                            If quantity = "" Then
                                quantity = "0"
                            End If
                            SqlConn = Conn.OpenConnection("")
                            Dim SeqNos As String = ""
                            ' The Seq lookup is limited to the new reference and to the
                            ' tship_dec_no of the last header row. The same value is written on
                            ' this import row and on every export row inserted for it, so they
                            ' share one Seq.
                            Dim StrSQL3 As String = "Select max(Seq) as seqno from tgds_imp_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' and tship_dec_no = '" & SqlText(tship_dec_no) & "' "
                            SeqNos = gen.getSeqNoApp(StrSQL3, "tgds_imp_edi")
                            ' bl_no gets the column-3 value (ex.bl_no_im) and bl_no_ex gets the
                            ' column-4 value (ex.bl_no). GoodsDesc comes from list column 9, not
                            ' from the import row.
                            SQLins = "Insert INTO tgds_imp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, ArrivalDate"
                            SQLins = SQLins & ", ConsineeName, ConsineeCountry, GoodsDesc "
                            SQLins = SQLins & ", Package, PackageUnit, GrossWeight, GrossWeightUnit, NetWeight, NetWeightUnit, Quantity, QuantityUnit, POL, ShedNo, OriginCountry, ConsigmentCountry, LastEntry,bl_no_ex,Seq)values"
                            ' CDate parses with the current culture. The literal is written with
                            ' the invariant culture, so its calendar and time separator do not
                            ' follow the user's culture. A null ArrivalDate reads as "" and
                            ' CDate then throws.
                            SQLins = SQLins & "('" & SqlText(sReferenceNo) & "','" & SqlText(tship_dec_no) & "','" & SqlText(bl_no) & "','" & SqlText(mbl_noim) & "','" & SqlText(mode_transim) & "','" & SqlText(vesselname) & "','" & CDate(arrDate).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                            SQLins = SQLins & ",'" & SqlText(consigneename_im) & "','" & SqlText(consigneectry_im) & "','" & SqlText(goodsdesc_im) & "'"
                            SQLins = SQLins & "," & SqlNumber(package) & ",'" & SqlText(packageu) & "'," & SqlNumber(grossw) & ",'" & SqlText(grosswu) & "'," & SqlNumber(netw) & ",'" & SqlText(netwu) & "'," & SqlNumber(quantity) & ",'" & SqlText(quantityu) & "','" & SqlText(pol) & "','" & SqlText(shedno) & "','" & SqlText(Originctry_im) & "','" & SqlText(dest_ctry) & "','N','" & SqlText(bl_noim) & "'," & SqlNumber(SeqNos) & ")"
                            ' The result of this insert is not checked. The export rows are still
                            ' copied if it fails.
                            bStatus = Conn.Update_Insert_Delete_Data(SQLins, SqlConn)
                            'tgds_exp_edi
                            Dim strSQL_bl_ex As String
                            ' Uses the same three keys as the import lookup, this time on
                            ' tship_exp_edi.
                            strSQL_bl_ex = " Select  * from tship_exp_edi Where Referenceno = '" & SqlText(approval_code) & "' and ItemNo = '" & SqlText(itemno) & "' and Seq = " & SqlNumber(seqno)
                            dt_bl_im = Conn.SelectDataset(strSQL_bl_ex, "tship_exp_edi", SqlConn)
                            row_bl_im = dt_bl_im.Tables("tship_exp_edi")
                            ' Each matching export row is copied. It reuses the import row's
                            ' variables, so every field inserted below comes from the export row,
                            ' except the goods description and SeqNos.
                            For Each row In row_bl_im.Rows
                                arrDate = row.Item("DepartureDate").ToString
                                package = row.Item("Package").ToString
                                packageu = row.Item("PackageUnit").ToString
                                grossw = row.Item("GrossWeight").ToString
                                grosswu = row.Item("GrossWeightUnit").ToString
                                quantity = row.Item("Quantity").ToString
                                quantityu = row.Item("QuantityUnit").ToString
                                netw = row.Item("NetWeight").ToString
                                netwu = row.Item("NetWeightUnit").ToString
                                shedno = row.Item("ShedNo").ToString
                                mbl_noim = row.Item("mbl_no").ToString
                                mode_transim = row.Item("ModeofTransport").ToString
                                voyage = row.Item("Voyage").ToString
                                vesselname = row.Item("VesselName").ToString
                                consigneename_im = row.Item("ShipperName").ToString
                                consigneectry_im = row.Item("ShipperCountry").ToString
                                Originctry_im = row.Item("PurchaseCountry").ToString
                                dest_ctry = row.Item("DestinationCountry").ToString
                                ' Same empty-to-"0" defaults as for the import row, for the same
                                ' reason.
                                If netw = "" Then
                                    netw = "0"
                                End If
                                If grossw = "" Then
                                    grossw = "0"
                                End If
                                If package = "" Then
                                    package = "0"
                                End If
                                If quantity = "" Then
                                    quantity = "0"
                                End If
                                SqlConn = Conn.OpenConnection("")
                                ' These columns mirror the import insert: bl_no gets the column-4
                                ' value and bl_no_im gets the column-3 value, so the two tables
                                ' point at each other. The export table has no POL column.
                                SQLins = "Insert INTO tgds_exp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, DepartureDate"
                                SQLins = SQLins & " , ShipperName, ShipperCountry, GoodsDesc"
                                SQLins = SQLins & ", Package, PackageUnit, GrossWeight,GrossWeightUnit , NetWeight, NetWeightUnit, Quantity, QuantityUnit, ShedNo, PurchaseCountry, DestinationCountry, LastEntry, bl_no_im,Seq)values"
                                SQLins = SQLins & "('" & SqlText(sReferenceNo) & "','" & SqlText(tship_dec_no) & "','" & SqlText(bl_noim) & "','" & SqlText(mbl_noim) & "','" & SqlText(mode_transim) & "','" & SqlText(vesselname) & "','" & SqlText(voyage) & "','" & CDate(arrDate).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                                SQLins = SQLins & ",'" & SqlText(consigneename_im) & "','" & SqlText(consigneectry_im) & "','" & SqlText(goodsdesc_im) & "'"
                                SQLins = SQLins & "," & SqlNumber(package) & ",'" & SqlText(packageu) & "'," & SqlNumber(grossw) & ",'" & SqlText(grosswu) & "'," & SqlNumber(netw) & ",'" & SqlText(netwu) & "'," & SqlNumber(quantity) & ",'" & SqlText(quantityu) & "','" & SqlText(shedno) & "','" & SqlText(Originctry_im) & "','" & SqlText(dest_ctry) & "','N','" & SqlText(bl_no) & "'," & SqlNumber(SeqNos) & ")"
                                bStatus = Conn.Update_Insert_Delete_Data(SQLins, SqlConn)
                            Next
                        Next
                    End If
                Next
                Conn.CloseConnection(SqlConn)
            Else
                ' A tgds reference already exists, so no header is created. Items are added under
                ' sReferenceNo, and a tgds_bl_edi row is added only where one is missing.
                Dim tship_dec_no As String = ""
                Dim processing_indicator As String = ""
                Dim trans_ty As String = ""
                Dim app_ctc As String = ""
                Dim app_taxno As String = ""
                Dim app_branch As String = ""
                Dim app_nameen As String = ""
                Dim app_nameth As String = ""
                Dim app_add As String = ""
                Dim app_dist As String = ""
                Dim app_subp As String = ""
                Dim app_pros As String = ""
                Dim app_post As String = ""
                Dim app_country As String = ""
                Dim app_taxno_S As String = ""
                Dim app_branch_S As String = ""
                Dim sender_id As String = ""
                Dim xml_user_id_appli As String = ""
                Dim mbl_no As String = ""
                Dim mode_oftransport As String = ""
                Dim pod As String = ""
                Dim pol As String = ""
                Dim voyage As String = ""
                Dim vesselname As String = ""
                Dim consigneename As String = ""
                Dim tax_incen_id As String = ""
                Dim bon_port As String = ""
                Dim pol_im As String = ""
                Dim sheno_im As String = ""
                Dim sheno_ex As String = ""
                Dim goodsdesc As String = ""
                Dim arrDate As String = ""
                Dim refno As String = ""
                Dim Constr As String
                ' Reads the header rows of the reference selected in lsSelect, as in the first
                ' branch.
                Constr = "Select * from tship_edi Where Referenceno = '" & SqlText(lsSelect.SelectedItems(0).SubItems(1).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Constr, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                For Each dr In dt.Rows
                    tship_dec_no = Trim(dr("tship_dec_no").ToString)
                    ' Checks for a tgds_bl_edi row with this reference and tship_dec_no. When
                    ' SelectData gives zero or less, a row is inserted, so running the import
                    ' again does not add a second row for the same pair.
                    Dim check As Integer = Conn.SelectData("Select * from tgds_bl_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' and tship_dec_no = '" & SqlText(tship_dec_no) & "' ", "cnttd", SqlConn)
                    Dim SQLcheck As String = ""
                    If check <= 0 Then
                        SqlConn = Conn.OpenConnection("")
                        SQLcheck = "Insert INTO tgds_bl_edi(ReferenceNo,tship_dec_no,noBL,LastEntry,label_status,last_user,last_update,active_status)values"
                        ' noBL is the number of items checked during this import, not a running
                        ' total.
                        SQLcheck = SQLcheck & "('" & SqlText(sReferenceNo) & "','" & SqlText(tship_dec_no) & "'," & lsTransit.CheckedItems.Count.ToString & ",'N','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                        bStatus = Conn.Update_Insert_Delete_Data(SQLcheck, SqlConn)
                    End If
                Next
                Conn.CloseConnection(SqlConn)
                ' Visits the items in index order, so the first checked item for each bill is the
                ' one that gets processed.
                For i1 As Integer = 0 To lsTransit.Items.Count - 1
                    'tgds_imp_edi
                    If lsTransit.Items.Item(i1).Checked = True Then
                        Dim SQLins As String = ""
                        Dim seqno As String = ""
                        Dim bl_noex As String = ""
                        Dim goodsdesc_im As String = ""
                        Dim bl_no As String = ""
                        Dim bl_noim As String = ""
                        Dim itemno As Integer = 0
                        ' Unlike the first branch, the subitem values are trimmed, and rows are
                        ' matched by reference and bill rather than by ItemNo and Seq.
                        approval_code = Trim(lsTransit.Items.Item(i1).SubItems(2).Text)
                        bl_no = Trim(lsTransit.Items.Item(i1).SubItems(3).Text)
                        bl_noim = Trim(lsTransit.Items.Item(i1).SubItems(4).Text)
                        goodsdesc_im = Trim(lsTransit.Items.Item(i1).SubItems(9).Text)
                        ' Skips an item if an earlier checked item has the same reference and
                        ' bill, because the query below already copies every import row of that
                        ' bill. For example, with items 0 and 2 both checked for reference R and
                        ' bill B, item 0 writes all of R/B's rows and item 2 is skipped.
                        Dim blDone As Boolean = False
                        For j As Integer = 0 To i1 - 1
                            If lsTransit.Items.Item(j).Checked AndAlso Trim(lsTransit.Items.Item(j).SubItems(2).Text) = approval_code AndAlso Trim(lsTransit.Items.Item(j).SubItems(3).Text) = bl_no Then blDone = True
                        Next
                        If blDone Then Continue For
                        SqlConn = Conn.OpenConnection("")
                        Dim x As Integer = 0
                        Dim dt_im As New DataSet
                        Dim row_im As New DataTable
                        Dim strSQL_im As String
                        ' Selects every import row of the bill, whatever its ItemNo.
                        strSQL_im = " Select  * from tship_imp_edi Where Referenceno = '" & SqlText(approval_code) & "' and bl_no = '" & SqlText(bl_no) & "'"
                        dt_im = Conn.SelectDataset(strSQL_im, "tship_imp_edi", SqlConn)
                        row_im = dt_im.Tables("tship_imp_edi")
                        For Each rowim In row_im.Rows
                            Dim dt_bl_im As New DataSet
                            Dim row_bl_im As New DataTable
                            Dim consigneename_im As String = ""
                            Dim fromcountryim As String = ""
                            Dim consigneectry_im As String = ""
                            Dim package As String = ""
                            Dim packageu As String = ""
                            Dim grossw As String = ""
                            Dim grosswu As String = ""
                            Dim netw As String = ""
                            Dim netwu As String = ""
                            Dim quantity As String = ""
                            Dim quantityu As String = ""
                            Dim shedno As String = ""
                            Dim shipmarks As String = ""
                            Dim Originctry_im As String = ""
                            Dim dest_ctry As String = ""
                            Dim mbl_noim As String = ""
                            Dim mode_transim As String = ""
                            arrDate = rowim.Item("ArrivalDate").ToString
                            pol = rowim.Item("POL").ToString
                            package = rowim.Item("Package").ToString
                            packageu = rowim.Item("PackageUnit").ToString
                            grossw = rowim.Item("GrossWeight").ToString
                            grosswu = rowim.Item("GrossWeightUnit").ToString
                            quantity = rowim.Item("Quantity").ToString
                            quantityu = rowim.Item("QuantityUnit").ToString
                            netw = rowim.Item("NetWeight").ToString
                            netwu = rowim.Item("NetWeightUnit").ToString
                            shedno = rowim.Item("ShedNo").ToString
                            shipmarks = rowim.Item("ShippingMarks").ToString
                            mbl_noim = rowim.Item("mbl_no").ToString
                            mode_transim = rowim.Item("ModeofTransport").ToString
                            vesselname = rowim.Item("VesselName").ToString
                            consigneename_im = rowim.Item("ConsineeName").ToString
                            consigneectry_im = rowim.Item("ConsineeCountry").ToString
                            Originctry_im = rowim.Item("OriginCountry").ToString
                            dest_ctry = rowim.Item("ConsigmentCountry").ToString
                            If netw = "" Then
                                netw = "0"
                            End If
                            If grossw = "" Then
                                grossw = "0"
                            End If
                            If package = "" Then
                                package = "0"
                            End If
                            If quantity = "" Then
                                quantity = "0"
                            End If
                            SqlConn = Conn.OpenConnection("")
                            Dim SeqNos As String = ""
                            ' tship_dec_no here is the value from the last header row read in the
                            ' loop above.
                            Dim StrSQL3 As String = "Select max(Seq) as seqno from tgds_imp_edi Where ReferenceNo = '" & SqlText(sReferenceNo) & "' and tship_dec_no = '" & SqlText(tship_dec_no) & "' "
                            SeqNos = gen.getSeqNoApp(StrSQL3, "tgds_imp_edi")
                            SQLins = "Insert INTO tgds_imp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, ArrivalDate"
                            SQLins = SQLins & ", ConsineeName, ConsineeCountry, GoodsDesc "
                            SQLins = SQLins & ", Package, PackageUnit, GrossWeight, GrossWeightUnit, NetWeight, NetWeightUnit, Quantity, QuantityUnit, POL, ShedNo, OriginCountry, ConsigmentCountry, LastEntry,bl_no_ex,Seq)values"
                            SQLins = SQLins & "('" & SqlText(sReferenceNo) & "','" & SqlText(tship_dec_no) & "','" & SqlText(bl_no) & "','" & SqlText(mbl_noim) & "','" & SqlText(mode_transim) & "','" & SqlText(vesselname) & "','" & CDate(arrDate).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                            SQLins = SQLins & ",'" & SqlText(consigneename_im) & "','" & SqlText(consigneectry_im) & "','" & SqlText(goodsdesc_im) & "'"
                            SQLins = SQLins & "," & SqlNumber(package) & ",'" & SqlText(packageu) & "'," & SqlNumber(grossw) & ",'" & SqlText(grosswu) & "'," & SqlNumber(netw) & ",'" & SqlText(netwu) & "'," & SqlNumber(quantity) & ",'" & SqlText(quantityu) & "','" & SqlText(pol) & "','" & SqlText(shedno) & "','" & SqlText(Originctry_im) & "','" & SqlText(dest_ctry) & "','N','" & SqlText(bl_noim) & "'," & SqlNumber(SeqNos) & ")"
                            bStatus = Conn.Update_Insert_Delete_Data(SQLins, SqlConn)
                            'tgds_exp_edi
                            Dim strSQL_bl_ex As String
                            ' Selects by reference and bill only, so every export row of the bill
                            ' is copied once for each import row of the outer loop, carrying that
                            ' import row's Seq.
                            strSQL_bl_ex = " Select  * from tship_exp_edi Where Referenceno = '" & SqlText(approval_code) & "' and bl_no_im = '" & SqlText(bl_no) & "'"
                            dt_bl_im = Conn.SelectDataset(strSQL_bl_ex, "tship_exp_edi", SqlConn)
                            row_bl_im = dt_bl_im.Tables("tship_exp_edi")
                            For Each row In row_bl_im.Rows
                                arrDate = row.Item("DepartureDate").ToString
                                package = row.Item("Package").ToString
                                packageu = row.Item("PackageUnit").ToString
                                grossw = row.Item("GrossWeight").ToString
                                grosswu = row.Item("GrossWeightUnit").ToString
                                quantity = row.Item("Quantity").ToString
                                quantityu = row.Item("QuantityUnit").ToString
                                netw = row.Item("NetWeight").ToString
                                netwu = row.Item("NetWeightUnit").ToString
                                shedno = row.Item("ShedNo").ToString
                                mbl_noim = row.Item("mbl_no").ToString
                                mode_transim = row.Item("ModeofTransport").ToString
                                vesselname = row.Item("VesselName").ToString
                                voyage = row.Item("Voyage").ToString
                                consigneename_im = row.Item("ShipperName").ToString
                                consigneectry_im = row.Item("ShipperCountry").ToString
                                Originctry_im = row.Item("PurchaseCountry").ToString
                                dest_ctry = row.Item("DestinationCountry").ToString
                                If netw = "" Then
                                    netw = "0"
                                End If
                                If grossw = "" Then
                                    grossw = "0"
                                End If
                                If package = "" Then
                                    package = "0"
                                End If
                                If quantity = "" Then
                                    quantity = "0"
                                End If
                                SqlConn = Conn.OpenConnection("")
                                SQLins = "Insert INTO tgds_exp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, DepartureDate"
                                SQLins = SQLins & " , ShipperName, ShipperCountry, GoodsDesc"
                                SQLins = SQLins & ", Package, PackageUnit, GrossWeight,GrossWeightUnit , NetWeight, NetWeightUnit, Quantity, QuantityUnit, ShedNo, PurchaseCountry, DestinationCountry, LastEntry, bl_no_im,Seq)values"
                                ' As in the first branch, the export's bl_no and bl_no_im are the
                                ' reverse of the import row's bl_no and bl_no_ex.
                                SQLins = SQLins & "('" & SqlText(sReferenceNo) & "','" & SqlText(tship_dec_no) & "','" & SqlText(bl_noim) & "','" & SqlText(mbl_noim) & "','" & SqlText(mode_transim) & "','" & SqlText(vesselname) & "','" & SqlText(voyage) & "','" & CDate(arrDate).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                                SQLins = SQLins & ",'" & SqlText(consigneename_im) & "','" & SqlText(consigneectry_im) & "','" & SqlText(goodsdesc_im) & "'"
                                SQLins = SQLins & "," & SqlNumber(package) & ",'" & SqlText(packageu) & "'," & SqlNumber(grossw) & ",'" & SqlText(grosswu) & "'," & SqlNumber(netw) & ",'" & SqlText(netwu) & "'," & SqlNumber(quantity) & ",'" & SqlText(quantityu) & "','" & SqlText(shedno) & "','" & SqlText(Originctry_im) & "','" & SqlText(dest_ctry) & "','N','" & SqlText(bl_no) & "'," & SqlNumber(SeqNos) & ")"
                                bStatus = Conn.Update_Insert_Delete_Data(SQLins, SqlConn)
                            Next
                        Next
                    End If
                Next
                Conn.CloseConnection(SqlConn)
            End If
            ' Runs after either branch. The form closes even if some inserts failed.
            sCaseSelect = ""
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without writing anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refills lsSelect. If a reference is entered, it filters on that reference alone; otherwise
    ''' it filters on the departure date range.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sqlstr As String = ""
        Dim str_a As String = ""
        If cbRefno.Text <> "" Then
            sqlstr = sqlstr & " and h.Referenceno = '" & SqlText(cbRefno.Text) & "'"
        Else
            If sqlstr = "" Then
                ' Without a reference, the list is filtered by departure date over whole days,
                ' from dtpArrival at midnight through dtpTo at 23:59:59. Both are written with the
                ' invariant culture.
                sqlstr = sqlstr & " and (d.DepartureDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", CultureInfo.InvariantCulture) & "' and d.DepartureDate <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", CultureInfo.InvariantCulture) & "')"
            End If
        End If
        ' sStr ends inside its WHERE clause, so the filter text starting with " and" is appended
        ' directly.
        str_a = sStr & sqlstr
        SqlConn = Conn.OpenConnection("")
        ' The connection is closed as soon as the DataSet is filled. The rows are read afterwards
        ' from memory.
        sSQLrec = Conn.SelectDataset(str_a, "TGDS", SqlConn)
        dt = sSQLrec.Tables("TGDS")
        Conn.CloseConnection(SqlConn)
        Dim tship_ship As String = ""
        Dim VesselCountry As String = ""
        Dim refno2 As String = ""
        Dim voyage As String = ""
        Dim vessel As String = ""
        Dim progc As String = ""
        Dim ArriT_dt As Date
        Dim ArriT_dt2 As String = ""
        Dim pol As String = ""
        Dim importer As String = ""
        lsSelect.Items.Clear()
        For Each dr In dt.Rows
            refno2 = dr("Referenceno").ToString
            voyage = dr("voyage").ToString
            pol = dr("POL").ToString
            vessel = dr("VesselName").ToString
            ' CDate parses the text with the current culture. A null DepartureDate reads as "" and
            ' makes CDate throw.
            ArriT_dt = CDate(dr("DepartureDate").ToString)
            ' In a custom format, "/" and ":" are replaced by the current culture's date and time
            ' separators, so the text shown depends on the user's culture.
            ArriT_dt2 = ArriT_dt.ToString("dd/MM/yyyy HH:mm:ss")
            progc = dr("ProcessingIndicator").ToString
            importer = dr("ApplicantNameEN").ToString
            ' The column layout matters: lsSelect_Click and btImTransit_Click read the reference
            ' from index 1. Index 3 is always empty here.
            AnyData = New String() {"", refno2, vessel, tship_ship, ArriT_dt2, pol, importer}
            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)
        Next
    End Sub

    ''' <summary>
    ''' Sets the base list query. If sDocReferenceNo is not blank, it fills in the reference and
    ''' lists its rows right away.
    ''' </summary>
    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        lsTransit.Items.Clear()
        cbRefno.SelectedValue = ""
        ' distinct collapses export rows that share these values, so each combination of
        ' reference, voyage, vessel, date, POL and applicant appears once.
        sStr = "Select distinct h.Referenceno,d.voyage, d.VesselName, d.DepartureDate, h.ProcessingIndicator, d.POL, h.ApplicantNameEN From tship_edi h,tship_exp_edi d where h.Referenceno = d.Referenceno "
        If Trim(sDocReferenceNo) <> "" Then
            cbRefno.Text = sDocReferenceNo
            btList_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the list each time it opens, so it reflects the current data. Only references that
    ''' have tship_bl_edi rows and a non-null tship_dec_no are offered.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim str As String = ""
        str = "Select distinct h.Referenceno From tship_edi h,tship_bl_edi d where h.Referenceno = d.Referenceno and h.tship_dec_no is not null order by h.Referenceno"
        Set_Dropdown(str, "Referenceno", cbRefno, "Referenceno", "Referenceno")
    End Sub

    ''' <summary>
    ''' A click with nothing selected is ignored. Otherwise the selected reference from column 1
    ''' reloads lsTransit.
    ''' </summary>
    Private Sub lsSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        If lsSelect.SelectedItems.Count > 0 Then
            Dim ReferenceNo As String = lsSelect.SelectedItems(0).SubItems(1).Text
            Call SetGrid(ReferenceNo)
        End If
    End Sub

    ''' <summary>
    ''' Fills lsTransit with the export rows of ReferenceNo that have a tship_bl_edi row with the
    ''' same ItemNo. Each row also shows the latest exchange rate for its invoice currency. Any
    ''' earlier items and check marks are cleared first.
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)
        Dim str_strSQL As String = ""
        str_strSQL = "Select ex.bl_no,ex.bl_no_im,ex.POL,ex.ShipperName,ex.ShipperCountry,bl.GoodsDescEN,bl.GoodsDescTH,bl.InvoiceValueForeign,bl.InvoiceCurrencyCode,ex.Seq,ex.ItemNo"
        ' Casting ItemNo to int sorts numerically, so "2" comes before "10", where a text sort
        ' would put "10" first. Every ItemNo must convert to int for the query to run.
        str_strSQL = str_strSQL & " from tship_bl_edi bl,tship_exp_edi ex where bl.Referenceno = ex.Referenceno and bl.ItemNo = ex.ItemNo and ex.Referenceno = '" & SqlText(ReferenceNo) & "' order by CAST(ex.ItemNo AS int) "
        ' The connection stays open while the rows are walked, because each row runs its own rate
        ' query. It is closed after the loop.
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(str_strSQL, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        lsTransit.Items.Clear()
        For Each dr In dt.Rows
            Dim ItemNo As String = ""
            Dim bl_noex As String = ""
            Dim bl_noim As String = ""
            Dim POL_im As String = ""
            Dim vesselname As String = ""
            Dim refno As String = ""
            Dim shipname_ex As String = ""
            Dim shipctry_ex As String = ""
            Dim invoice_foreign_im As String = ""
            Dim branchtobath As String = ""
            Dim goodsdesc As String = ""
            Dim goodsdesc_th As String = ""
            Dim extotalcif As String = ""
            Dim invoicecurrecn As String = ""
            Dim exchange_rate As String = ""
            Dim BranchtoBase As String = ""
            Dim Seq As String = ""
            ItemNo = dr("ItemNo").ToString
            bl_noex = dr("bl_no").ToString
            bl_noim = dr("bl_no_im").ToString
            POL_im = dr("POL").ToString
            shipname_ex = dr("ShipperName").ToString
            shipctry_ex = dr("ShipperCountry").ToString
            goodsdesc = dr("GoodsDescEN").ToString
            goodsdesc_th = dr("GoodsDescTH").ToString
            extotalcif = dr("InvoiceValueForeign").ToString
            invoicecurrecn = dr("InvoiceCurrencyCode").ToString
            Seq = dr("Seq").ToString
            Dim row_bl_im1 As New DataSet
            Dim row_bl_im2 As New DataTable
            Dim StrSQL_bl_im As String
            ' Takes the rate row with the latest StartDate for the currency. If there is none, the
            ' rate and base columns stay empty.
            StrSQL_bl_im = " Select top 1 * from tblExchangeRateIM where CurrencyCountryCode = '" & SqlText(invoicecurrecn) & "' order by StartDate desc"
            row_bl_im1 = Conn.SelectDataset(StrSQL_bl_im, "tblExchangeRateIM", SqlConn)
            row_bl_im2 = row_bl_im1.Tables("tblExchangeRateIM")
            For Each row In row_bl_im2.Rows
                exchange_rate = row.Item("BathCurrency").ToString
                BranchtoBase = row.Item("BaseCurrency").ToString
            Next
            ' btImTransit_Click reads these columns by index (1, 2, 3, 4, 9 and 14), so adding or
            ' reordering entries changes what gets imported.
            AnyData = New String() {"", ItemNo, ReferenceNo, bl_noim, bl_noex, goodsdesc_th, POL_im, shipname_ex, shipctry_ex, goodsdesc, extotalcif, invoicecurrecn, exchange_rate, BranchtoBase, Seq}
            wItem = New ListViewItem(AnyData)
            lsTransit.Items.Add(wItem)
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Checks every item so they are all included in the next import.
    ''' </summary>
    Private Sub btSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSel.Click
        For i As Integer = 0 To lsTransit.Items.Count - 1
            lsTransit.Items.Item(i).Checked = True
        Next i
    End Sub

    ''' <summary>
    ''' Unchecks every item. The import button then does nothing until an item is checked again.
    ''' </summary>
    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        For i As Integer = 0 To lsTransit.Items.Count - 1
            lsTransit.Items.Item(i).Checked = False
        Next i
    End Sub

    ''' <summary>
    ''' Clears both lists and the chosen reference, as frmChg1's Clear does.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        ' sReferenceNo is not touched, so after clearing, an import still adds to the reference it
        ' already holds.
        lsSelect.Items.Clear()
        lsTransit.Items.Clear()
        cbRefno.Text = ""
    End Sub

    ''' <summary>
    ''' Doubles every apostrophe so the value stays inside a single-quoted SQL literal. For example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Reads the number in the current culture and writes it in the invariant culture. For example,
    ''' under a culture with a comma decimal separator, "1.234,5" becomes 1234.5. Empty or
    ''' non-numeric text makes Decimal.Parse throw, which is why callers change empty amounts to "0"
    ''' first.
    ''' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        Return Decimal.Parse(Trim(value), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
    End Function
End Class
