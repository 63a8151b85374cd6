' Stand-in for the hidden-string helper that 002 calls (cryp.a). It decodes nothing: it hands back what it is given.
Namespace Global
    Friend NotInheritable Class cryp
        Public Shared Function a(ByVal s As String) As String
            Return s
        End Function
    End Class
End Namespace
