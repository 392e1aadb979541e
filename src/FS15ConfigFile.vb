''' <summary>
''' Reads and rewrites the modsDirectoryOverride line of a game settings XML file as plain text
''' lines, without parsing the XML. readActiveConfiguration pulls the profile folder name and full
''' directory out of that line. replaceConfig first copies the file to a .bak beside it, then
''' activates the line and points it at a profile folder named by the selected grid column.
''' resetConfig deactivates the line. Every line containing the substring is treated alike, and
''' replaceConfig writes exactly the shape that readActiveConfiguration parses back.
''' </summary>
Public Class FS15ConfigFile
    Public Shared Function readActiveConfiguration(ByVal sGameSettingsXML As String) As String()
        Dim sLine As String = ""
        ' Slot 0 gets the profile folder name and slot 1 the full directory; both stay Nothing
        ' when no line matches.
        Dim sConfig(1) As String

        If Not IO.File.Exists(sGameSettingsXML) Then
            sConfig(0) = "-1"
            Return sConfig
        End If

        Using sr As New IO.StreamReader(sGameSettingsXML)
            Do While Not sr.EndOfStream
                sLine = sr.ReadLine()
                If sLine.Contains("modsDirectoryOverride") Then
                    Try
                        ' For directory="C:\Mods\P1" />, the text after the last backslash is P1"
                        ' /> and cutting 4 characters leaves P1; splitting on = gives the quoted
                        ' path as piece 2, and dropping quotes and the trailing " />" gives
                        ' C:\Mods\P1. A later matching line overwrites an earlier one.
                        sConfig(0) = sLine.Substring(sLine.LastIndexOf("\"c) + 1, sLine.Length - sLine.LastIndexOf("\"c) - 1)
                        sConfig(0) = sConfig(0).Substring(0, sConfig(0).Length - 4)
                        sConfig(1) = sLine.Split("=")(2)
                        sConfig(1) = sConfig(1).Replace("""", "")
                        sConfig(1) = sConfig(1).Substring(0, sConfig(1).Length - 3)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                End If
            Loop
        End Using

        Return sConfig
    End Function

    Public Shared Sub resetConfig(ByVal sGameSettingsXML As String)
        Dim sLine As String = ""

        Using swNewConfig As New IO.StreamWriter(Environment.GetEnvironmentVariable("TEMP") & "\gameSettings.tmp", False), sr As New IO.StreamReader(sGameSettingsXML)
            Do While Not sr.EndOfStream
                sLine = sr.ReadLine()
                If sLine.Contains("modsDirectoryOverride") Then
                    sLine = "  <modsDirectoryOverride active=""False"" directory=""C:\Temp"" />"
                End If
                swNewConfig.WriteLine(sLine)
            Loop
            ' Both streams are closed at End Using, also when reading fails, before the delete and
            ' move, which fail on a file still held open.
        End Using
        ' File.Move throws when the target exists, so the original is deleted before the temporary
        ' copy takes its name.
        IO.File.Delete(sGameSettingsXML)
        IO.File.Move(Environment.GetEnvironmentVariable("TEMP") & "\gameSettings.tmp", sGameSettingsXML)
    End Sub

    Public Shared Function replaceConfig(ByVal sGameSettingsXML As String, ByVal sProfilesFolder As String, ByVal dgv As DataGridView) As String
        Dim sBackup As String = IO.Path.GetDirectoryName(sGameSettingsXML) & "\" & IO.Path.GetFileNameWithoutExtension(sGameSettingsXML) & ".bak"

        Dim sContent As New Specialized.StringCollection
        Dim sReturn As String = ""
        Try
            Using sr As New IO.StreamReader(sGameSettingsXML)
                Dim sLine As String = ""
                ' The profile is the header of the column holding the first selected cell; with no
                ' selection this throws, the catch reports it and an empty string returns before
                ' the file is touched.
                Dim iCellIndex As Integer = dgv.SelectedCells(0).ColumnIndex
                Dim sProfileName As String = dgv.Columns(iCellIndex).HeaderText
                sReturn = sProfileName
                sProfileName = sProfilesFolder & "\" & sProfileName
                Do While Not sr.EndOfStream
                    sLine = sr.ReadLine()
                    If sLine.Contains("modsDirectoryOverride") Then
                        sLine = String.Format("  <modsDirectoryOverride active=""True"" directory=""{0}"" />", sProfileName)
                    End If
                    sContent.Add(sLine)
                Loop
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            Return sReturn
        End Try

        'backup current configuration
        Try
            ' File.Copy will not overwrite, so an old backup is deleted first; a failure here
            ' skips the backup but the new content is still written.
            If IO.File.Exists(sBackup) Then
                IO.File.Delete(sBackup)
            End If
            IO.File.Copy(sGameSettingsXML, sBackup)
        Catch ex As Exception
            'nothing to do
        End Try

        'place new configuration
        Try
            Dim sw As New IO.StreamWriter(sGameSettingsXML)
            For Each sLine As String In sContent
                sw.WriteLine(sLine)
            Next
            sw.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Return sReturn
    End Function

End Class
