' Holds the product version. Every new instance sets EstuderVersion by passing ProductVersion
' through cryp.a, rather than storing the raw constant.
Namespace Estuder.EntityObjects
Public Class CLS_ProductInfo
    Public Const ProductVersion As String = "5.2.2.5"
    Public Const Field_Id As String = "Id"
    Public Const Field_EstuderVersion As String = "EstuderVersion"

    Public Property Id As Long
    Public Property EstuderVersion As String = String.Empty

    Public Sub New()
        EstuderVersion = cryp.a(ProductVersion)
    End Sub

End Class
End Namespace
