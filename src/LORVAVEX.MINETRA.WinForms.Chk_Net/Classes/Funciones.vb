Namespace Classes
''' <summary>
''' Holds the outcome of a project migration that ProcessStatus records.
''' </summary>
Public Module Funciones

    Public Enum StatusProcess
        Waiting
        Running
        Completed
        Failed
    End Enum

End Module
End Namespace
