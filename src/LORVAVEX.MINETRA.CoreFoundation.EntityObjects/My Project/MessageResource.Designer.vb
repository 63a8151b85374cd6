Namespace My.Resources
    ''' <summary>
    ''' Strongly-typed access to MessageResource.resx.
    ''' </summary>
    Friend Class MessageResource
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.CoreFoundation.MessageResource", GetType(MessageResource).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property ex0100001() As String
            Get
                Return ResourceManager.GetString("ex0100001")
            End Get
        End Property
    End Class
End Namespace
