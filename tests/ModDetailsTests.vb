Imports FS15_ModmanagerPro

<Collection("Program")>
Public Class ModDetailsTests
    ''' <summary>
    ''' The icon names store.dds, which each mod below holds beside its modDesc.xml.
    ''' </summary>
    Private Const sIcon As String = "<iconFilename>store.dds</iconFilename>"

    <Fact>
    Public Sub ZipModShowsItsDetailsAndPreviewImages()
        Dim sRepo As String = NewTempFolder()
        ' MakeZip takes name and content in pairs, so this zip holds modDesc.xml and two 8 by 8
        ' DDS images.
        MakeZip(Path.Combine(sRepo, "FarmTractor.zip"), "modDesc.xml", ModDesc("Farm Tractor", sIcon), "store.dds", Dds(), "store_b.dds", Dds())
        Using f As Form1 = MainWindowOver(sRepo)
            ' The mod's row is the first, selected once the list is loaded.
            Assert.Contains("Title: Farm Tractor" & vbCrLf & "Author: Tester" & vbCrLf & "Version: 1.0" & vbCrLf & "Size: ", f.txtDetails.Text)
            ' The values modInfo reads each end in vbCrLf, as MissingNodeEndsReading shows, which
            ' is why the details come out one per line and end in a line break although
            ' showModDetails joins them with no breaks.
            Assert.EndsWith("About Farm Tractor" & vbCrLf, f.txtDetails.Text)
            ' The icon, then the other store image.
            Assert.Equal(2, f.lvImages.Items.Count)
            ' The zip is not held open once it is listed and shown.
            Using New FileStream(Path.Combine(sRepo, "FarmTractor.zip"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FolderModShowsItsDetailsAndItsIcon()
        Dim sRepo As String = NewTempFolder()
        Dim sMod As String = Path.Combine(sRepo, "BigBarn")
        ' store_b.dds goes in a store subfolder rather than beside modDesc.xml; with the icon
        ' present the count of one is expected anyway.
        Directory.CreateDirectory(Path.Combine(sMod, "store"))
        File.WriteAllText(Path.Combine(sMod, "modDesc.xml"), ModDesc("Big Barn", sIcon))
        File.WriteAllBytes(Path.Combine(sMod, "store.dds"), Dds())
        File.WriteAllBytes(Path.Combine(sMod, "store", "store_b.dds"), Dds())
        Using f As Form1 = MainWindowOver(sRepo)
            ' The mod's row is the first, selected once the list is loaded.
            Assert.StartsWith("Title: Big Barn" & vbCrLf & "Author: Tester", f.txtDetails.Text)
            ' An existing icon is the only image.
            Assert.Equal(1, f.lvImages.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub MissingNodeEndsReading()
        Dim sZip As String = Path.Combine(NewTempFolder(), "AutoPilot.zip")
        ' The modDesc has no version element, so reading is expected to stop there.
        MakeZip(sZip, "modDesc.xml", "<modDesc><author>Tester</author><title><en>Auto Pilot</en></title><description><en>About</en></description></modDesc>")
        Using mi As New modInfo(sZip)
            ' Values read before the stop keep their trailing vbCrLf.
            Assert.Equal("Auto Pilot" & vbCrLf, mi.sTitle)
            Assert.Equal("Tester" & vbCrLf, mi.sAuthor)
            ' No version: it and all that follows stay unread.
            Assert.Null(mi.sVersion)
            ' The description comes after the version, so it stays unread too.
            Assert.Null(mi.sDescription)
        End Using
    End Sub

    <Fact>
    Public Sub PngIconFallsBackToTheStoreImages()
        Dim sZip As String = Path.Combine(NewTempFolder(), "AutoPilot.zip")
        ' With a PNG icon, sIconFilename is expected to be empty and only the two store DDS images
        ' to be loaded.
        MakeZip(sZip, "modDesc.xml", ModDesc("Auto Pilot", "<iconFilename>icon.png</iconFilename>"),
                "icon.png", New ImageMagick.MagickImage(ImageMagick.MagickColors.Blue, 8, 8).ToByteArray(ImageMagick.MagickFormat.Png), "store.dds", Dds(), "store_b.dds", Dds())
        Using mi As New modInfo(sZip)
            Assert.Equal("", mi.sIconFilename)
            Assert.Equal(2, mi.ilImagelist.Images.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ZipEntryThatLeavesTempIsNotExtracted()
        Dim sOuter As String = NewTempFolder()
        Dim sTempBefore As String = Environment.GetEnvironmentVariable("TEMP")
        ' TEMP is pointed at sOuter\temp, so an entry extracted relative to it with "../" would
        ' land directly in sOuter, where the assert below looks; Finally restores TEMP.
        Environment.SetEnvironmentVariable("TEMP", Path.Combine(sOuter, "temp"))
        Directory.CreateDirectory(Path.Combine(sOuter, "temp"))
        Try
            Dim sZip As String = Path.Combine(NewTempFolder(), "Evil.zip")
            MakeZip(sZip, "modDesc.xml", ModDesc("Evil", ""), "../store_evil.dds", Dds())
            Using mi As New modInfo(sZip)
                ' The title still reads, so the entry that leaves TEMP does not stop the mod from
                ' loading.
                Assert.Equal("Evil" & vbCrLf, mi.sTitle)
            End Using
            Assert.False(File.Exists(Path.Combine(sOuter, "store_evil.dds")))
        Finally
            Environment.SetEnvironmentVariable("TEMP", sTempBefore)
        End Try
    End Sub
End Class
