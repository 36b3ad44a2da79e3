' Each handler here answers one menu item's Click by opening one screen as an MDI child of this
' window, using the same four steps: construct a new instance of the target form, call
' CloseAllChildForm, set this window as the form's MdiParent, then show it. A new instance is
' built on every click. Any exception raised inside the Try is shown to the user as its bare
' message text, and the menu stays usable.
Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form

    'Tariff Stats
    Private Sub TariffStatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TariffStatToolStripMenuItem.Click
        ' The form is constructed before Try, so an exception thrown by its constructor is not
        ' shown by this handler's message box.
        Dim frm As New Master_StateCode
        Try
            ' CloseAllChildForm runs before the new form is attached, so the new form is not yet
            ' one of this window's MDI children when it runs.
            CloseAllChildForm()
            ' In Windows Forms, setting MdiParent to a form whose IsMdiContainer is False throws
            ' ArgumentException, which the Catch below reports.
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            ' On failure the new form is not shown, though CloseAllChildForm may already have run.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Company 
    Private Sub ApplicantProfileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplicantProfileToolStripMenuItem.Click
        Dim frm As New Companyconfig
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Car Plate 
    Private Sub CarLicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarLicenseToolStripMenuItem.Click
        Dim frm As New Master_Car
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Province
    Private Sub ProvinceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProvinceToolStripMenuItem.Click
        Dim frm As New Master_Province
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Package Unit
    Private Sub PackUnitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackUnitToolStripMenuItem.Click
        Dim frm As New Master_PackUnit
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Container Size Type
    Private Sub ContainerSizeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerSizeTypeToolStripMenuItem.Click
        Dim frm As New Master_ContSizeType
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub CancelTranshipmentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelTranshipmentToolStripMenuItem.Click
        ' Cancel transhipment uses the same close-attach-show order.
        Dim frm As New frmCancelTranship
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Code : Product
    Private Sub ProductToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductToolStripMenuItem.Click
        Dim frm As New Master_Product
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Code: Issuer
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Dim frm As New Master_Authority
        Try
            CloseAllChildForm()
            frm.MdiParent = Me
            frm.Show()
        Catch ex As Exception
            ' Only ex.Message is shown here, without the exception type or stack trace.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
