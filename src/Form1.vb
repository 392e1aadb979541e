''' <summary>
''' The main window. On the first run, with no settings file yet, the welcome dialog comes first
''' and then the settings.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' The settings file, in a folder of its own under the user's application data; savesettings
    ''' makes the folder.
    ''' </summary>
    Public Shared sSettingsFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "FS15-ModmanagerPro", "settings.xml")

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not IO.File.Exists(sSettingsFile) Then
            ' Cancel on the welcome dialog ends the program.
            If welcome.ShowDialog() <> DialogResult.OK Then
                Me.Close()
                Return
            End If
            Settings.ShowDialog()
        End If
    End Sub

    Private Sub mnuSettings_Click(sender As Object, e As EventArgs) Handles mnuSettings.Click
        Settings.ShowDialog()
    End Sub

    Private Sub mnuSavegames_Click(sender As Object, e As EventArgs) Handles mnuSavegames.Click
        savegameviewer.ShowDialog()
    End Sub

    Private Sub mnuWelcome_Click(sender As Object, e As EventArgs) Handles mnuWelcome.Click
        welcome.ShowDialog()
    End Sub
End Class
