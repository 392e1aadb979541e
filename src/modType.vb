''' <summary>
''' Three flags that checkMod sets to classify a mod archive.
''' </summary>
Public Class modType
    Public isMod As Boolean
    Public isMap As Boolean
    Public isScript As Boolean
End Class
