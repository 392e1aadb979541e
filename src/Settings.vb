''' <summary>
''' Edits four settings (a config XML path, a mod folder, a game executable path and a checkbox
''' flag) and persists them through XMLSettings. On load it fills the controls from
''' XMLSettings.readsettings, but only when the file named by Form1.sSettingsFile exists. OK saves
''' and closes with DialogResult.OK, while Cancel closes without saving. The two file-browse buttons
''' share OpenFileDialog1, so each one reconfigures it before showing it.
''' </summary>
Public Class Settings
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        saveThisSettings()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub saveThisSettings()
        ' The checkbox is passed as Boolean.ToString, so it is stored as "True" or "False", the
        ' text Settings_Load compares against. A failed save only shows a message, and
        ' OK_Button_Click still returns DialogResult.OK.
        If XMLSettings.savesettings(txtConfigFile.Text, txtModRepo.Text, txtGameExecutable.Text, cbGameControl.Checked.ToString()) = False Then
            MsgBox("Failed to save the settings!")
        End If
    End Sub
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles Me.Load
        If IO.File.Exists(Form1.sSettingsFile) Then
            ' Entries are read by position (0 config file, 1 mod folder, 2 executable, 3 flag),
            ' matching the argument order of savesettings.
            Dim s() As String = XMLSettings.readsettings
            txtConfigFile.Text = s(0)
            txtModRepo.Text = s(1)
            txtGameExecutable.Text = s(2)
            ' Any exception reading s(3), such as a three-entry array, is swallowed and leaves the
            ' checkbox as designed.
            Try
                If s(3) = "True" Then
                    cbGameControl.Checked = True
                Else
                    cbGameControl.Checked = False
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btnOFDSettings_Click(sender As Object, e As EventArgs) Handles btnOFDSettings.Click
        Dim strStartPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\my games\FarmingSimulator2015"

        ' Every property is reset here because btnOFDExecutable_Click reuses this dialog and
        ' leaves its exe filter and file name behind.
        With OpenFileDialog1
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "xml"
            .Filter = "xml files (*.xml)|*.xml"
            .FileName = "gameSettings.xml"
            .InitialDirectory = strStartPath
        End With
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtConfigFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnFBModrepo_Click(sender As Object, e As EventArgs) Handles btnFBModrepo.Click
        Dim strStartpath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\my games\FarmingSimulator2015"
        FolderBrowserDialog1.SelectedPath = strStartpath
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            txtModRepo.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnOFDExecutable_Click(sender As Object, e As EventArgs) Handles btnOFDExecutable.Click
        Dim strStartPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)

        With OpenFileDialog1
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "exe"
            .Filter = "executable files (*.exe)|*.exe"
            .FileName = "FarmingSimulator2015.exe"
            .InitialDirectory = strStartPath
        End With
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtGameExecutable.Text = OpenFileDialog1.FileName
        End If
    End Sub
End Class
