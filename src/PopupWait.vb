''' <summary>
''' Wait popup of the master forms: shown with Show() before a long download or import and closed
''' with Close() when it ends.
''' </summary>
Public Class PopupWait

    ''' <summary>
    ''' The caller keeps the UI thread busy right after Show(), so the popup paints itself at once.
    ''' </summary>
    Private Sub PopupWait_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.Refresh()
        End If
    End Sub
End Class
