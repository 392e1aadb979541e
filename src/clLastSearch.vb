''' <summary>
''' Pairs a search string with the row of an occurrence.
''' </summary>
Public Class clLastSearch
    Public sSearchString As String
    Public iOccurenceRow As Integer
End Class
