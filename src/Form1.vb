Imports System.Runtime.InteropServices
Imports System.Xml.Linq

''' <summary>
''' The main window: a row for each mod in the mod repository and a column for each profile,
''' ticked where the profile holds a link to the mod. On the first run, with no settings file yet,
''' the welcome dialog comes first and then the settings.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' The settings file, in a folder of its own under the user's application data; savesettings
    ''' makes the folder.
    ''' </summary>
    Public Shared sSettingsFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "FS15-ModmanagerPro", "settings.xml")

    ''' <summary>
    ''' The settings as readsettings gives them: 0 game xml file, 1 mod repository, 2 game exe, 3
    ''' controller reminder.
    ''' </summary>
    Dim sSettings() As String
    ''' <summary>
    ''' mods\profiles beside gameSettings.xml; each folder in it is a profile.
    ''' </summary>
    Dim sProfilesFolder As String
    ''' <summary>
    ''' The last search text and the row of its last hit.
    ''' </summary>
    Dim clSearch As New clLastSearch

    ''' <summary>
    ''' Windows' call for a symbolic link; dwFlags 1 makes a link to a folder.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function CreateSymbolicLink(ByVal lpSymlinkFileName As String, ByVal lpTargetFileName As String, ByVal dwFlags As Integer) As <MarshalAs(UnmanagedType.I1)> Boolean
    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not IO.File.Exists(sSettingsFile) Then
            ' Cancel on the welcome dialog ends the program.
            If welcome.ShowDialog() <> DialogResult.OK Then
                Me.Close()
                Return
            End If
            Settings.ShowDialog()
        End If
        If IO.File.Exists(sSettingsFile) Then loadModList()
    End Sub

    ''' <summary>
    ''' Fills the grid from the settings: each mod zip (as checkMod classifies it) and each unpacked
    ''' mod folder of the repository, against each profile.
    ''' </summary>
    Friend Sub loadModList()
        Try
            fillModList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub fillModList()
        sSettings = XMLSettings.readsettings()
        sProfilesFolder = IO.Path.Combine(IO.Path.GetDirectoryName(sSettings(0)), "mods", "profiles")
        IO.Directory.CreateDirectory(sProfilesFolder)
        dgvMods.Rows.Clear()
        Do While dgvMods.Columns.Count > 2
            dgvMods.Columns.RemoveAt(2)
        Loop
        For Each sProfile As String In XMLSettings.readprofiles(sProfilesFolder).OrderBy(Function(s) s)
            dgvMods.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = sProfile, .HeaderText = sProfile})
        Next
        For Each sZip As String In IO.Directory.GetFiles(sSettings(1), "*.zip").OrderBy(Function(s) s)
            Dim mt As modType = modInfo.checkMod(sZip)
            If mt.isMod Then addModRow(IO.Path.GetFileName(sZip), If(mt.isMap, "map", If(mt.isScript, "script", "mod")))
        Next
        For Each sFolder As String In IO.Directory.GetDirectories(sSettings(1)).OrderBy(Function(s) s)
            addModRow(IO.Path.GetFileName(sFolder), "folder")
        Next
        If dgvMods.CurrentRow IsNot Nothing Then showModDetails(dgvMods.CurrentRow.Cells(0).Value)
        showActiveProfile()
    End Sub

    ''' <summary>
    ''' Shows the profile that gameSettings.xml points the game at; a missing file ("-1"), an
    ''' override turned off or a folder that is no profile show as none.
    ''' </summary>
    Private Sub showActiveProfile()
        Dim sActive() As String = FS15ConfigFile.readActiveConfiguration(sSettings(0))
        If sActive(0) <> "-1" AndAlso dgvMods.Columns.Contains(sActive(0)) AndAlso dgvMods.Columns(sActive(0)).Index >= 2 Then
            lblActiveProfile.Text = "Active profile: " & sActive(0)
        Else
            lblActiveProfile.Text = "Active profile: none"
        End If
    End Sub

    Private Sub mnuActivate_Click(sender As Object, e As EventArgs) Handles mnuActivate.Click
        ' replaceConfig takes the profile from the column of the selected cell.
        If dgvMods.SelectedCells.Count = 0 OrElse dgvMods.SelectedCells(0).ColumnIndex < 2 Then
            MsgBox("Please select a cell in the column of the profile to activate.", MsgBoxStyle.Information)
            Return
        End If
        FS15ConfigFile.replaceConfig(sSettings(0), sProfilesFolder, dgvMods)
        showActiveProfile()
    End Sub

    Private Sub mnuReset_Click(sender As Object, e As EventArgs) Handles mnuReset.Click
        FS15ConfigFile.resetConfig(sSettings(0))
        showActiveProfile()
    End Sub

    Private Sub mnuStartGame_Click(sender As Object, e As EventArgs) Handles mnuStartGame.Click
        If sSettings(3) = "True" Then
            MsgBox("Please connect your game controller before the game starts.", MsgBoxStyle.Information)
        End If
        Try
            Process.Start(sSettings(2))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub addModRow(ByVal sMod As String, ByVal sType As String)
        Dim oValues As New List(Of Object) From {sMod, sType}
        For c As Integer = 2 To dgvMods.Columns.Count - 1
            oValues.Add(isLinked(dgvMods.Columns(c).HeaderText, sMod))
        Next
        dgvMods.Rows.Add(oValues.ToArray())
    End Sub

    Private Function isLinked(ByVal sProfile As String, ByVal sMod As String) As Boolean
        Dim sLink As String = IO.Path.Combine(sProfilesFolder, sProfile, sMod)
        Return IO.File.Exists(sLink) OrElse IO.Directory.Exists(sLink)
    End Function

    ''' <summary>
    ''' Links the mod of the repository into the profile folder, or removes that link; the mod
    ''' itself stays. A link that fails is reported.
    ''' </summary>
    Friend Sub linkMod(ByVal sProfile As String, ByVal sMod As String, ByVal bLink As Boolean)
        Dim sLink As String = IO.Path.Combine(sProfilesFolder, sProfile, sMod)
        Dim sTarget As String = IO.Path.Combine(sSettings(1), sMod)
        Dim bFolder As Boolean = IO.Directory.Exists(sTarget)
        If bLink Then
            If Not CreateSymbolicLink(sLink, sTarget, If(bFolder, 1, 0)) Then
                MsgBox(New ComponentModel.Win32Exception(Marshal.GetLastWin32Error()).Message, MsgBoxStyle.Critical)
            End If
        ElseIf bFolder Then
            IO.Directory.Delete(sLink)
        Else
            IO.File.Delete(sLink)
        End If
    End Sub

    Private Sub dgvMods_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMods.CellContentClick
        ' A tick takes effect at once, not when the cell is left.
        dgvMods.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub dgvMods_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMods.CellValueChanged
        If e.RowIndex < 0 OrElse e.ColumnIndex < 2 Then Return
        Dim cell As DataGridViewCell = dgvMods.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim sProfile As String = dgvMods.Columns(e.ColumnIndex).HeaderText
        Dim sMod As String = dgvMods.Rows(e.RowIndex).Cells(0).Value
        If CBool(cell.Value) = isLinked(sProfile, sMod) Then Return
        linkMod(sProfile, sMod, CBool(cell.Value))
        cell.Value = isLinked(sProfile, sMod)
    End Sub

    Private Sub dgvMods_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvMods.CurrentCellChanged
        ' While a row is being added its cells are still empty; fillModList shows it afterwards.
        If dgvMods.CurrentCell IsNot Nothing AndAlso dgvMods.CurrentRow.Cells(0).Value IsNot Nothing Then showModDetails(dgvMods.CurrentRow.Cells(0).Value)
    End Sub

    ''' <summary>
    ''' Shows what a modInfo reads from the mod (a zip or an unpacked folder of the repository):
    ''' title, author, version, size, description and the preview images.
    ''' </summary>
    Private Sub showModDetails(ByVal sMod As String)
        If lvImages.LargeImageList IsNot Nothing Then lvImages.LargeImageList.Dispose()
        lvImages.Items.Clear()
        Try
            Using mi As New modInfo(IO.Path.Combine(sSettings(1), sMod))
                txtDetails.Text = "Title: " & mi.sTitle & "Author: " & mi.sAuthor & "Version: " & mi.sVersion &
                    "Size: " & mi.dFilesize & " KB" & vbCrLf & vbCrLf & mi.sDescription
                lvImages.LargeImageList = mi.ilImagelist
                For i As Integer = 0 To mi.ilImagelist.Images.Count - 1
                    lvImages.Items.Add("", i)
                Next
            End Using
        Catch ex As Exception
            txtDetails.Text = ex.Message
        End Try
    End Sub

    Private Sub mnuNewProfile_Click(sender As Object, e As EventArgs) Handles mnuNewProfile.Click
        Using dlg As New NewProfileDialog()
            dlg.combobCopySource.Items.AddRange(XMLSettings.readprofiles(sProfilesFolder))
            For Each sSavegame As String In IO.Directory.GetDirectories(IO.Path.GetDirectoryName(sSettings(0)), "savegame*")
                dlg.combobCopySGSource.Items.Add(IO.Path.GetFileName(sSavegame))
            Next
            If dlg.ShowDialog() = DialogResult.OK Then
                makeProfile(dlg.txtProfileName.Text, If(dlg.checkbCopyOf.Checked, dlg.combobCopySource.Text, ""), dlg.combobCopySGSource.Text)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Makes the profile folder, with a link to each mod of the repository that the profile
    ''' sCopyOf holds and that the savegame sSavegame uses (either may be "").
    ''' </summary>
    Friend Sub makeProfile(ByVal sName As String, ByVal sCopyOf As String, ByVal sSavegame As String)
        IO.Directory.CreateDirectory(IO.Path.Combine(sProfilesFolder, sName))
        Dim sMods As New List(Of String)
        If sCopyOf <> "" Then
            For Each sEntry As String In IO.Directory.GetFileSystemEntries(IO.Path.Combine(sProfilesFolder, sCopyOf))
                sMods.Add(IO.Path.GetFileName(sEntry))
            Next
        End If
        If sSavegame <> "" Then
            Dim sCareer As String = IO.Path.Combine(IO.Path.GetDirectoryName(sSettings(0)), sSavegame, "careerSavegame.xml")
            For Each xMod As XElement In XDocument.Load(sCareer).Root.Elements("mod")
                ' The repository holds the mod as a zip or as an unpacked folder.
                sMods.Add(xMod.Attribute("modName").Value & ".zip")
                sMods.Add(xMod.Attribute("modName").Value)
            Next
        End If
        For Each sMod As String In sMods.Distinct()
            Dim sTarget As String = IO.Path.Combine(sSettings(1), sMod)
            If (IO.File.Exists(sTarget) OrElse IO.Directory.Exists(sTarget)) AndAlso Not isLinked(sName, sMod) Then linkMod(sName, sMod, True)
        Next
        loadModList()
    End Sub

    Private Sub mnuSearch_Click(sender As Object, e As EventArgs) Handles mnuSearch.Click
        Using dlg As New SearchMod()
            dlg.txtSearch.Text = clSearch.sSearchString
            dlg.ShowDialog()
            If dlg.txtSearch.Text = "" Then Return
            Dim iRow As Integer = findMod(dlg.txtSearch.Text)
            If iRow < 0 Then
                MsgBox("No further mod's name holds '" & dlg.txtSearch.Text & "'.", MsgBoxStyle.Information)
            Else
                dgvMods.CurrentCell = dgvMods.Rows(iRow).Cells(0)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The next row whose mod name holds sText, ignoring case: after the last hit when the text is
    ''' the same as last time, else from the top. -1 when there is none; the next search for the
    ''' same text then starts from the top again.
    ''' </summary>
    Friend Function findMod(ByVal sText As String) As Integer
        Dim iStart As Integer = If(sText = clSearch.sSearchString, clSearch.iOccurenceRow + 1, 0)
        clSearch = New clLastSearch With {.sSearchString = sText, .iOccurenceRow = -1}
        For i As Integer = iStart To dgvMods.Rows.Count - 1
            If CStr(dgvMods.Rows(i).Cells(0).Value).IndexOf(sText, StringComparison.OrdinalIgnoreCase) >= 0 Then
                clSearch.iOccurenceRow = i
                Exit For
            End If
        Next
        Return clSearch.iOccurenceRow
    End Function

    Private Sub mnuSettings_Click(sender As Object, e As EventArgs) Handles mnuSettings.Click
        If Settings.ShowDialog() = DialogResult.OK Then loadModList()
    End Sub

    Private Sub mnuSavegames_Click(sender As Object, e As EventArgs) Handles mnuSavegames.Click
        savegameviewer.ShowDialog()
    End Sub

    Private Sub mnuWelcome_Click(sender As Object, e As EventArgs) Handles mnuWelcome.Click
        welcome.ShowDialog()
    End Sub
End Class
