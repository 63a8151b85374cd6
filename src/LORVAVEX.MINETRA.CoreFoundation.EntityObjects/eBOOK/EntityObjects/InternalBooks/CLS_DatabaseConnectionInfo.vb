' Holds the settings for one database connection, with the string keys for each setting in the
' nested FieldName class. Every String property starts as String.Empty, so a new instance has no
' Nothing strings.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_DatabaseConnectionInfo    

    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const ProgramName As String = "eProgramName"
        Public Const ProgramSectionName As String = "eProgramSectionName"
        Public Const DatabaseType As String = "eDatabaseType"
        Public Const Server As String = "eServer"
        Public Const Database As String = "eDatabase"
        Public Const UserName As String = "eUserName"
        Public Const Password As String = "ePassword"
    End Class

#Region "Properties"
    Public Property Id As Integer
    Public Property ProgramName As String = String.Empty
    Public Property ProgramSectionName As String = String.Empty
    ''' <summary>
    ''' With no initializer this starts at 0, which is SQL, so an instance that never sets it reads
    ''' as SQL.
    ''' </summary>
    Public Property DatabaseType As eDatabaseType
    Public Property Server As String = String.Empty
    Public Property Database As String = String.Empty
    Public Property UserName As String = String.Empty
    Public Property Password As String = String.Empty
#End Region

#Region "Constant dor Database Type"
    ''' <summary>
    ''' SQL is the only member, so any other integer cast to this type has no name.
    ''' </summary>
    Public Enum eDatabaseType
        SQL = 0
    End Enum
#End Region

End Class
End Namespace
