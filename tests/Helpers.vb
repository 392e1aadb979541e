' Tests share Form1.sSettingsFile, the culture and the registry, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
End Module
