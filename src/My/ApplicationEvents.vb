Namespace My
    Partial Friend Class MyApplication
        ' A refused login ends the program from MainMenu_Load (Application.Exit); under Mono the run loop
        ' still tries to show the closed main form afterwards, which must not turn the exit into a crash.
        Protected Overrides Sub OnRun()
            Try
                MyBase.OnRun()
            Catch ex As ObjectDisposedException When Not sFlaglog
            End Try
        End Sub
    End Class
End Namespace
