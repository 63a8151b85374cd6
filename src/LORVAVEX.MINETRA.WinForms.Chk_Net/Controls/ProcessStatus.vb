' Holds one project's processing record (indexes, id, name, progress, step, type, status and
' messages) as plain auto-properties with no checks.
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls.MigrateProjectsXtraUserControl
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.Funciones

Namespace Controls
Public Class ProcessStatus

    Public Property Index As Integer
    Public Property ProjectIndex As Integer
    Public Property ProjectId As Integer
    Public Property ProjectName As String
    ''' <summary>
    ''' No range is enforced on Progress.
    ''' </summary>
    Public Property Progress As Decimal

    Public Property StepProcess As StepProcess
    Public Property TypeProcess As TypeProcess

    Public Property Status As StatusProcess
    Public Property Message As String
    ''' <summary>
    ''' Setting MessageError does not clear Message.
    ''' </summary>
    Public Property MessageError As String

End Class
End Namespace
