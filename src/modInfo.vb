' Collects display details for one mod, given a zip archive path or, when that file is missing, a
' folder with the same name minus extension. The constructor picks the form, measures it in
' kilobytes, reads title, author, version, description and icon name from modDesc.xml, then fills
' an ImageList with preview images converted from DDS to bitmap through ImageMagick. TEMP is the
' shared scratch folder: modDesc.xml, the cleaned XML copy and extracted images all land there,
' and each zip entry passes isInsideFolder before extraction so it stays under TEMP. The shared
' checkMod classifies an archive as mod, map or script without building an instance.
Imports System.IO
Imports System.Xml
Imports ImageMagick
Imports ImageMagick.Formats
Imports Ionic.Zip

Public Class modInfo
    Implements IDisposable
    ''' <summary>
    ''' Size in kilobytes, rounded to even at .5: 2,560 bytes gives 2.5 and rounds to 2, while 3,584
    ''' gives 3.5 and rounds to 4.
    ''' </summary>
    Public dFilesize As Double
    Public sTitle As String
    Public sVersion As String
    Public sAuthor As String
    Public sDescription As String
    Public sIconFilename As String
    Public ilImagelist As ImageList
    ''' <summary>
    ''' True only when the given file is missing and a same-named folder exists; the constructor
    ''' then works on that folder path.
    ''' </summary>
    Public bIsDirectory As Boolean
    ' Flag: Has Dispose already been called?
    Protected disposed As Boolean = False

    Public Sub New(ByVal sFilename As String)

        'check if mod is directory
        If Not IO.File.Exists(sFilename) Then
            ' Example: C:\Mods\tractor.zip missing but folder C:\Mods\tractor present turns
            ' sFilename into C:\Mods\tractor. When neither exists the archive path is kept and
            ' bIsDirectory stays False.
            If IO.Directory.Exists(Path.GetDirectoryName(sFilename) & "\" & Path.GetFileNameWithoutExtension(sFilename)) Then
                bIsDirectory = True
                sFilename = Path.GetDirectoryName(sFilename) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(sFilename)
            Else
                bIsDirectory = False
            End If
        End If

        Dim mai As modattributes
        If Not bIsDirectory Then
            ' getSize gives kilobytes; the folder's bytes from DirSize are rounded to kilobytes too.
            dFilesize = getSize(sFilename)
            ' An empty path from unzipModdesc fails File.Exists in readDescription, so every
            ' attribute stays Nothing.
            mai = readDescription(unzipModdesc(sFilename), "en")
        Else
            Dim di As New IO.DirectoryInfo(sFilename)
            dFilesize = Math.Round(DirSize(di) / 1024, 0)
            mai = readDescription(sFilename & "\modDesc.xml", "en")

        End If

        ' readDescription ends each value with vbCrLf, and leaves it Nothing if modDesc.xml was
        ' absent or reading stopped before that element.
        sTitle = mai.sTitle
        sAuthor = mai.sAuthor
        sVersion = mai.sVersion
        sDescription = mai.sDescription
        If mai.sIconFileName IsNot Nothing Then
            ' The vbCrLf added by readDescription must go so the name can match a zip entry or a
            ' file inside the mod folder.
            sIconFilename = mai.sIconFileName.Replace(vbCrLf, vbNullString)
        Else
            sIconFilename = ""
        End If
        If Not bIsDirectory Then
            ilImagelist = getImagesFromZip(sFilename, sIconFilename)
        Else
            ilImagelist = getImagesFromDirectory(sFilename, sIconFilename)
        End If
    End Sub


    ' Implement IDisposable.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the image list reference is cleared; the disposed flag makes a second call do
        ' nothing more.
        If disposed = False Then
            If disposing Then
                ' Free other state (managed objects).
                ilImagelist = Nothing
            End If
        End If
        disposed = True
    End Sub
    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Function getSize(ByVal sFilename) As Double
        Dim dFilesize As Double
        If File.Exists(sFilename) Then
            Dim fi As New FileInfo(sFilename)
            dFilesize = fi.Length
        Else
            ' -1 divided by 1024 rounds to 0, so a missing file reports 0 KB, not -1.
            dFilesize = -1
        End If
        Return Math.Round(dFilesize / 1024, 0)
    End Function

    Private Function unzipModdesc(ByVal sFilename) As String
        Dim sModdesc As String = ""
        Dim sTemp As String = Environment.GetEnvironmentVariable("TEMP")
        Dim zf As ZipFile
        Try
            zf = ZipFile.Read(sFilename)

            Dim mdfiles As ICollection(Of ZipEntry) = zf.SelectEntries("name=modDesc.xml")
            Try
                ' An earlier mod's modDesc.xml left in TEMP must not be read for this one.
                File.Delete(sTemp & "\modDesc.xml")
                For Each ze As ZipEntry In mdfiles
                    If Not isInsideFolder(sTemp, ze.FileName) Then Continue For
                    ze.Extract(sTemp, ExtractExistingFileAction.OverwriteSilently)
                Next
                ' Returned even when no entry was extracted; since the old copy was deleted first,
                ' readDescription then finds no file. If the delete throws, the result stays
                ' empty.
                sModdesc = sTemp & "\modDesc.xml"
            Catch ex As Exception
            End Try
            zf.Dispose()
            Return sModdesc
        Catch ex As Exception
            ' An unreadable archive gives this marker string instead of a path.
            Return "zip file error"
        End Try
    End Function

    Private Function getImagesFromZip(ByVal sFilename As String, ByVal sIconFileName As String) As ImageList
        Dim ilReturnList As New ImageList With {
            .ImageSize = New Size(220, 220),
            .ColorDepth = ColorDepth.Depth32Bit
            }
        ' ImageMagick's own scratch files also go to TEMP.
        MagickNET.SetTempDirectory(Environment.GetEnvironmentVariable("TEMP"))
        Dim sImageFile As String = ""
        Dim sTemp As String = Environment.GetEnvironmentVariable("TEMP")

        Dim zf As ZipFile = ZipFile.Read(sFilename)
        ' An icon named in modDesc.xml is looked up as a selection string; without one, entries
        ' matching pda_map.dds are used instead. Either way the store images below are added
        ' afterwards.
        If sIconFileName <> "" Then
            sIconFileName = sIconFileName.Replace(vbCrLf, "")
            Dim zIconFiles As ICollection(Of ZipEntry) = zf.SelectEntries(sIconFileName)
            ' One Try wraps the whole loop, so the first image that fails to convert ends this
            ' group; the store loop below catches per image instead.
            Try
                For Each ze As ZipEntry In zIconFiles
                    If Not isInsideFolder(sTemp, ze.FileName) Then Continue For
                    ze.Extract(sTemp, ExtractExistingFileAction.OverwriteSilently)
                    ' Zip names use forward slashes: entry icons/store.dds extracts to
                    ' TEMP\icons\store.dds.
                    sImageFile = sTemp & Path.DirectorySeparatorChar & ze.FileName.Replace("/"c, Path.DirectorySeparatorChar)
                    Using ms As New MemoryStream()
                        Using img As MagickImage = New MagickImage(sImageFile)
                            img.Format = MagickFormat.Bmp
                            img.Write(ms)
                            ilReturnList.Images.Add(Image.FromStream(ms))
                            Try
                                File.Delete(sImageFile)
                            Catch ex As Exception
                            End Try
                        End Using
                    End Using
                Next
            Catch ex As Exception
            End Try
        Else
            Dim zPdaMapFiles As ICollection(Of ZipEntry) = zf.SelectEntries("pda_map.dds")
            Try
                For Each ze As ZipEntry In zPdaMapFiles
                    If Not isInsideFolder(sTemp, ze.FileName) Then Continue For
                    ze.Extract(sTemp, ExtractExistingFileAction.OverwriteSilently)
                    sImageFile = sTemp & Path.DirectorySeparatorChar & ze.FileName.Replace("/"c, Path.DirectorySeparatorChar)
                    Using ms As New MemoryStream()
                        Using img As MagickImage = New MagickImage(sImageFile)
                            img.Format = MagickFormat.Bmp
                            img.Write(ms)
                            ilReturnList.Images.Add(Image.FromStream(ms))
                            Try
                                File.Delete(sImageFile)
                            Catch ex As Exception
                            End Try
                        End Using
                    End Using
                Next
            Catch ex As Exception
            End Try
        End If

        Dim zStoreFiles As ICollection(Of ZipEntry) = zf.SelectEntries("name=store*.dds")
        Try
            For Each ze As ZipEntry In zStoreFiles
                If Not isInsideFolder(sTemp, ze.FileName) Then Continue For
                ze.Extract(sTemp, ExtractExistingFileAction.OverwriteSilently)
                sImageFile = sTemp & Path.DirectorySeparatorChar & ze.FileName.Replace("/"c, Path.DirectorySeparatorChar)
                ' Skips the store image whose path contains the icon name, since it was added
                ' above; with no icon name every store image is taken.
                If sIconFileName = "" Or Not sImageFile.Contains(sIconFileName) Then
                    Try
                        Using ms As New MemoryStream()
                            Using img As MagickImage = New MagickImage(sImageFile)
                                img.Format = MagickFormat.Bmp
                                img.Write(ms)
                                ilReturnList.Images.Add(Image.FromStream(ms))
                                Try
                                    File.Delete(sImageFile)
                                Catch ex As Exception
                                End Try
                            End Using
                        End Using
                    Catch ex As Exception
                    End Try
                End If
            Next
        Catch ex As Exception
        End Try
        ' Only when nothing was found is any .dds used, at most three; i counts added images, so
        ' entries rejected by isInsideFolder do not count. This loop has no Try, so a conversion
        ' error leaves the method.
        If ilReturnList.Images.Count = 0 Then
            Dim zDdsFiles As ICollection(Of ZipEntry) = zf.SelectEntries("name=*.dds")
            Dim i As Integer = 0
            If zDdsFiles.Count > 0 Then
                For Each ze As ZipEntry In zDdsFiles
                    If Not isInsideFolder(sTemp, ze.FileName) Then Continue For
                    ze.Extract(sTemp, ExtractExistingFileAction.OverwriteSilently)
                    sImageFile = sTemp & Path.DirectorySeparatorChar & ze.FileName.Replace("/"c, Path.DirectorySeparatorChar)
                    Using ms As New MemoryStream()
                        Using img As MagickImage = New MagickImage(sImageFile)
                            img.Format = MagickFormat.Bmp
                            img.Write(ms)
                            ilReturnList.Images.Add(Image.FromStream(ms))
                            File.Delete(sImageFile)
                            i += 1
                            If i = 3 Then
                                Exit For
                            End If

                        End Using
                    End Using
                Next
            End If
        End If

        zf.Dispose()
        Return ilReturnList
    End Function

    Private Function getImagesFromDirectory(ByVal sModDirectory As String, ByVal sIconFileName As String) As ImageList
        Dim ilReturnList As New ImageList With {
            .ImageSize = New Size(220, 220),
            .ColorDepth = ColorDepth.Depth32Bit
        }
        MagickNET.SetTempDirectory(Environment.GetEnvironmentVariable("TEMP"))
        Dim sImageFile As String = ""
        Dim cnt As Integer = 0

        ' With no icon name the tested path is the folder plus a separator, which File.Exists
        ' reports False for, so store images are used. A found icon is returned alone, whereas the
        ' zip path adds store images too.
        If File.Exists(sModDirectory & Path.DirectorySeparatorChar & sIconFileName) Then
            Using ms As New MemoryStream()
                Using img As MagickImage = New MagickImage(sModDirectory & Path.DirectorySeparatorChar & sIconFileName)
                    img.Format = MagickFormat.Bmp
                    img.Write(ms)
                    ilReturnList.Images.Add(Image.FromStream(ms))
                    cnt = cnt + 1
                    Return ilReturnList
                End Using
            End Using
        End If

        ' store*.dds is searched in all subfolders and at most three are converted; there is no
        ' any-.dds fallback here.
        Dim ddsfiles As String() = Directory.GetFiles(sModDirectory, "store*.dds", SearchOption.AllDirectories)
        If ddsfiles.Length > 0 Then
            For Each sDdsFile As String In ddsfiles
                Using ms As New MemoryStream()
                    Using img As MagickImage = New MagickImage(sDdsFile)
                        img.Format = MagickFormat.Bmp
                        img.Write(ms)
                        ilReturnList.Images.Add(Image.FromStream(ms))
                        cnt = cnt + 1
                        If cnt = 3 Then
                            Return ilReturnList
                        End If
                    End Using
                End Using
            Next
        End If

        Return ilReturnList
    End Function

    Private Function readDescription(ByVal sXMLFile As String, ByVal sCi As String) As modattributes
        Dim mod_attributes As New modattributes
        Dim mod_description As New XmlDocument
        If File.Exists(sXMLFile) Then
            ' The XML is read from a cleaned copy in TEMP; Nothing from fixXmlErrors returns with
            ' every attribute Nothing.
            sXMLFile = fixXmlErrors(sXMLFile)
            If sXMLFile = vbNullString Then Return mod_attributes
            Try
                mod_description.Load(sXMLFile)
                ' A missing element makes SelectSingleNode return Nothing and InnerText throw,
                ' caught below; fields fill in the order title, author, version, description, so
                ' without an author only the title is set. sCi picks the language child, as in
                ' modDesc/title/en.
                mod_attributes.sTitle = mod_description.SelectSingleNode("modDesc/title/" & sCi).InnerText & vbCrLf
                mod_attributes.sAuthor = mod_description.SelectSingleNode("modDesc/author").InnerText & vbCrLf
                mod_attributes.sVersion = mod_description.SelectSingleNode("modDesc/version").InnerText & vbCrLf
                mod_attributes.sDescription = mod_description.SelectSingleNode("modDesc/description/" & sCi).InnerText & vbCrLf
                Try
                    mod_attributes.sIconFileName = mod_description.SelectSingleNode("modDesc/iconFilename").InnerText & vbCrLf
                    ' Any name containing .png is blanked, so the image code treats the mod as
                    ' having no icon and falls back to pda_map.dds or store images.
                    If mod_attributes.sIconFileName.ToLower.Contains(".png") Then
                        mod_attributes.sIconFileName = ""
                    End If
                Catch ex As Exception
                    mod_attributes.sIconFileName = ""
                End Try


            Catch ex As Exception
            End Try
        End If
        Return mod_attributes
    End Function
    ''' <summary>
    ''' Copies the file to one fixed TEMP name, so each call overwrites the last. Trim removes
    ''' leading whitespace that would put text before the XML declaration, and " &amp; " becomes "
    ''' and " because a bare ampersand is not well-formed: Hay &amp; Straw becomes Hay and Straw
    ''' while A&amp;B is left as is. Any read or write error returns Nothing.
    ''' </summary>
    Private Function fixXmlErrors(ByVal sXMLFile As String) As String
        Dim sTemp As String = Environment.GetEnvironmentVariable("TEMP") & "\FS15-ModmanagerPro.tmp.xml"
        Try

            Dim objReader As IO.StreamReader = IO.File.OpenText(sXMLFile)
            Dim strContent As String = objReader.ReadToEnd
            objReader.Close()

            strContent = strContent.Trim()
            strContent = strContent.Replace(" & ", " and ")

            Dim objWriter As IO.StreamWriter = IO.File.CreateText(sTemp)
            objWriter.WriteLine(strContent)
            objWriter.Close()
            Return sTemp
        Catch ex As Exception
            'nothing to do
        End Try
        Return Nothing
    End Function
    Public Shared Function checkMod(ByVal sFileName As String) As modType
        Dim mt As New modType
        Dim zf As ZipFile
        Try
            ' A read failure shows a message and returns all three flags False.
            zf = ZipFile.Read(sFileName)
        Catch ex As Exception
            MsgBox(sFileName & " is not a valid zip file!" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            mt.isMap = False
            mt.isMod = False
            mt.isScript = False
            Return mt
        End Try
        Dim sTemp As String = Environment.GetEnvironmentVariable("TEMP")
        Dim files As ICollection(Of String) = zf.EntryFileNames
        mt.isMod = False
        For Each sEntryName As String In files
            If sEntryName.ToLower = "moddesc.xml" Then
                mt.isMod = True
                Dim mdfiles As ICollection(Of ZipEntry) = zf.SelectEntries("name=modDesc.xml")
                Try
                    For Each ze As ZipEntry In mdfiles
                        If Not isInsideFolder(sTemp, ze.FileName) Then Continue For
                        ze.Extract(sTemp, ExtractExistingFileAction.OverwriteSilently)
                    Next
                    Dim sModDesc As String = sTemp & "\modDesc.xml"
                    If File.Exists(sModDesc) Then
                        Dim md As New XmlDocument
                        md.Load(sModDesc)
                        Try
                            ' A missing maps element throws on HasChildNodes and is caught,
                            ' leaving isMap False.
                            If md.SelectSingleNode("modDesc/maps").HasChildNodes Then
                                mt.isMap = True
                            End If
                        Catch ex As Exception
                            'nothing to do
                        End Try
                        Try
                            ' isScript is set when storeItems is missing or has no children.
                            If Not md.SelectSingleNode("modDesc/storeItems").HasChildNodes Then
                                mt.isScript = True
                            End If
                        Catch ex As Exception
                            mt.isScript = True
                        End Try
                    End If
                    ' The extracted copy is removed and the loop ends after the first root
                    ' modDesc.xml; a load failure also ends it, with isMod already True.
                    File.Delete(sModDesc)
                    Exit For
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next
        zf.Dispose()
        Return mt
    End Function
    ''' <summary>
    ''' Sums file lengths in bytes through all nested folders by recursion; the constructor converts
    ''' the total to kilobytes.
    ''' </summary>
    Function DirSize(ByVal d As DirectoryInfo) As Long

        Dim Size As Long = 0
        ' Add file sizes.
        Dim fis As FileInfo() = d.GetFiles()
        For Each fi As FileInfo In fis
            Size += fi.Length
        Next fi
        ' Add subdirectory sizes.
        Dim dis As DirectoryInfo() = d.GetDirectories()
        For Each di As DirectoryInfo In dis
            Size += DirSize(di)
        Next di
        Return Size
    End Function
    Private Shared Function isInsideFolder(ByVal sBase As String, ByVal sEntryName As String) As Boolean
        Try
            ' The trailing separator keeps C:\Temp2\x from counting as inside C:\Temp.
            Dim sRoot As String = Path.GetFullPath(sBase).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            ' Backslashes replace zip slashes before combining; ../x.dds resolves to TEMP's parent
            ' and fails the prefix test, and a rooted name replaces sRoot in Path.Combine and
            ' fails it too.
            Dim sTarget As String = Path.GetFullPath(Path.Combine(sRoot, sEntryName.Replace("/"c, "\"c)))
            Return sTarget.StartsWith(sRoot, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Names that GetFullPath rejects, such as ones with invalid characters, count as
            ' outside and are skipped.
            Return False
        End Try
    End Function
End Class
