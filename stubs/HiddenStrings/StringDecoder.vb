' Stand-in for the hidden-string helper that 004 calls (StringDecoder.Decode). It decodes nothing: it hands back
' the key's own text, so ConfigInfo's PropertyChanged names are that text.
Namespace Global
    Friend NotInheritable Class StringDecoder
        Public Shared Function Decode(ByVal n As Integer) As String
            Return n.ToString()
        End Function
    End Class
End Namespace
