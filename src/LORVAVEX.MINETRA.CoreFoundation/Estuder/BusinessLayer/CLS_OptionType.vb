' Business layer for option-type records, backed by a CLS_EXEC02 data object created in the
' constructor. A record can be fetched by numeric Id or by option-type name, and an Id can be
' looked up from a name. Lookups, the table and FindBy forward directly to the data object. Save
' adds the only logic: it rejects Nothing, picks insert or update from the Id, and rewraps any
' error after writing it to the console.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.BusinessLayer
    Public Class CLS_OptionType
        Private _DAL As CLS_EXEC02
        Public Sub New()
            _DAL = New CLS_EXEC02()
        End Sub

        Public Sub New(ConnectionString As String)
            ' The string goes only to the data object. The ConnectionString getter stays Nothing
            ' until the property itself is set.
            _DAL = New CLS_EXEC02(ConnectionString)
        End Sub
        Private _ConnectionString As String
        Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
                If _DAL IsNot Nothing Then
                    _DAL.ConnectionString = _ConnectionString
                End If
            End Set
        End Property


        Public Function GetEntityObject(Id As Integer) As CLS_OptionTypeInfo
            Return _DAL.GetEntityObject(Id)
        End Function

        Public Function GetEntityObject(OptionType As String) As CLS_OptionTypeInfo
            Return _DAL.GetEntityObject(OptionType)
        End Function

        ''' <summary>
        ''' Resolves an option-type name to its numeric Id through the data layer.
        ''' </summary>
        Public Function GetId(OptionType As String) As Integer
            Return _DAL.GetId(OptionType)
        End Function

        Public Function GetOptionTypeTable() As DataTable
            Return _DAL.GetOptionTypeTable()
        End Function

        Public Function Save(ExeConfig As CLS_OptionTypeInfo) As Integer
            Try
                If ExeConfig IsNot Nothing Then
                    ' An Id of 0 means a new record to insert. Any other Id updates the existing
                    ' record.
                    If ExeConfig.Id = 0 Then
                        Return _DAL.Insert(ExeConfig)
                    Else
                        Return _DAL.Update(ExeConfig)
                    End If

                Else
                    Throw New Exception("Save:No hay información para procesar(Argumentos nulos)")
                End If

            Catch ex As Exception
                Dim Message As String = String.Format("Save:Strings: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        Public Function FindBy(ExeConfig As CLS_OptionTypeInfo) As List(Of CLS_OptionTypeInfo)
            Return _DAL.FindBy(ExeConfig)
        End Function


    End Class
End Namespace
