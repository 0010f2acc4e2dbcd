Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.dotnet_term.DotnetTermControl
        End Sub
    End Class
End Namespace
