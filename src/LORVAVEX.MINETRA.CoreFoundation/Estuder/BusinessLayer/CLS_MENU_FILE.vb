' Business-layer wrapper for menu option records, backed by a CLS_FILE01 data object that is
' created in the constructor and used by every method. Most methods forward their arguments to
' that data object and return its result. Save chooses between insert and update from the record's
' Id. GetMenuOption searches by menu id and returns the first match. The connection string can be
' passed to the constructor or set later through the property, which pushes it to the data object.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.BusinessLayer

    Public Class CLS_MENU_FILE
        Private _DAL As CLS_FILE01
        Public Sub New()
            _DAL = New CLS_FILE01()
        End Sub


        Public Sub New(ConnectionString As String)
            _DAL = New CLS_FILE01(ConnectionString)
        End Sub

        Private _ConnectionString As String
        ''' <summary>
        ''' The getter returns only a value set through this property. A string given to the
        ''' constructor goes straight to the data object, so after New(ConnectionString) this getter
        ''' returns Nothing until the property is set.
        ''' </summary>
        Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
                If _DAL IsNot Nothing Then
                    _DAL.ConnectionString = value
                End If
            End Set
        End Property

        Public Function GetEntityObject(Id As Integer, IncludeFile As Boolean) As CLS_MenuOptionInfo
            Return _DAL.GetEntityObject(Id, IncludeFile)
        End Function

        Public Function Save(ItemConfig As CLS_MenuOptionInfo) As Integer
            ' An Id of 0 marks a new record and is inserted. Any other Id is updated. The return
            ' value is whatever the data layer's Insert or Update returns.
            If ItemConfig.Id = 0 Then
                Return _DAL.Insert(ItemConfig)
            Else
                Return _DAL.Update(ItemConfig)
            End If
        End Function

        Public Function FindBy(ItemConfig As CLS_MenuOptionInfo, ByVal IncludeFile As Boolean) As List(Of CLS_MenuOptionInfo)
            Return _DAL.FindBy(ItemConfig, IncludeFile)
        End Function

        Public Function GetMenuOption(MenuId As Integer) As CLS_MenuOptionInfo
            Dim Result As CLS_MenuOptionInfo = Nothing
            Try
                Dim MenuOptionFilter = New CLS_MenuOptionInfo
                MenuOptionFilter.MenuId = MenuId
                Dim MenuOptions As List(Of CLS_MenuOptionInfo) = Me.FindBy(MenuOptionFilter, False)
                If MenuOptions IsNot Nothing AndAlso MenuOptions.Count > 0 Then
                    ' When several options share the menu id, only the first one is returned, in
                    ' the order FindBy produced them.
                    Result = MenuOptions.Item(0)
                Else
                    Throw New Exception("GetMenuOption: No se ha encontrado ningún elemento que coincide con el criterio de búsqueda")
                End If
            Catch ex As Exception
                Dim Message As String = String.Format("GetMenuOption: Strings:{0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
            Return Result
        End Function

        Public Function GetOptionTable() As DataTable
            Return _DAL.GetOptionTable()
        End Function

        Public Function GetOptionTable(IncludeFileData As Boolean) As Data.DataTable
            Return _DAL.GetOptionTable(IncludeFileData)
        End Function
    End Class

End Namespace
