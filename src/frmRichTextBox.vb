''' <summary>
''' Edits the text in sGoods: loading fills the box from it, and OK writes the edited text back
''' before closing.
''' </summary>
Public Class frmRichTextBox
    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Only OK saves, so closing the form any other way leaves sGoods unchanged.
        sGoods = rtbGoods.Text
        Me.Close()
    End Sub

    Private Sub frmRichTextBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first leaves the box blank when sGoods is empty.
        rtbGoods.Text = ""
        If sGoods <> "" Then
            rtbGoods.Text = sGoods
        End If
    End Sub
End Class
