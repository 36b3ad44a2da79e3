' Copies the import-side bill of lading, transport, package, quantity and weight fields onto the
' export side, then fills the export shipper from the tship_imp_edi row. The weight-unit combo
' boxes are checked with ValidateWT when focus leaves them. Shipping marks go out through sMark
' around the frmMarkNo dialog.
Partial Public Class frmDetailItem
    Inherits System.Windows.Forms.Form

    Private Sub btCopy_Click(sender As System.Object, e As System.EventArgs) Handles btCopy.Click
        txBLNo_ex.Text = txBLNo_im.Text
        txMbl_ex.Text = txMbl_im.Text
        cbModTran_ex.Text = cbModTran_im.Text
        ' The export POL takes the import POD value rather than a same-named import field.
        txPOL_ex.Text = txPOD_im.Text
        cbShed_ex.Text = cbShed_im.Text
        txPackage_ex.Text = txPackage_im.Text
        cbPUnit_ex.Text = cbPUnit_im.Text
        txQty_ex.Text = txQty_im.Text
        cbQUnit_ex.Text = cbQUnit_im.Text
        txGross_ex.Text = txGross_im.Text
        cbGUnit_ex.Text = cbGUnit_im.Text
        txNet_ex.Text = txNet_im.Text
        cbNUnit_ex.Text = cbNUnit_im.Text

        Dim DsTmp = New DataSet
        Dim DtTmp = New DataTable
        Dim Stm As String = ""
        Dim drTmp As Object

        ' Matches on the old import BL number, not the current text, with apostrophes doubled to
        ' keep the literals intact.
        Stm = " Select * from tship_imp_edi where ReferenceNo = '" & Replace(sReferenceNo, "'", "''") & "' " _
            & " and ItemNo = '" & Replace(sItemNo, "'", "''") & "' and bl_no = '" & Replace(txBLNo_im_old.Text, "'", "''") & "'"
        DsTmp = Conn.SelectDataset(Stm, "tship_imp_edi", SqlConn)
        DtTmp = DsTmp.Tables("tship_imp_edi")
        ' With no matching row, the shipper fields keep their values; with several rows, the last
        ' row wins.
        For Each drTmp In DtTmp.Rows
            txShipperCode.Text = drTmp("ShipperCode").ToString
            txShipper_ex.Text = drTmp("ShipperName").ToString
            cbShipCn_ex.Text = drTmp("ShipperCountry").ToString
        Next
    End Sub

    Private Sub cbGUnit_ex_Leave(sender As System.Object, e As System.EventArgs) Handles cbGUnit_ex.Leave
        ' An empty unit is accepted without lookup; only non-blank text is validated.
        If Trim(cbGUnit_ex.Text) <> "" Then
            If ValidateWT(cbGUnit_ex.Text) Then
            Else
                MessageBox.Show("ไม่พบ Gross Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                ' An unknown unit is cleared and SelectAgain is called on the same box, so the
                ' user cannot leave a bad value in place.
                cbGUnit_ex.Text = "" : SelectAgain(cbGUnit_ex)
            End If
        Else
        End If
    End Sub

    Private Sub cbGUnit_im_Leave(sender As System.Object, e As System.EventArgs) Handles cbGUnit_im.Leave
        If Trim(cbGUnit_im.Text) <> "" Then
            If ValidateWT(cbGUnit_im.Text) Then
            Else
                MessageBox.Show("ไม่พบ Gross Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbGUnit_im.Text = "" : SelectAgain(cbGUnit_im)
            End If
        Else
        End If
    End Sub

    Private Sub cbNUnit_ex_Leave(sender As System.Object, e As System.EventArgs) Handles cbNUnit_ex.Leave
        If Trim(cbNUnit_ex.Text) <> "" Then
            If ValidateWT(cbNUnit_ex.Text) Then
            Else
                MessageBox.Show("ไม่พบ Net Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbNUnit_ex.Text = "" : SelectAgain(cbNUnit_ex)
            End If
        Else
        End If
    End Sub

    Private Sub cbNUnit_im_Leave(sender As System.Object, e As System.EventArgs) Handles cbNUnit_im.Leave
        If Trim(cbNUnit_im.Text) <> "" Then
            If ValidateWT(cbNUnit_im.Text) Then
            Else
                MessageBox.Show("ไม่พบ Net Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbNUnit_im.Text = "" : SelectAgain(cbNUnit_im)
            End If
        Else
        End If
    End Sub

    Private Sub btMark_Click(sender As System.Object, e As System.EventArgs) Handles btMark.Click
        sMark = txShipMarks_im.Text
        frmMarkNo.ShowDialog()
        ' After the dialog, whatever sMark holds is cut to its first 512 characters; shorter text
        ' passes through whole.
        txShipMarks_im.Text = Mid(sMark, 1, 512)
    End Sub

End Class
