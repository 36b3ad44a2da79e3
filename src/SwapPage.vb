''' <summary>
''' Type whose Load handler is empty, so loading runs no added code.
''' </summary>
Public NotInheritable Class SwapPage


    Private Sub SwapPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
