Imports System.IO

Namespace BusinessLayer
    Public Class CLS_Image
        ''' <summary>
        ''' The image encoded in the given format.
        ''' </summary>
        Public Shared Function ConvertImageToByteArray(ByVal Image As System.Drawing.Image, ByVal Format As System.Drawing.Imaging.ImageFormat) As Byte()
            ' ToArray copies the stream's contents after Save, so the returned bytes hold the
            ' whole encoded image even though ms is disposed.
            Using ms As New MemoryStream()
                Image.Save(ms, Format)
                Return ms.ToArray()
            End Using
        End Function
    End Class
End Namespace
