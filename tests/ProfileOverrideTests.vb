Imports FS15_ModmanagerPro

<Collection("Program")>
Public Class ProfileOverrideTests
    ''' <summary>
    ''' The main window over a repository of one mod, with the cell of profile Farm1 selected.
    ''' </summary>
    Private Function MainWindow(ByRef sGameSettings As String) As Form1
        Dim sRepo As String = NewTempFolder()
        MakeZip(Path.Combine(sRepo, "FarmTractor.zip"), "modDesc.xml", ModDesc("Farm Tractor", ""))
        Dim sGame As String = Nothing
        Dim f As Form1 = MainWindowOver(sRepo, sGame)
        sGameSettings = Path.Combine(sGame, "gameSettings.xml")
        ' mnuActivate needs a selected cell in a profile column, at index 2 or later; setting
        ' CurrentCell selects it.
        f.dgvMods.CurrentCell = f.dgvMods.Rows(0).Cells("Farm1")
        Return f
    End Function

    <Fact>
    Public Sub ActivatingWritesTheOverrideKeepsABackupAndShowsTheProfile()
        Dim sGameSettings As String = Nothing
        Using f As Form1 = MainWindow(sGameSettings)
            Dim sBefore As String = File.ReadAllText(sGameSettings)
            ' The copied gameSettings.xml names no profile before activation.
            Assert.Equal("Active profile: none", f.lblActiveProfile.Text)
            f.mnuActivate.PerformClick()
            ' The expected path is joined with a backslash, as it is written into the file.
            Dim sProfile As String = Path.Combine(Path.GetDirectoryName(sGameSettings), "mods", "profiles") & "\Farm1"
            Assert.Contains("<modsDirectoryOverride active=""True"" directory=""" & sProfile & """ />", File.ReadAllText(sGameSettings))
            ' Activation keeps the rest of gameSettings.xml, here the player element.
            Assert.Contains("<player name=""Player"" />", File.ReadAllText(sGameSettings))
            ' The .bak beside gameSettings.xml holds its content from before activation.
            Assert.Equal(sBefore, File.ReadAllText(Path.ChangeExtension(sGameSettings, ".bak")))
            Assert.Equal("Active profile: Farm1", f.lblActiveProfile.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TurningTheOverrideOffShowsNoActiveProfile()
        Dim sGameSettings As String = Nothing
        Using f As Form1 = MainWindow(sGameSettings)
            f.mnuActivate.PerformClick()
            f.mnuReset.PerformClick()
            ' Reset turns the override off and points it at C:\Temp.
            Assert.Contains("<modsDirectoryOverride active=""False"" directory=""C:\Temp"" />", File.ReadAllText(sGameSettings))
            Assert.Equal("Active profile: none", f.lblActiveProfile.Text)
            ' A missing gameSettings.xml shows no active profile either.
            f.mnuActivate.PerformClick()
            File.Delete(sGameSettings)
            ' With gameSettings.xml gone, readActiveConfiguration gives "-1", which shows as none.
            f.loadModList()
            Assert.Equal("Active profile: none", f.lblActiveProfile.Text)
        End Using
    End Sub
End Class
