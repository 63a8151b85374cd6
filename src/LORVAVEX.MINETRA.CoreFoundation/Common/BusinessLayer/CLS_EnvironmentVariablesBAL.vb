' Resolves environment variable values for callers. The gallery and upload folders are read from
' project variables stored under the environment program code. Every other variable is delegated
' to the shared lookup in CLS_EnvironmentVariables. Any failure is written to the console and
' rethrown as a new exception.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Common.BusinessLayer
    Public Class CLS_EnvironmentVariablesBAL
        Private cp As New DataLayer.CLS_EnvironmentVariablesDAL
        Public Const TemplateVersion As String = "1.0.0.0"
        Public Const BookName As String = "EnvironmentVariables"

        Public Property ConnectionString As String

        ''' <summary>
        ''' Returns Object because the result can be a project variable's NumeroValue, Nothing, or
        ''' whatever the shared lookup returns for the other enum members.
        ''' </summary>
        Public Function GetEnvironmentVariableValue(ByVal Variable As EntityObjects.CLS_EnvironmentVariables.eVariable) As Object
            Try
                Select Case Variable
                    Case EntityObjects.CLS_EnvironmentVariables.eVariable.GalleryFolder, EntityObjects.CLS_EnvironmentVariables.eVariable.UploadFolder
                        Dim PVariableBAL As New CLS_ProjectVariableBAL
                        Select Case Variable
                            Case LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables.eVariable.GalleryFolder
                                ' The program code fills both key positions, and the variable name
                                ' picks the row; "GetGalleryFolder" here and "GetFotosPath" for
                                ' uploads.
                                Dim VariableInfo As CLS_ProjectVariableInfo = PVariableBAL.GetProjectVariable(EntityObjects.CLS_EnvironmentVariables.PROGRAM_CODE, EntityObjects.CLS_EnvironmentVariables.PROGRAM_CODE, "GetGalleryFolder")
                                If Not VariableInfo Is Nothing Then
                                    Return VariableInfo.NumeroValue
                                Else
                                    ' A missing project variable gives Nothing rather than an
                                    ' error, so callers must check for it.
                                    Return Nothing
                                End If
                            Case LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables.eVariable.UploadFolder
                                Dim VariableInfo As CLS_ProjectVariableInfo = PVariableBAL.GetProjectVariable(EntityObjects.CLS_EnvironmentVariables.PROGRAM_CODE, EntityObjects.CLS_EnvironmentVariables.PROGRAM_CODE, "GetFotosPath")
                                If Not VariableInfo Is Nothing Then
                                    Return VariableInfo.NumeroValue
                                Else
                                    Return Nothing
                                End If
                            Case Else
                                Return Nothing
                        End Select
                    Case Else
                        Return EntityObjects.CLS_EnvironmentVariables.GetEnvironmentVariableValue(Variable)
                End Select
            Catch ex As Exception
                Dim msg As String = String.Format("Error getting variable. {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

    End Class
End Namespace
