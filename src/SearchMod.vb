''' <summary>
''' Search window that turns on KeyPreview so Escape closes it from any focused control, selects the
''' search box text on load unless text is already selected, and closes when Search is clicked.
''' </summary>
Public Class SearchMod

    Private Sub SearchMod_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        If txtSearch.SelectionLength = 0 Then txtSearch.SelectAll()
    End Sub

    Private Sub SearchMod_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Me.Close()
    End Sub
End Class
