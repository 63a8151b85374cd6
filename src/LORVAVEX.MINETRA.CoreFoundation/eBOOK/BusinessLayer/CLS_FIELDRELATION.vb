' Holds a pair of field names, one read as the source and one as the target of a relation. Both
' stay Nothing until they are set, and the class has no other behavior.
Imports System

Namespace eBook.BusinessLayer
Public Class CLS_FIELDRELATION

#Region "PROPIEDADES"

    Private _cmpOrigen As String
    Public Property SourceField As String

        Get
            Return _cmpOrigen
        End Get
        Set(value As String)
            _cmpOrigen = value
        End Set

    End Property

    Private _cmpDestino As String
    Public Property TargetField As String

        Get
            Return _cmpDestino
        End Get

        Set(value As String)
            _cmpDestino = value
        End Set

    End Property

#End Region

End Class
End Namespace
