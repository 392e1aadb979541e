Imports FS15_ModmanagerPro

<Collection("Program")>
Public Class ModListTests
    ''' <summary>
    ''' A repository with a mod, a map and a script zip, a zip that is no mod, and an unpacked
    ''' folder.
    ''' </summary>
    Private Function Repository() As String
        Dim sRepo As String = NewTempFolder()
        ' storeItems makes this zip a mod, maps makes the next a map, and the one with neither a
        ' script; Photos.zip has no modDesc.xml and is no mod.
        MakeZip(Path.Combine(sRepo, "FarmTractor.zip"), "modDesc.xml", ModDesc("Farm Tractor", "<storeItems><storeItem xmlFilename=""t.xml"" /></storeItems>"))
        MakeZip(Path.Combine(sRepo, "HillsideMap.zip"), "modDesc.xml", ModDesc("Hillside", "<maps><map id=""Hillside"" /></maps><storeItems />"))
        MakeZip(Path.Combine(sRepo, "AutoPilot.zip"), "modDesc.xml", ModDesc("Auto Pilot", ""))
        MakeZip(Path.Combine(sRepo, "Photos.zip"), "photo.txt", "no mod")
        ' fillModList lists every folder of the repository as "folder", whatever it holds.
        Directory.CreateDirectory(Path.Combine(sRepo, "BigBarn"))
        File.WriteAllText(Path.Combine(sRepo, "BigBarn", "modDesc.xml"), ModDesc("Big Barn", ""))
        Return sRepo
    End Function

    Private Function Ticks(ByVal f As Form1, ByVal sProfile As String) As String()
        ' The names of the rows ticked in a profile column, sorted so tests can compare them as
        ' arrays.
        Return f.dgvMods.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CBool(r.Cells(sProfile).Value)).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub ListShowsEachModWithItsTypeAgainstEachProfile()
        Using f As Form1 = MainWindowOver(Repository())
            Dim types = f.dgvMods.Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(1).Value))
            ' Four rows: the zip without modDesc.xml is left out, the folder is in.
            Assert.Equal(4, types.Count)
            Assert.Equal("mod", types("FarmTractor.zip"))
            Assert.Equal("map", types("HillsideMap.zip"))
            Assert.Equal("script", types("AutoPilot.zip"))
            Assert.Equal("folder", types("BigBarn"))
            ' The key sorts Mod and Type as "" and OrderBy is stable, so they keep their order
            ' before Farm1 and Farm2, the profiles of the copied documents.
            Assert.Equal({"Mod", "Type", "Farm1", "Farm2"}, f.dgvMods.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).OrderBy(Function(s) If(s.StartsWith("Farm"), s, "")))
            ' A profile that holds a link to a mod shows it ticked.
            f.linkMod("Farm1", "BigBarn", True)
            ' linkMod does not touch the grid, so the list is reloaded to show the new tick.
            f.loadModList()
            Assert.Equal({"BigBarn"}, Ticks(f, "Farm1"))
            Assert.Empty(Ticks(f, "Farm2"))
        End Using
    End Sub

    <Fact>
    Public Sub TickingACellLinksTheModAndUntickingRemovesOnlyTheLink()
        Dim sRepo As String = Repository()
        Dim sGame As String = Nothing
        Using f As Form1 = MainWindowOver(sRepo, sGame)
            For Each sMod As String In {"FarmTractor.zip", "BigBarn"}
                Dim row As DataGridViewRow = f.dgvMods.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = sMod)
                Dim sLink As String = Path.Combine(sGame, "mods", "profiles", "Farm2", sMod)
                ' Setting the value fires CellValueChanged, which calls linkMod and then writes
                ' back whether the link exists.
                row.Cells("Farm2").Value = True
                ' The ReparsePoint attribute shows a symbolic link rather than a copy.
                Assert.True((File.GetAttributes(sLink) And FileAttributes.ReparsePoint) <> 0)
                ' The link must reach its target: a folder link shows modDesc.xml, a zip link has
                ' a length.
                Assert.True(File.Exists(Path.Combine(sLink, "modDesc.xml")) OrElse New FileInfo(sLink).Length > 0)
                row.Cells("Farm2").Value = False
                Assert.False(File.Exists(sLink) OrElse Directory.Exists(sLink))
                ' Unticking deletes only the link; the repository's mod is still there.
                Assert.True(File.Exists(Path.Combine(sRepo, sMod)) OrElse File.Exists(Path.Combine(sRepo, sMod, "modDesc.xml")))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub NewProfileTakesTheLinksOfAProfileOrTheModsOfASavegame()
        Using f As Form1 = MainWindowOver(Repository())
            f.linkMod("Farm1", "FarmTractor.zip", True)
            f.linkMod("Farm1", "HillsideMap.zip", True)
            ' Copy takes the entries of Farm1 by name, so it gets the same two links.
            f.makeProfile("Copy", "Farm1", "")
            ' Each modName in savegame1's careerSavegame.xml is tried as a zip and as a folder,
            ' and only names found in the repository are linked, which gives the two expected
            ' below.
            f.makeProfile("Career", "", "savegame1")
            ' With neither source the profile folder is still made and shows as a column with no
            ' ticks.
            f.makeProfile("Empty", "", "")
            Assert.Equal({"FarmTractor.zip", "HillsideMap.zip"}, Ticks(f, "Copy"))
            Assert.Equal({"BigBarn", "FarmTractor.zip"}, Ticks(f, "Career"))
            Assert.Empty(Ticks(f, "Empty"))
        End Using
    End Sub
End Class
