' Collects a name for a new profile and, optionally, an existing profile to copy, then closes with
' an OK result once the input passes validation. The copy-source box is usable only while its
' checkbox is ticked. Clicking OK cleans the name in the text box itself, then rejects an empty
' name, a copy request without a source, or, when copying, a name that matches a listed source.
Imports System.IO
Public Class NewProfileDialog

    Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture

    Private Sub checkbCopyOf_CheckedChanged(sender As Object, e As EventArgs) Handles checkbCopyOf.CheckedChanged
        If checkbCopyOf.Checked Then
            combobCopySource.Enabled = True
        Else
            combobCopySource.Enabled = False
        End If
    End Sub

    Private Sub NewProfileDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        combobCopySource.Enabled = False
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Writing the cleaned name back means the user sees the stripped text; for example
        ' "my/prof?" becomes "myprof".
        txtProfileName.Text = _ClearProfileName(txtProfileName.Text)

        If txtProfileName.Text = "" Then
            MsgBox(ResourceManager.GetString("giveProfileName", ci), MsgBoxStyle.Information)
            Return
        End If

        If checkbCopyOf.Checked = True And combobCopySource.Text = "" Then
            MsgBox(ResourceManager.GetString("copyProfileHelptext", ci), MsgBoxStyle.Information)
            Return
        End If

        If checkbCopyOf.Checked = True Then
            For Each element As Object In combobCopySource.Items
                ' ToLower on both sides makes the match ignore case, so "Farm" clashes with an
                ' existing "farm"; this check runs only when copying is ticked.
                If element.ToString.ToLower = txtProfileName.Text.ToLower Then
                    MsgBox(ResourceManager.GetString("profileExists", ci), MsgBoxStyle.Information)
                    Return
                End If
            Next element
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Removes each character that GetInvalidPathChars reports, then the separators and wildcards
    ''' that set omits; a name made only of such characters comes back empty and the OK handler
    ''' rejects it.
    ''' </summary>
    Private Function _ClearProfileName(ByVal sProfilename As String) As String

        For Each c As Char In System.IO.Path.GetInvalidPathChars()
            sProfilename = sProfilename.Replace(c.ToString(), "")
        Next c

        'remove chars not in GetInvalidPathChars
        sProfilename = sProfilename.Replace("\", "")
        sProfilename = sProfilename.Replace("/", "")
        sProfilename = sProfilename.Replace("*", "")
        sProfilename = sProfilename.Replace("?", "")

        Return sProfilename

    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub checkbSGCopyOf_CheckedChanged(sender As Object, e As EventArgs) Handles checkbSGCopyOf.CheckedChanged
        If checkbSGCopyOf.Checked Then
            combobCopySGSource.Enabled = True
        Else
            ' Unlike the other copy box, this one also has its text cleared when unticked, so no
            ' stale source stays behind.
            combobCopySGSource.Text = ""
            combobCopySGSource.Enabled = False
        End If
    End Sub
End Class
