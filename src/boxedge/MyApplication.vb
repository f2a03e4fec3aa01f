Namespace My
    ' Starts the program with frmMain; the compiler supplies the rest of the application.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.boxedge.frmMain
        End Sub
    End Class
End Namespace
