Namespace My
    ' The application framework's start: Form1 is the main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FS15_ModmanagerPro.Form1
        End Sub
    End Class
End Namespace
