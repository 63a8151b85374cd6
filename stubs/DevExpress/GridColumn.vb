' Stand-in for DevExpress XtraGrid, which no registry serves: GridColumn with only the members that 005's
' CLS_DetailGridColumn shadows. There is no grid behind it; the members only hold what they are given.
Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Public Property DisplayFormat As Object
        Public Property FieldName As String
        Public Property [ReadOnly] As Boolean
        Public ReadOnly Property View As Object
        Public Property Width As Integer
    End Class
End Namespace
