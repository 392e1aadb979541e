Imports System.Globalization
Imports Microsoft.Win32
Imports FS15_ModmanagerPro

''' <summary>
''' Every test class joins the Program collection, so these tests run one at a time and do not
''' overlap on the shared settings path, the registry, TEMP or the culture.
''' </summary>
<Collection("Program")>
Public Class FirstRunTests
    <Fact>
    Public Sub SettingsDialogSavesOnOkAndShowsTheSavedSettings()
        ' The fresh temp folder has no FS15-ModmanagerPro subfolder yet, so a passing save shows
        ' that saving makes that folder itself.
        Form1.sSettingsFile = Path.Combine(NewTempFolder(), "FS15-ModmanagerPro", "settings.xml")
        Using f As New Settings()
            f.Show()
            f.txtConfigFile.Text = "/docs/gameSettings.xml"
            f.txtModRepo.Text = "/repo"
            f.txtGameExecutable.Text = "/game/FarmingSimulator2015.exe"
            f.cbGameControl.Checked = True
            f.OK_Button.PerformClick()
        End Using
        ' readsettings gives the values in the order game xml, repository, game exe, controller
        ' reminder, with the checked box stored as the text "True".
        Assert.Equal({"/docs/gameSettings.xml", "/repo", "/game/FarmingSimulator2015.exe", "True"}, XMLSettings.readsettings())
        ' A second dialog, opened over the file just written, is expected to show the saved values
        ' rather than empty fields.
        Using f As New Settings()
            f.Show()
            Assert.Equal("/repo", f.txtModRepo.Text)
            Assert.True(f.cbGameControl.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub SavegameViewerListsSavegamesWithTheirMapsAndTheProfiles()
        Dim sDocs As String = CopyOfDocuments()
        ' savegame3 is made empty, and is expected to list last as "ZZZ_No Map - savegame3" after
        ' the savegames that name their maps.
        Directory.CreateDirectory(Path.Combine(sDocs, "my games", "FarmingSimulator2015", "savegame3"))
        ' The Personal value is pointed at the copy only for this test; the Finally block restores
        ' it, or deletes it if there was none before.
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
            Dim oldValue As Object = key.GetValue("Personal")
            key.SetValue("Personal", sDocs)
            Try
                Using f As New savegameviewer()
                    f.Show()
                    Assert.Equal({"Hillside -savegame2", "Westbridge -savegame1", "ZZZ_No Map - savegame3"}, f.ComboBox2.Items.Cast(Of String)())
                    ' The profile names are compared sorted, so their order in the box does not
                    ' matter.
                    Assert.Equal({"Farm1", "Farm2"}, f.ComboBox3.Items.Cast(Of String)().OrderBy(Function(s) s))
                    ' The chosen savegame is kept by its folder name.
                    AnswerMessageBox(Sub() f.ComboBox2.SelectedIndex = 1)
                    ' The choice is kept by folder name, so index 1 in the sorted list,
                    ' "Westbridge -savegame1", is stored as "savegame1".
                    Assert.Equal("savegame1", Global.FS15_ModmanagerPro.My.MySettings.Default.SaveGame)
                End Using
                ' Without a profiles folder the viewer still opens.
                Directory.Delete(Path.Combine(sDocs, "my games", "FarmingSimulator2015", "mods", "profiles"), True)
                Using f As New savegameviewer()
                    f.Show()
                    Assert.True(f.Visible)
                    Assert.Empty(f.ComboBox3.Items)
                End Using
            Finally
                If oldValue Is Nothing Then key.DeleteValue("Personal") Else key.SetValue("Personal", oldValue)
            End Try
        End Using
    End Sub

    <Theory>
    <InlineData("de-DE", "Du benutzt")>
    <InlineData("es-ES", "Esta parece")>
    <InlineData("de-AT", "This seems")>
    Public Sub WelcomeTextIsInTheUsersLanguage(sCulture As String, sStart As String)
        Dim ciBefore As CultureInfo = CultureInfo.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(sCulture)
        Try
            Using f As New welcome()
                f.Show()
                Assert.StartsWith(sStart, f.TextBox1.Text)
            End Using
        Finally
            ' The culture is restored in Finally so a failed assert leaves the next test in the
            ' collection its own culture.
            Threading.Thread.CurrentThread.CurrentCulture = ciBefore
        End Try
    End Sub
End Class
