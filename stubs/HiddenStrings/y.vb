' Stand-in for the hidden-string helper that 005's resource classes call (y.a). It decodes nothing: it hands back
' the key's own text, so resource names built from it find nothing and the images come back as Nothing.
Namespace Global
    Friend NotInheritable Class y
        Public Shared Function a(ByVal n As Integer) As String
            Return n.ToString()
        End Function
    End Class
End Namespace
