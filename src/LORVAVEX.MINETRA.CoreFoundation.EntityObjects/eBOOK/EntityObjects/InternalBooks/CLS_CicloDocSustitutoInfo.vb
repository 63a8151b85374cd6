' Holds one record of a document being replaced by another within a cycle: who requested it, why,
' at which step, who performed it and when, plus two integer flags. The nested FieldNames
' constants give the column name for each property, so the record's storage columns and its
' properties stay matched by name.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_CicloDocSustitutoInfo
#Region " Field Names Collection "
    ''' <summary>
    ''' Most constants equal their property name; Id is the exception and reads the "Num_Doc"
    ''' column.
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const BookId As String = "BookId"
        Public Const IdCiclo As String = "IdCiclo"
        Public Const GrupoFirmanteIdSolicitud As String = "GrupoFirmanteIdSolicitud"
        Public Const InicialesSolicitante As String = "InicialesSolicitante"
        Public Const IdDoctoSustituido As String = "IdDoctoSustituido"
        Public Const MotivoSustitucion As String = "MotivoSustitucion"
        Public Const OrdenPasoOrigenSustitucion As String = "OrdenPasoOrigenSustitucion"
        Public Const GrupoFirmanteIdSustituyo As String = "GrupoFirmanteIdSustituyo"
        Public Const InicialesSustituyo As String = "InicialesSustituyo"
        Public Const IdDoctoSustituto As String = "IdDoctoSustituto"
        Public Const FechaSustitucion As String = "FechaSustitucion"
        Public Const DescartaDoctoSustituido As String = "DescartaDoctoSustituido"
        Public Const Sustituido As String = "Sustituido"

    End Class
#End Region
    ''' <summary>
    ''' Only Id is an Integer; the other numeric identifiers and the step order are Double, so
    ''' values mapped into them must fit a Double.
    ''' </summary>
    Public Property Id As Integer
    Public Property BookId As Double
    Public Property IdCiclo As Double
    Public Property GrupoFirmanteIdSolicitud As Double
    Public Property InicialesSolicitante As String
    Public Property IdDoctoSustituido As Double
    Public Property MotivoSustitucion As String
    Public Property OrdenPasoOrigenSustitucion As Double
    Public Property GrupoFirmanteIdSustituyo As Double
    Public Property InicialesSustituyo As String
    Public Property IdDoctoSustituto As Double
    Public Property FechaSustitucion As Date
    ''' <summary>
    ''' Both flags are Integer, not Boolean, and default to 0 when unset.
    ''' </summary>
    Public Property DescartaDoctoSustituido As Integer
    Public Property Sustituido As Integer
End Class
End Namespace
