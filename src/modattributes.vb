''' <summary>
''' Holder for the text values readDescription takes from modDesc.xml.
''' </summary>
Public Class modattributes
    Public sTitle As String
    Public sAuthor As String
    Public sVersion As String
    Public sDescription As String
    Public sIconFileName As String
End Class
