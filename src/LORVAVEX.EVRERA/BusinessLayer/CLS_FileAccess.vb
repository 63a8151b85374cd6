Imports System.IO

Namespace BusinessLayer
    ''' <summary>
    ''' Reads and writes whole files as bytes.
    ''' </summary>
    Public Class CLS_FileAccess
        Public Shared Sub WriteFile(ByVal FileName As String, ByVal Data As Byte())
            File.WriteAllBytes(FileName, Data)
        End Sub

        Public Shared Function GetFileAsByteArray(ByVal FileName As String) As Byte()
            Return File.ReadAllBytes(FileName)
        End Function
    End Class
End Namespace
