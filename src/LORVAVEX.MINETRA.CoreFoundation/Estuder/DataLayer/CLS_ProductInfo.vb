Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Estuder.DataLayer
    ''' <summary>
    ''' The product record (the installed Estuder version) in the PRODUCT_INFO table.
    ''' </summary>
    Public Class CLS_ProductInfo
        Private _ConnectionString As String

        ''' <summary>
        ''' The system connection of [GLOBAL].CONFIG until one is set.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                If String.IsNullOrEmpty(_ConnectionString) Then
                    Return EVRERA.GLOBAL.CONFIG.SystemConnectionString
                End If
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' The stored record (the first one); a new record (Id 0) when none is stored.
        ''' </summary>
        Public Function GetEntityObject() As EntityObjects.CLS_ProductInfo
            Dim p As New EntityObjects.CLS_ProductInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT TOP(1) Id, EstuderVersion FROM PRODUCT_INFO ORDER BY Id", ConnectionString)
            If dt.Rows.Count > 0 Then
                p.Id = CLng(dt.Rows(0)(EntityObjects.CLS_ProductInfo.Field_Id))
                p.EstuderVersion = If(IsDBNull(dt.Rows(0)(EntityObjects.CLS_ProductInfo.Field_EstuderVersion)), String.Empty, CStr(dt.Rows(0)(EntityObjects.CLS_ProductInfo.Field_EstuderVersion)))
            End If
            Return p
        End Function

        ''' <summary>
        ''' The new record's Id.
        ''' </summary>
        Public Function Insert(ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
            Return CInt(SqlHelper.ExecuteScalar("INSERT INTO PRODUCT_INFO (EstuderVersion) VALUES (@EstuderVersion); SELECT SCOPE_IDENTITY()", ConnectionString,
                                                New SqlParameter("@EstuderVersion", ProductInfo.EstuderVersion)))
        End Function

        ''' <summary>
        ''' The number of records changed.
        ''' </summary>
        Public Function Update(ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE PRODUCT_INFO SET EstuderVersion = @EstuderVersion WHERE Id = @Id", ConnectionString,
                                             New SqlParameter("@EstuderVersion", ProductInfo.EstuderVersion), New SqlParameter("@Id", ProductInfo.Id))
        End Function

    End Class
End Namespace
