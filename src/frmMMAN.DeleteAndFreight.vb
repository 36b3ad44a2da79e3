Imports System.Data.SqlClient
Imports eman.Base.eManBase
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes one bill of lading from the reference in txRefno. The bill, container and freight
    ''' tables are deleted in that order, and all three match on reference_no and bl_no. The BL used
    ''' is whatever txBLNo holds; the list selection is only checked for presence. After the
    ''' deletes, the detail, container and freight inputs are cleared. UpdateSeqNo then runs and the
    ''' grid is rebuilt for the same reference.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        Dim Sql As String = ""
        Dim Sql1 As String = ""

        ' Any selected row passes this check. The value deleted still comes from txBLNo.Text, not
        ' from the selected list item.
        If lsMMAN.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Delete")
            Exit Sub
        End If
        If MessageBox.Show("ต้องการลบ BL No. : " & txBLNo.Text & " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' Nothing is deleted when the user answers No.
            Try
                SqlConn = Conn.OpenConnection("")
                ' The three deletes share one connection with no transaction in view. If a later
                ' delete throws, control jumps to the Catch, which only reports the error. Rows
                ' already removed by earlier deletes stay removed.
                Sql = "Delete From hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
                ' The Boolean results of Update_Insert_Delete_Data are not checked. So Delete
                ' Success depends only on no exception being thrown.
                Conn.Update_Insert_Delete_Data(Sql, SqlConn)
                Sql1 = "Delete From hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(Sql1, SqlConn)
                Dim cmd As New SqlCommand("Delete From hman_freight_det where reference_no = @reference_no and bl_no = @bl_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", txRefno.Text)
                cmd.Parameters.AddWithValue("@bl_no", txBLNo.Text)
                cmd.ExecuteNonQuery()
                MsgBox("Delete Success")
                emptyDetail()
                emptySDetail()
                emptyFgroup()
                ' The order matters. The rows are already gone before UpdateSeqNo runs, and
                ' Set_DataGrid reloads the list afterwards from what remains.
                UpdateSeqNo()
                Set_DataGrid(txRefno.Text)
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                MsgBox("Delete Unsuccess : " & ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        Else

        End If
    End Sub
    ''' <summary>
    ''' Only shows the freight group box. btFClose hides it again.
    ''' </summary>
    Private Sub btFreight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFreight.Click
        gbFreight.Visible = True
    End Sub

    ''' <summary>
    ''' txFSeq decides between insert and update. When it is empty, a new freight row is inserted
    ''' with seq_no 1 and item_no 1. Otherwise the row matching reference, BL and txFSeq is updated.
    ''' Voyage, callsign and arrival date come from the header fields on the form.
    ''' </summary>
    Private Sub btFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFSave.Click
        If txFSeq.Text = "" Then
            Try
                Dim Sql As String = ""
                Dim chk As Boolean = False
                SqlConn = Conn.OpenConnection("")
                Sql = "Insert INTO hman_freight_det(reference_no, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, basic_freight, currency_basic_freight, baf, "
                Sql = Sql & " currency_baf, caf, currency_caf, thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, last_user, last_update, active_status)values"
                ' The arrival date uses the same fixed yyyy-MM-dd HH:mm:ss invariant pattern as
                ' the header save. The stored value therefore does not follow the client culture.
                Sql = Sql & "('" & Replace(txRefno.Text, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(txCallsign.Text, "'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & Replace(txBLNo.Text, "'", "''") & "',1,1,"
                ' Amounts from gen.FormatNumber go into the SQL text without quotes. SQL Server
                ' must read whatever that call returns as a numeric literal. Currency codes are
                ' quoted and have single quotes doubled.
                Sql = Sql & gen.FormatNumber(txFrieght.Text, "2") & ",'" & Replace(cbCurrFrieght.Text, "'", "''") & "'," & gen.FormatNumber(txBasic.Text, "2") & ",'" & Replace(cbCurrBasic.Text, "'", "''") & "'," & gen.FormatNumber(txBAF.Text, "2") & ",'" & Replace(cbCurrBAF.Text, "'", "''") & "'," & gen.FormatNumber(txCAF.Text, "2") & ",'" & Replace(cbCurrCAF.Text, "'", "''") & "',"
                Sql = Sql & gen.FormatNumber(txTHC.Text, "2") & ",'" & Replace(cbCurrTHC.Text, "'", "''") & "'," & gen.FormatNumber(txCY.Text, "2") & ",'" & Replace(cbCurrCY.Text, "'", "''") & "'," & gen.FormatNumber(txCFS.Text, "2") & ",'" & Replace(cbCurrCFS.Text, "'", "''") & "','"
                Sql = Sql & Replace(sLoginUser, "'", "''") & "',getdate(),'Y')"
                ' chk is not tested. The success message and the txFSeq change follow any insert
                ' that did not throw.
                chk = Conn.Update_Insert_Delete_Data(Sql, SqlConn)
                MsgBox("Save Frieght Success")
                Conn.CloseConnection(SqlConn)
                ' Setting txFSeq to "1" matches the seq_no just inserted. The next click on save
                ' then takes the update branch for the same row.
                txFSeq.Text = "1"
            Catch ex As Exception
                MsgBox("Save Frieght Unsuccess : " & ex.ToString)
            End Try
        Else
            Try
                SqlConn = Conn.OpenConnection("")
                ' Parameter @pN is filled from aValue(N). For example, aValue(15) = txRefno.Text
                ' feeds @p15 in the WHERE clause, and aValue(17) = txFSeq.Text feeds seq_no.
                ' Adding or removing a column means keeping the SQL placeholders and the array
                ' order aligned.
                Dim cmd As New SqlCommand("Update hman_freight_det Set total_freight = @p0, currency_total_freight = @p1, basic_freight = @p2, currency_basic_freight = @p3, baf = @p4, currency_baf = @p5, caf = @p6, currency_caf = @p7, " & _
                    "thc_charge = @p8, currency_thc = @p9, cy_charge = @p10, currency_cy = @p11, cfs_charge = @p12, currency_cfs = @p13, last_user = @p14, last_update = getdate() where reference_no = @p15 and bl_no = @p16 and seq_no = @p17", SqlConn)
                Dim aValue() As Object = {gen.FormatNumber(txFrieght.Text, "2"), cbCurrFrieght.Text, gen.FormatNumber(txBasic.Text, "2"), cbCurrBasic.Text, gen.FormatNumber(txBAF.Text, "2"), cbCurrBAF.Text, gen.FormatNumber(txCAF.Text, "2"), cbCurrCAF.Text, _
                    gen.FormatNumber(txTHC.Text, "2"), cbCurrTHC.Text, gen.FormatNumber(txCY.Text, "2"), cbCurrCY.Text, gen.FormatNumber(txCFS.Text, "2"), cbCurrCFS.Text, sLoginUser, txRefno.Text, txBLNo.Text, txFSeq.Text}
                ' Builds the names @p0 to @p17 from the loop index. The array length must equal
                ' the number of placeholders.
                For i As Integer = 0 To aValue.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i.ToString, aValue(i))
                Next
                ' Unlike the insert branch, the number of rows affected is ignored. A txFSeq with
                ' no matching row still reports success.
                cmd.ExecuteNonQuery()
                MsgBox("Save Frieght Success")
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                MsgBox("Save Frieght Unsuccess : " & ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes every freight row for the reference and BL, not only the row numbered in txFSeq.
    ''' </summary>
    Private Sub btFDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFDel.Click
        Dim Sql As String = ""
        Try
            SqlConn = Conn.OpenConnection("")
            Sql = "Delete From hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            MsgBox("Delete Frieght Success")
            Conn.CloseConnection(SqlConn)
            ' Clearing txFSeq makes the next save insert a fresh row.
            txFSeq.Text = ""
        Catch ex As Exception
            MsgBox("Delete Frieght Unsuccess : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
        ' Runs after success and after failure alike. txFSeq is therefore empty in both cases, and
        ' the next save takes the insert path.
        emptyFgroup()
    End Sub

    ''' <summary>
    ''' Each currency combo reloads the full CURRENCY list every time it opens. CURRENCY_CODE serves
    ''' as both the shown text and the value. The six handlers below repeat this for the other
    ''' charge currencies.
    ''' </summary>
    Private Sub cbCurrBAF_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrBAF.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrBAF, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrBAF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrBAF.KeyDown
        DDLshowlist(cbCurrBAF, e)
    End Sub

    Private Sub cbCurrBasic_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrBasic.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrBasic, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrBasic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrBasic.KeyDown
        DDLshowlist(cbCurrBasic, e)
    End Sub

    Private Sub cbCurrCAF_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrCAF.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrCAF, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrCAF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrCAF.KeyDown
        DDLshowlist(cbCurrCAF, e)
    End Sub

    Private Sub cbCurrCFS_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrCFS.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrCFS, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrCFS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrCFS.KeyDown
        DDLshowlist(cbCurrCFS, e)
    End Sub

    Private Sub cbCurrCY_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrCY.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrCY, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrCY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrCY.KeyDown
        DDLshowlist(cbCurrCY, e)
    End Sub

    Private Sub cbCurrFrieght_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrFrieght.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrFrieght, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrFrieght_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrFrieght.KeyDown
        DDLshowlist(cbCurrFrieght, e)
    End Sub

    Private Sub cbCurrTHC_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurrTHC.DropDown
        Dim Sql As String = ""
        Sql = " Select CURRENCY_CODE from CURRENCY "
        Set_Dropdown(Sql, "CURRENCY", cbCurrTHC, "CURRENCY_CODE", "CURRENCY_CODE")
    End Sub

    Private Sub cbCurrTHC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurrTHC.KeyDown
        DDLshowlist(cbCurrTHC, e)
    End Sub

    ''' <summary>
    ''' Clearing txFSeq here also switches btFSave back to inserting, so this method decides the
    ''' next save's branch as well.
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
    ''' Only hides the box. The entered values and txFSeq stay as they are, so reopening shows the
    ''' same data and the same save branch.
    ''' </summary>
    Private Sub btFClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFClose.Click
        gbFreight.Visible = False
    End Sub
End Class
