Imports Xunit
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls.MigrateProjectsXtraUserControl
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.Funciones

''' <summary>
''' ProcessStatus only holds values: each property read back equals what the initializer set, with
''' the enum values taken from the imported types.
''' </summary>
Public Class ProcessStatusTests

    <Fact>
    Public Sub RecordsAProjectsStepTypeAndStatus()
        Dim status As New ProcessStatus With {.ProjectId = 7, .ProjectName = "Norte", .StepProcess = StepProcess.Migrate,
                                              .TypeProcess = TypeProcess.Migration, .Status = StatusProcess.Running}
        Assert.Equal(7, status.ProjectId)
        Assert.Equal(StepProcess.Migrate, status.StepProcess)
        Assert.Equal(TypeProcess.Migration, status.TypeProcess)
        Assert.Equal(StatusProcess.Running, status.Status)
    End Sub

End Class
