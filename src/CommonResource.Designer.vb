Namespace My.Resources
    ''' <summary>
    ''' Strongly typed access to the strings in CommonResource.resx.
    ''' </summary>
    Friend Class CommonResource
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FS15_ModmanagerPro.CommonResource", GetType(CommonResource).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
    End Class
End Namespace
