Imports Xunit
Imports ZenneLin

' Job 1: the start, from MainMenu through the login to mainscreen.
Public Class StartTests
    <Fact>
    Public Sub LoginOpensMainscreen()
        App.Start()
        Dim title = UI.RunGet(Function() App.Main.Text)
        Assert.Contains("ZenneLin", title)
        Assert.Contains("Database = ZenneLin", title)
        Assert.True(App.ChildrenAtStart.Any(Function(f) TypeOf f Is mainscreen))
    End Sub
End Class
