' Runs the copy, delete and freight-charge actions of the bill-of-lading form against the SQL
' Server tables hman_bl_edi, hman_cont_det and hman_freight_det, with rows picked by txRefno and
' txBLNo. Each database action opens the shared SqlConn through Conn.OpenConnection, runs its
' statements and closes it with Conn.CloseConnection. The freight panel gbFreight is shown by
' btFreight and hidden by btFClose. Inside it, btFSave inserts or updates depending on txFSeq,
' which btFDel and emptyFgroup clear. Each currency combo box reloads its list from the CURRENCY
' table when it drops down and passes key presses to DDLshowlist.
Imports System.Data.SqlClient
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a selected row in lsMMAN, then blanks only the bill numbers and the four status
    ''' fields; every other field keeps the values of the bill that was loaded.
    ''' </summary>
    Private Sub btCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopy.Click
        If lsMMAN.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Copy")
            Exit Sub
        End If

        txBLNo.Text = ""
        txBLNo_old.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""

    End Sub
    ''' <summary>
    ''' Needs a selected row and a Yes answer, then deletes the header, container and freight rows
    ''' for txRefno and txBLNo, clears the detail and freight fields, calls UpdateSeqNo and reloads
    ''' the grid for the same reference number.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        If lsMMAN.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Delete")
            Exit Sub
        Else
            ' A No answer goes to the empty Else branch, so nothing is deleted or cleared.
            If MessageBox.Show("ต้องการลบ BL No. : " & txBLNo.Text & " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim sqlstr As String
                Dim sqlstr_cont As String
                Try

                    SqlConn = Conn.OpenConnection("")
                    ' Single quotes are doubled so a value keeps to its SQL literal, e.g.
                    ' reference AB'1 is written as 'AB''1'.
                    sqlstr = "Delete From hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sqlstr, SqlConn)

                    ' Container and freight rows are removed after the bill header, with the same
                    ' reference_no and bl_no filter.
                    sqlstr_cont = "Delete From hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sqlstr_cont, SqlConn)
                    ' The freight delete binds the raw text as parameters, so it needs no quote
                    ' doubling but matches the same reference_no and bl_no as the two deletes
                    ' above.
                    Dim cmd As New SqlCommand("Delete From hman_freight_det where reference_no = @reference_no and bl_no = @bl_no", SqlConn)
                    cmd.Parameters.AddWithValue("@reference_no", txRefno.Text)
                    cmd.Parameters.AddWithValue("@bl_no", txBLNo.Text)
                    cmd.ExecuteNonQuery()


                    ' The message and the resets are reached only if none of the three deletes
                    ' threw.
                    MsgBox("Delete Success")
                    ' The fields are cleared before Set_DataGrid reloads the list for
                    ' txRefno.Text.
                    Call emptyDetail()
                    Call emptySDetail()
                    Call emptyFgroup()
                    Call UpdateSeqNo()
                    Call Set_DataGrid(txRefno.Text)


                    ' The connection is closed on the success path here and again in the Catch, so
                    ' both outcomes release it.
                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    MsgBox("Delete Unsuccess : " & ex.ToString)
                    Conn.CloseConnection(SqlConn)
                End Try

            Else

            End If

        End If
    End Sub
    ''' <summary>
    ''' Only shows the panel, with whatever values the freight fields already hold.
    ''' </summary>
    Private Sub btFreight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFreight.Click
        gbFreight.Visible = True

    End Sub
    ''' <summary>
    ''' Inserts while txFSeq is empty. After a successful insert it is set to "1", so further
    ''' clicks update the stored line until btFDel_Click or another bill's load (emptyFgroup)
    ''' clears it.
    ''' </summary>
    Private Sub btFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFSave.Click
        Dim sqlstr As String
        Dim Inserted_Result As Boolean
        If txFSeq.Text = "" Then
            Try
                sqlstr = ""
                Inserted_Result = False
                SqlConn = Conn.OpenConnection("")

                ' The insert always writes seq_no 1 and item_no 1. This matches the "1" later put
                ' in txFSeq, which the update then uses as its seq_no key.
                sqlstr = "Insert INTO hman_freight_det(reference_no, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, basic_freight, currency_basic_freight, baf,  "
                sqlstr &= "currency_baf, caf, currency_caf, thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, last_user, last_update, active_status)values"
                ' The arrival date is formatted with the invariant culture, so the literal keeps
                ' the same digits and separators whatever the user's regional settings are.
                sqlstr &= "('" & Replace(txRefno.Text, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(txCallsign.Text, "'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & Replace(txBLNo.Text, "'", "''") & "',1,1,"
                ' Amounts pass through gen.FormatNumber with "2" and are placed unquoted as
                ' numeric literals. Currency codes are quoted strings.
                sqlstr &= gen.FormatNumber(txFrieght.Text, "2") & ",'" & Replace(cbCurrFrieght.Text, "'", "''") & "'," & gen.FormatNumber(txBasic.Text, "2") & ",'" & Replace(cbCurrBasic.Text, "'", "''") & "',"
                sqlstr &= gen.FormatNumber(txBAF.Text, "2") & ",'" & Replace(cbCurrBAF.Text, "'", "''") & "'," & gen.FormatNumber(txCAF.Text, "2") & ",'" & Replace(cbCurrCAF.Text, "'", "''") & "',"
                sqlstr &= gen.FormatNumber(txTHC.Text, "2") & ",'" & Replace(cbCurrTHC.Text, "'", "''") & "'," & gen.FormatNumber(txCY.Text, "2") & ",'" & Replace(cbCurrCY.Text, "'", "''") & "',"
                sqlstr &= gen.FormatNumber(txCFS.Text, "2") & ",'" & Replace(cbCurrCFS.Text, "'", "''") & "','"
                ' last_update comes from the server clock through getdate(), and new rows start
                ' with active_status 'Y'.
                sqlstr &= sLoginUser & "',getdate(),'Y')"

                Inserted_Result = Conn.Update_Insert_Delete_Data(sqlstr, SqlConn)
                MsgBox("Save Frieght Success")
                Conn.CloseConnection(SqlConn)

                ' txFSeq is set only when the insert did not throw, so after a failed insert the
                ' next click tries to insert again.
                txFSeq.Text = "1"
            Catch ex As Exception
                MsgBox("Save Frieght Unsuccess : " & ex.ToString)
            End Try
        Else
            Try
                SqlConn = Conn.OpenConnection("")
                ' The update changes only the amounts, currencies, last_user and last_update.
                ' Voyage, callsign and arrival date stay as first inserted, and reference_no,
                ' bl_no and seq_no pick the row.
                Dim cmd As New SqlCommand("Update hman_freight_det Set total_freight = @p0, currency_total_freight = @p1, basic_freight = @p2, currency_basic_freight = @p3, baf = @p4, currency_baf = @p5, caf = @p6, currency_caf = @p7, " & _
                    "thc_charge = @p8, currency_thc = @p9, cy_charge = @p10, currency_cy = @p11, cfs_charge = @p12, currency_cfs = @p13, last_user = @p14, last_update = getdate() where reference_no = @p15 and bl_no = @p16 and seq_no = @p17", SqlConn)
                ' Position i in this array binds @p i. Items 0 to 13 are the seven amount and
                ' currency pairs, 14 is the user, and 15 to 17 are the key. Adding or moving an
                ' item shifts every later binding.
                Dim aValue() As Object = {gen.FormatNumber(txFrieght.Text, "2"), cbCurrFrieght.Text, gen.FormatNumber(txBasic.Text, "2"), cbCurrBasic.Text, gen.FormatNumber(txBAF.Text, "2"), cbCurrBAF.Text, gen.FormatNumber(txCAF.Text, "2"), cbCurrCAF.Text, _
                    gen.FormatNumber(txTHC.Text, "2"), cbCurrTHC.Text, gen.FormatNumber(txCY.Text, "2"), cbCurrCY.Text, gen.FormatNumber(txCFS.Text, "2"), cbCurrCFS.Text, sLoginUser, txRefno.Text, txBLNo.Text, txFSeq.Text}
                For i As Integer = 0 To aValue.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i.ToString, aValue(i))
                Next
                cmd.ExecuteNonQuery()
                MsgBox("Save Frieght Success")
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                MsgBox("Save Frieght Unsuccess : " & ex.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes every freight row for the reference and bill, whatever its seq_no, then resets the
    ''' panel so the next save inserts.
    ''' </summary>
    Private Sub btFDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFDel.Click
        Dim sqlstr As String
        Try

            SqlConn = Conn.OpenConnection("")
            sqlstr = "Delete From hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(sqlstr, SqlConn)

            MsgBox("Delete Frieght Success")

            Conn.CloseConnection(SqlConn)
            ' Because this sits inside the Try, it is skipped if the delete throws. emptyFgroup
            ' below clears txFSeq either way.
            txFSeq.Text = ""

        Catch ex As Exception
            MsgBox("Delete Frieght Unsuccess : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

        ' Runs after both the success and failure paths, so the panel is blanked and put back into
        ' insert mode even when the delete failed.
        Call emptyFgroup()
    End Sub

    ''' <summary>
    ''' The CURRENCY table is queried each time the list opens, so codes added to it show up without
    ''' reopening the form. The seven currency combo boxes use identical handler pairs that differ
    ''' only in the target control.
    ''' </summary>
    Private Sub cbCurrBAF_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrBAF.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrBAF, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    ''' <summary>
    ''' Passes the combo box and the raw key event to DDLshowlist, the same way for all seven
    ''' currency fields.
    ''' </summary>
    Private Sub cbCurrBAF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrBAF.KeyDown
        Call DDLshowlist(cbCurrBAF, e)
    End Sub

    Private Sub cbCurrBasic_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrBasic.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrBasic, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrBasic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrBasic.KeyDown
        Call DDLshowlist(cbCurrBasic, e)
    End Sub

    Private Sub cbCurrCAF_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrCAF.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrCAF, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrCAF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrCAF.KeyDown
        Call DDLshowlist(cbCurrCAF, e)
    End Sub

    Private Sub cbCurrCFS_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrCFS.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrCFS, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrCFS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrCFS.KeyDown
        Call DDLshowlist(cbCurrCFS, e)
    End Sub

    Private Sub cbCurrCY_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrCY.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrCY, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrCY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrCY.KeyDown
        Call DDLshowlist(cbCurrCY, e)
    End Sub

    Private Sub cbCurrFrieght_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrFrieght.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrFrieght, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrFrieght_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrFrieght.KeyDown
        Call DDLshowlist(cbCurrFrieght, e)
    End Sub
    Private Sub cbCurrTHC_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrTHC.DropDown
        Dim sqlstr As String = ""
        sqlstr = " Select CURRENCY_CODE from CURRENCY "
        Call Set_Dropdown(sqlstr, "CURRENCY", cbCurrTHC, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrTHC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrTHC.KeyDown
        Call DDLshowlist(cbCurrTHC, e)
    End Sub

    ''' <summary>
    ''' Clears amounts, currencies and txFSeq; a bill's load sets txFSeq again when it has a freight row.
    ''' </summary>
    Private Sub emptyFgroup()
        txFSeq.Text = ""
        txFrieght.Text = ""
        txBasic.Text = ""
        txBAF.Text = ""
        txCAF.Text = ""
        txTHC.Text = ""
        txCY.Text = ""
        txCFS.Text = ""
        cbCurrFrieght.Text = ""
        cbCurrBasic.Text = ""
        cbCurrBAF.Text = ""
        cbCurrCAF.Text = ""
        cbCurrTHC.Text = ""
        cbCurrCY.Text = ""
        cbCurrCFS.Text = ""
    End Sub
    ''' <summary>
    ''' Only hides the panel. The freight fields keep their values and show them again on the next
    ''' btFreight click.
    ''' </summary>
    Private Sub btFClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFClose.Click
        gbFreight.Visible = False
    End Sub


End Class
