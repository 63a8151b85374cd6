' Forwards module-variable insert, update, delete and search calls, plus help-table lookups, to
' CLS_ModuleVariablesDAL. The connection string is kept in a local field and copied to the data
' object whenever it is set.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.BusinessLayer
    Public Class CLS_ModuleVariablesBAL
        Public Property ConnectionString As String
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
        Private _ConnectionString As String
        ''' <summary>
        ''' Created by the field initializer before any property can be set, and never reassigned
        ''' here. The ConnectionString setter therefore finds it present and forwards the value.
        ''' </summary>
        Private _DAL As New CLS_ModuleVariablesDAL


        Public Function Insert(ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
            Return _DAL.Insert(ModuleVariablesInfo)
        End Function

        Public Function Update(ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
            Return _DAL.Update(ModuleVariablesInfo)
        End Function

        Public Function Delete(ModuleVarianlesInfo As CLS_ModuleVariablesInfo) As Integer
            Return _DAL.Delete(ModuleVarianlesInfo)
        End Function


        ''' <summary>
        ''' Returns an array of matches built from the filter object, unlike the List results of the
        ''' other business classes.
        ''' </summary>
        Public Function findBy(Var As CLS_ModuleVariablesInfo) As CLS_ModuleVariablesInfo()
            Return _DAL.findBy(Var)
        End Function

        Public Function GetSimpleHelpTable() As DataTable
            Return _DAL.GetSimpleHelpTable

        End Function

        ''' <summary>
        ''' Overload that passes an option type to the data layer; the parameterless version above
        ''' passes none.
        ''' </summary>
        Public Function GetSimpleHelpTable(OptionType As String) As DataTable
            Return _DAL.GetSimpleHelpTable(OptionType)
        End Function


    End Class
End Namespace
