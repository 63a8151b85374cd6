' Stand-in for the hidden-string helper that 006 calls (StringTable.a). It decodes nothing: it hands back
' the key's own text, so a caller that needs a real value (e.g. a separator) sets it itself.
Friend NotInheritable Class StringTable
    Public Shared Function a(ByVal n As Integer) As String
        Return n.ToString()
    End Function
End Class
