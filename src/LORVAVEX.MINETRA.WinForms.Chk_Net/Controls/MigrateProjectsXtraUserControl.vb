Namespace Controls
''' <summary>
''' Holds the step and kind of a project migration that ProcessStatus records.
''' </summary>
Public Class MigrateProjectsXtraUserControl

    Public Enum StepProcess
        Pending
        Backup
        Migrate
        Finished
    End Enum

    Public Enum TypeProcess
        Migration
        Restore
    End Enum

End Class
End Namespace
