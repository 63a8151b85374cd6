''' <summary>
''' Event data holding a grid cell's row and column indexes with a Boolean enable value, all set by
''' the constructor.
''' </summary>
Public Class DataGridEnableEventArgs
    Inherits EventArgs

    Public Property Column As Integer
    Public Property Row As Integer
    Public Property EnableValue As Boolean

    ''' <summary>
    ''' Takes the row before the column.
    ''' </summary>
    Public Sub New(row As Integer, col As Integer, val As Boolean)
        Me.Row = row : Me.Column = col : Me.EnableValue = val
    End Sub


End Class
