' Shows a first-run notice in a dialog, in German, Spanish or English depending on the culture
' that was current when the form was created. The load handler builds the whole message as one
' string and puts it in the text box. The two buttons only set the dialog's result and close it,
' so whoever opened the dialog decides what OK or Cancel leads to.
Imports System.Globalization

Public Class welcome
    ''' <summary>
    ''' Captured when the form instance is created, so a culture change after that point does not
    ''' affect the language chosen on load.
    ''' </summary>
    Dim ci As CultureInfo = CultureInfo.CurrentCulture

    ''' <summary>
    ''' Sets DialogResult before closing so that a caller using ShowDialog receives OK; the dialog
    ''' itself does nothing else with the choice.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns Cancel to the caller. The text tells the user that Cancel exits the program, but
    ''' that reaction belongs to whoever opened the dialog.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the message piece by piece with vbCrLf separators, where a line adding only vbCrLf
    ''' leaves an empty line between sections, and assigns the finished string to the text box in
    ''' one step.
    ''' </summary>
    Private Sub welcome_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sWelcome As String = ""
        ' The culture name is compared as an exact string, so only de-DE gets German; de-AT or
        ' de-CH, for example, fall through to the English branch.
        If (ci.ToString = "de-DE") Then
            sWelcome = "Du benutzt den FS15-ModmanagerPro zu ersten Mal? Dann lies dies bitte sorgfältig!" & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "(1) FS15-ModmanagerPro benutzt symbolische Dateisystem-Links. Das spart einen Haufen Platz auf deiner Festplatte." & vbCrLf
            sWelcome += "Leider ist Microsoft der Ansicht, dass das gefährlich sein kann (womit sie in einigen Fällen natürlich auch Recht haben)." & vbCrLf
            sWelcome += "Deshalb musst du diesem Programm vertrauen und ihm Administratorrechte gewähren." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "(2) Bereite dein System vor:" & vbCrLf
            sWelcome += "(2a) Erstelle ein Verzeichnis an einem Ort deiner Wahl und verlege alle deine FarmingSimlator Mod Dateien von ihrem ursprünglichen Ort (normalerweise '<Eigene Dateien>\my games\FarmingSimulator 2015\mods') in diesen neuen Ordner." & vbCrLf
            sWelcome += "(2b) Diesen Ordner nennen wir deinen Mod-Archiv Ordner. Diesen Ordner musst du in den Einstellungen von FS15-ModmanagerPro angeben." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "Falls irgendetwas schief geht: Ich kann nichts dafür! Ich werde auch niemals deine Spielspeicher (Savegames) anfassen." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "Wenn du dein System jetzt erstmal vorbereiten möchtest, klicke auf Abbruch um das Programm zu verlassen." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "Wenn du dies später nochmal lesen möchtest, klicke im Hauptmenu auf 'Hilfe' - 'Moin'."
        ElseIf (ci.ToString = "es-ES") Then
            sWelcome = "Esta parece ser la primera vez que utilizas FS15-ModmanagerPro, por lo que te rogamos que leas detenidamente estas instrucciones!" & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "(1) FS15-ModmanagerPro utiliza el sistema de enlaces simbólicos (SymLinks). Este método te permitira ahorrar mucho espacio en tu disco duro." & vbCrLf
            sWelcome += "Desafortunadamente, Microsoft piensa que los symlinks pueden ser dañinos para tu sistema windows (y probablemente esté en lo cierto en algunos casos)." & vbCrLf
            sWelcome += "Por lo tanto, deberás confiar en este programa y darle acceso de administrador." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "(2) Pasos para preparar el sistema:" & vbCrLf
            sWelcome += "(2a) Define y crea una carpeta para el repositorio de mods y mueve allí todos los mods y mapas que utilizas (normalmente moveras desde '<Documentos>\my games\FarmingSimulator 2015\mods') a la nueva carpeta creada." & vbCrLf
            sWelcome += "(2b) Esta nueva carpeta es tu almacen de mods y mapas. Dejame saber cual es seleccionandolo en el siguiente diálogo." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "Si cualquier cosa ocurre, no me eches a mi la culpa, yo no voy a tocar tus savegames." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "Si necesitas crear la nueva carpeta ahora, click 'Cancel' y saldrás del programa." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "Si quieres leer estas instrucciones posteriormente, podrás encontrarlas en el menú principal ('Ayuda' - 'Bienvenida')."
        Else
            sWelcome = "This seems to be the first time you use FS15-ModmanagerPro, so please read this carefully!" & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "(1) FS15-ModmanagerPro uses symbolic filesystem links. This method saves a lot of space on your harddisk." & vbCrLf
            sWelcome += "Unfortunately, Microsoft thinks, symbolic links can be harmful to the security of your Windows system (and they are probably right in some cases)." & _
                "Therefore, you have to trust this program and grant it Administrator rights." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "(2) Prepare your system." & vbCrLf
            sWelcome += "(2a) Create a directory of your choice and move all your FarmingSimlator mod files from their original place (usually '<your documents>\my games\FarmingSimulator 2015\mods') to this new folder." & vbCrLf
            sWelcome += "(2b) This new folder is called your mod repository. Let me know where it is by selecting it in the settings dialog." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "If anything goes wrong: Don´t blame me! I will never touch your savegame files." & vbCrLf
            sWelcome += vbCrLf
            sWelcome += "If you want to prepare your system now, click 'Cancel' to exit this program." & vbCrLf
            sWelcome += vbCrLf
            ' The last piece has no trailing vbCrLf, so the text ends without an empty line.
            sWelcome += "If you want to read this again later you can find it in the main menu ('Help' - 'Welcome')."
        End If

        TextBox1.Text = sWelcome
    End Sub
End Class
