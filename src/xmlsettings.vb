' Stores and loads the settings as a small XML file at the path in Form1.sSettingsFile, and lists
' profile folder names. savesettings writes one Setting element per value, each with a single
' named attribute. readsettings scans every element for those attribute names, so both functions
' must agree on the names but not on element order.
Imports System.Xml

Module XMLSettings
    ''' <summary>
    ''' Returns True only when the settings folder exists or could be created and the whole file was
    ''' written; any exception becomes False. The first parameter is the value stored as
    ''' gamexmlfile, not the path being written.
    ''' </summary>
    Public Function savesettings(ByVal sSettingsXmlFile As String, ByVal sModRepository As String, ByVal sGameExeFile As String, ByVal sGamecontrollerReminder As String) As Boolean
        '' creates the xml setting file and writes the selected settings to it.
        Dim b_savesettings As Boolean = True
        ' GetDirectoryName strips the file name, so only the folder that will hold the settings
        ' file is checked and created.
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Form1.sSettingsFile)) Then
            '' make sure there is a folder for the settings
            Try
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Form1.sSettingsFile))
            Catch ex As Exception
                b_savesettings = False
            End Try
        End If
        If b_savesettings Then
            '' folder exists, start creating settings
            Try
                Dim oXmlSettings As XmlWriterSettings = New XmlWriterSettings()
                oXmlSettings.Indent = True

                ' Every save rewrites all four settings as a whole file rather than updating a
                ' single one.
                Using oWriter As XmlWriter = XmlWriter.Create(Form1.sSettingsFile, oXmlSettings)
                    oWriter.WriteStartDocument()
                    oWriter.WriteStartElement("Settings")
                    '' we just write one big batch here
                    oWriter.WriteStartElement("Setting")
                    oWriter.WriteAttributeString("gamexmlfile", sSettingsXmlFile)
                    oWriter.WriteEndElement()
                    oWriter.WriteStartElement("Setting")
                    oWriter.WriteAttributeString("modrepository", sModRepository)
                    oWriter.WriteEndElement()
                    oWriter.WriteStartElement("Setting")
                    oWriter.WriteAttributeString("gameexefile", sGameExeFile)
                    oWriter.WriteEndElement()
                    oWriter.WriteStartElement("Setting")
                    oWriter.WriteAttributeString("gamecontrollerreminder", sGamecontrollerReminder)
                    oWriter.WriteEndElement()
                    oWriter.WriteEndElement()
                    oWriter.WriteEndDocument()
                End Using
            Catch ex As Exception
                ''failed to create save file
                b_savesettings = False
            End Try
        End If
        savesettings = b_savesettings
    End Function
    Public Function readsettings() As String()
        '' reads settings from xml file
        Dim sGameSettings(3) As String
        ' When the file is missing, the user is warned and an empty string in slot 0 signals the
        ' failure; the other slots stay Nothing.
        If Not System.IO.File.Exists(Form1.sSettingsFile) Then
            MsgBox("Settings file not found!", MsgBoxStyle.Critical)
            sGameSettings(0) = ""
            Return sGameSettings
        End If

        ' DTDs are ignored and no resolver is set, so no external resources are fetched while
        ' reading.
        Using reader As XmlReader = New XmlTextReader(Form1.sSettingsFile) With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}

            With reader
                Do While .Read()
                    Select Case .NodeType
                        Case XmlNodeType.Element
                            ' Loop through the attributes collection.
                            If .AttributeCount > 0 Then
                                Try
                                    ' Every attribute of every element is checked, so a repeated
                                    ' name keeps its last value and unknown attributes are
                                    ' skipped.
                                    While .MoveToNextAttribute
                                        ' Store the value of a known attribute.
                                        If .Name = "gamexmlfile" Then
                                            sGameSettings(0) = .Value
                                        End If
                                        If .Name = "modrepository" Then
                                            sGameSettings(1) = .Value
                                        End If
                                        If .Name = "gameexefile" Then
                                            sGameSettings(2) = .Value
                                        End If
                                        If .Name = "gamecontrollerreminder" Then
                                            ' Only the exact text True counts as set; any other
                                            ' value, including lower-case true, stores False,
                                            ' converted to its string form on assignment.
                                            If .Value = "True" Then
                                                sGameSettings(3) = True
                                            Else
                                                sGameSettings(3) = False
                                            End If
                                        End If
                                    End While
                                Catch ex As Exception

                                End Try
                            End If
                    End Select
                Loop
            End With
        End Using

        readsettings = sGameSettings
    End Function
    Public Function readprofiles(ByVal sProfileFolder As String) As String()
        '' reads existing profiles in players games folder
        Dim sProfiles As String() = System.IO.Directory.GetDirectories(sProfileFolder)

        If Not sProfiles Is Nothing Then
            Try
                For i = 0 To sProfiles.Length - 1
                    ' Splitting on both separators keeps the last path segment, e.g.
                    ' C:\games\profile1 becomes profile1, so the array ends up holding folder
                    ' names only.
                    Dim sProfile() As String = sProfiles(i).Split("\"c, "/"c)
                    sProfiles(i) = sProfile(sProfile.Length - 1)
                Next
            Catch ex As Exception

            End Try
        End If

        readprofiles = sProfiles
    End Function

End Module
