' Holds the display settings of one field within an OLAP cube, linked to its cube through
' OLAPCubeId; FieldNames gives the column name for each property, with Id mapped to num_doc.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_OLAPCubeFieldsCfgInfo
    Public Property Id As Integer
    Public Property OLAPCubeId As Integer
    ''' <summary>
    ''' The string properties start as String.Empty, so a new instance returns an empty string for
    ''' them, not Nothing, until they are set.
    ''' </summary>
    Public Property FieldName As String = String.Empty
    Public Property Caption As String = String.Empty
    ''' <summary>
    ''' A new instance reports a width of 112 until a caller sets it.
    ''' </summary>
    Public Property Width As Integer = 112
    Public Property formatString As String = String.Empty
    Public Property formatType As Integer
    Public Property area As Integer


    Public Class FieldNames
        Public Const Id As String = "num_doc"
        Public Const OLAPCubeId As String = "OLAPCubeId"
        Public Const FieldName As String = "fieldname"
        Public Const Caption As String = "caption"
        Public Const Width As String = "width"
        Public Const formatString As String = "formatString"
        Public Const formatType As String = "formatType"
        Public Const area As String = "area"
    End Class

End Class
End Namespace
