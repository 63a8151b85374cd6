' Describes an OLAP cube: its name, its description, the report source it draws on, a layout file
' name, and flags for print preview and Excel export; FieldName gives column names, with Id mapped
' to num_doc.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_OLAPCubeInfo
    Public Property Id As Integer
    Public Property Name As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property ReportSourceId As Integer
    Public Property LayoutFileName As String = String.Empty
    ''' <summary>
    ''' Boolean properties default to False, so both print preview and Excel export are off on a new
    ''' instance.
    ''' </summary>
    Public Property AllowPrintPreview As Boolean
    Public Property AllowExportExcel As Boolean

    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const Name As String = "name"
        Public Const Description As String = "description"
        Public Const ReportSourceId As String = "reportsourceid"
        Public Const AllowPrintPreview As String = "AllowPrintPreview"
        Public Const AllowExportExcel As String = "AllowExportExcel"

    End Class
End Class
End Namespace
