Namespace My.Resources
    ''' <summary>
    ''' This library's images, embedded as plain resources (DefaultBackground.png: a blank placeholder background).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Friend ReadOnly Property DefaultBackground() As System.Drawing.Bitmap
            Get
                Using stream As Global.System.IO.Stream = GetType(Resources).Assembly.GetManifestResourceStream("LORVAVEX.MINETRA.CoreFoundation.DefaultBackground.png")
                    Return New System.Drawing.Bitmap(System.Drawing.Image.FromStream(stream))
                End Using
            End Get
        End Property
    End Module
End Namespace
