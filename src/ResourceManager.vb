''' <summary>
''' Looks up a resource string by key and culture from the CommonResource resource set.
''' </summary>
Public Class ResourceManager
    Public Shared Function GetString(data As String, cultureInfo As Globalization.CultureInfo) As String
        Return My.Resources.CommonResource.ResourceManager.GetString(data, cultureInfo)
    End Function
End Class
