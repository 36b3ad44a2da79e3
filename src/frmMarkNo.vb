''' <summary>
''' Edits the shared sMark text: loading it fills rtbMark from sMark, and OK writes the box back
''' before closing.
''' </summary>
Public Class frmMarkNo

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click

        sMark = rtbMark.Text
        Me.Close()
    End Sub

    Private Sub frmMarkNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        rtbMark.Text = ""

        If sMark <> "" Then
            rtbMark.Text = sMark
        End If

    End Sub

End Class
