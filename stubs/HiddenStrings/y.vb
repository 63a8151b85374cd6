' Stand-in for the hidden-string helper that 005's resource classes call (y.a). It decodes nothing: it hands back
' the key's own text. 005 holds no such resources, so each lookup of ImageResources/ImageResources2 throws
' MissingManifestResourceException.
Namespace Global
    Friend NotInheritable Class y
        Public Shared Function a(ByVal n As Integer) As String
            Return n.ToString()
        End Function
    End Class
End Namespace
