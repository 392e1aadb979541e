' Lists the game's savegame folders and mod profiles under the user's Documents folder and stores
' the user's choice of each in application settings. On load it reads the Documents path from the
' registry, saves it, and points the Settings form's config-file box at gameSettings.xml. Each
' savegame is labelled with the map id from its careerSavegame.xml; selecting an entry saves the
' folder or profile name and shows it.
Imports Microsoft.Win32
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq
Public Class savegameviewer

    Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
    Private Sub savegameviewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If the key or its "Personal" value is absent, DocsPath keeps its last saved value, and
        ' the folder scans below use that.
        Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
            If Not regKey Is Nothing Then
                Dim oDocsPath As Object = regKey.GetValue("Personal")
                If Not oDocsPath Is Nothing Then
                    My.Settings.DocsPath = oDocsPath
                    My.Settings.Save()
                    Settings.txtConfigFile.Text = My.Settings.DocsPath & "\my games\FarmingSimulator2015\gameSettings.xml"
                End If

            End If
        End Using
        Dim di As New IO.DirectoryInfo(IO.Path.Combine(My.Settings.DocsPath + "\my games\FarmingSimulator2015\"))


        Dim diar1 = di.GetDirectories("savegame*.*")
        With ComboBox2
            .ValueMember = "FullName"
            .DisplayMember = "Name"
            .SelectedIndex = -1
            ' Sorting by item text groups savegames by map name, and the "ZZZ_No Map" prefix
            ' pushes folders without careerSavegame.xml toward the end.
            .Sorted = True
        End With
        For Each dra As IO.DirectoryInfo In diar1
            Dim sMapName As String = ""
            Dim sConfigFilePath As String = IO.Path.Combine(My.Settings.DocsPath + "\my games\FarmingSimulator2015\" + dra.Name + "\careerSavegame.xml")
            If Not IO.File.Exists(sConfigFilePath) Then
                sMapName = "ZZZ_No Map - "
            Else
                ' Only the root's mapId attribute is read, and the text before its first dot is
                ' kept, so "abc.def" gives "abc -"; without that attribute the label is just the
                ' folder name.
                Dim xMapIds As IEnumerable(Of XAttribute) = XDocument.Load(sConfigFilePath).Root.Attributes("mapId")
                For Each xAttr As XAttribute In xMapIds
                    sMapName = xAttr.Value.Split("."c)(0) & " -"
                Next
            End If
            ' The label therefore looks like "abc -savegame1", which the selection handler splits
            ' apart.
            ComboBox2.Items.Add(sMapName + dra.Name)
        Next dra


        Dim di2 As New IO.DirectoryInfo(IO.Path.Combine(My.Settings.DocsPath + "\my games\FarmingSimulator2015\mods\profiles\"))
        ' A missing profiles folder lists no profiles.
        If di2.Exists Then
            Dim diar2 = di2.GetDirectories("*.*")
            For Each dra As IO.DirectoryInfo In diar2
                ComboBox3.Items.Add(dra.Name)
            Next dra
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim indexItem As Integer = ComboBox2.SelectedIndex
        ' The savegame folder name after the last hyphen is stored. For "abc -savegame1" that is
        ' "savegame1".
        Dim sSelectedItem As String = ComboBox2.SelectedItem.ToString.Split("-"c).Last.Trim
        My.Settings.SaveGame = sSelectedItem
        My.Settings.Save()
        MessageBox.Show("Selected Item Text: " & sSelectedItem & vbCrLf & "Index: " & indexItem.ToString)
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim indexItem As Integer = ComboBox3.SelectedIndex
        ' The profile entry is the bare folder name, so it is stored unchanged.
        Dim sSelectedItem As String = ComboBox3.SelectedItem.ToString
        My.Settings.ProfileGame = sSelectedItem
        My.Settings.Save()
        MessageBox.Show("Selected Item Text: " & sSelectedItem & vbCrLf & "Index: " & indexItem.ToString)

    End Sub

End Class
