''' <summary>
''' Tests share Form1.sSettingsFile, the culture, TEMP and the registry, so they run one at a time,
''' in one collection that starts Magick.NET's native library as the program's start does.
''' </summary>
<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramStart)
End Class

Public Class ProgramStart
    Public Sub New()
        Global.FS15_ModmanagerPro.My.MyApplication.loadMagickNative()
    End Sub
End Class

''' <summary>
''' Temporary folders, and copies of the stand-in documents folder in stubs/.
''' </summary>
Module Helpers
    Function NewTempFolder() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "fs15test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sFolder)
        Return sFolder
    End Function

    ''' <summary>
    ''' A fresh copy of stubs/documents; returns the copy's path.
    ''' </summary>
    Function CopyOfDocuments() As String
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(sDir, "stubs", "documents"))
            sDir = Path.GetDirectoryName(sDir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim sCopy As String = NewTempFolder()
        Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory(Path.Combine(sDir, "stubs", "documents"), sCopy)
        Return sCopy
    End Function

    ''' <summary>
    ''' A modDesc.xml with an English title and description; sMore goes inside modDesc.
    ''' </summary>
    Function ModDesc(ByVal sTitle As String, ByVal sMore As String) As String
        Return "<modDesc><author>Tester</author><version>1.0</version><title><en>" & sTitle & "</en></title>" &
            "<description><en>About " & sTitle & "</en></description>" & sMore & "</modDesc>"
    End Function

    ''' <summary>
    ''' Writes a zip that holds the given entries, each a name followed by its content (a String or
    ''' a Byte array).
    ''' </summary>
    Sub MakeZip(ByVal sZip As String, ParamArray oEntries() As Object)
        Using zf As New Ionic.Zip.ZipFile()
            For i As Integer = 0 To oEntries.Length - 1 Step 2
                If TypeOf oEntries(i + 1) Is String Then
                    zf.AddEntry(oEntries(i), CStr(oEntries(i + 1)))
                Else
                    zf.AddEntry(oEntries(i), CType(oEntries(i + 1), Byte()))
                End If
            Next
            zf.Save(sZip)
        End Using
    End Sub

    ''' <summary>
    ''' Runs act, closing the message box that it opens (under Mono a form of its own).
    ''' </summary>
    Sub AnswerMessageBox(ByVal act As Action)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each frm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal).ToArray()
                                       frm.Close()
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
    End Sub

    ''' <summary>
    ''' An 8 by 8 DDS image.
    ''' </summary>
    Function Dds() As Byte()
        Using img As New ImageMagick.MagickImage(ImageMagick.MagickColors.Red, 8, 8)
            Return img.ToByteArray(ImageMagick.MagickFormat.Dds)
        End Using
    End Function

    ''' <summary>
    ''' The main window, shown, with settings (in a fresh settings file) that point at a copy of the
    ''' stand-in documents folder and at sRepository; sGame gets the copy's game folder, where
    ''' gameSettings.xml is.
    ''' </summary>
    Function MainWindowOver(ByVal sRepository As String, Optional ByRef sGame As String = Nothing) As FS15_ModmanagerPro.Form1
        sGame = Path.Combine(CopyOfDocuments(), "my games", "FarmingSimulator2015")
        FS15_ModmanagerPro.Form1.sSettingsFile = Path.Combine(NewTempFolder(), "settings.xml")
        FS15_ModmanagerPro.XMLSettings.savesettings(Path.Combine(sGame, "gameSettings.xml"), sRepository, "", "False")
        Dim f As New FS15_ModmanagerPro.Form1()
        f.Show()
        Return f
    End Function
End Module
