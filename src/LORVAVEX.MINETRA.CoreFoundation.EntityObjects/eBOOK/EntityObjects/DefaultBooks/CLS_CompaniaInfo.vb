' Holds one company's identity data: tax ID, trade and legal names, phone and a nested fiscal
' address object. The RFC is stored exactly as assigned and is cleaned only when read, because the
' getter passes the private backing field through ParseRfcString on every access. The nested
' FieldName class supplies the column-name constants for the company columns, including the
' address ones.
Namespace eBook.EntityObjects.DefaultBooks
''' <summary>
''' Clase CLS_CompaniaInfo, esta clase encapsula todos los atributos de una mr que pertenece al Entity Model de eBook
''' </summary>
Public Class CLS_CompaniaInfo


#Region "Objetos Internos"
    ''' <summary>
    ''' Id maps to NUM_DOC and Telefono1 maps to Telefono; every other constant equals its own name.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Calle As String = "Calle"
        Public Const Colonia As String = "Colonia"
        Public Const CodigoPostal As String = "CodigoPostal"
        Public Const Fax As String = "Fax"
        Public Const Localidad As String = "Localidad"
        Public Const Municipio As String = "Municipio"
        Public Const NoExterior As String = "NoExterior"
        Public Const NoInterior As String = "NoInterior"
        Public Const NombreComercial As String = "NombreComercial"
        Public Const RazonSocial As String = "RazonSocial"
        Public Const Referencia As String = "Referencia"
        Public Const RFC As String = "RFC"
        Public Const Estado As String = "Estado"
        Public Const Telefono1 As String = "Telefono"
        Public Const Telefono2 As String = "Telefono2"
        Public Const Web As String = "Web"
        Public Const Correo As String = "Correo"
        Public Const Pais As String = "Pais"
    End Class
#End Region

#Region "Propiedades de la Entidad"
    Public Property Id() As Integer = 0

    ''' <summary>
    ''' Reading returns a cleaned copy while m_Rfc keeps the raw value. For example, storing "
    ''' AB.C-12 " reads back as "ABC12".
    ''' </summary>
    Public Property Rfc() As String
        Get
            Return ParseRfcString(m_Rfc)
        End Get
        Set(ByVal value As String)
            m_Rfc = value
        End Set
    End Property

    Public Property NombreComercial As String = String.Empty

    Public Property RazonSocial As String = String.Empty

    ''' <summary>
    ''' Domicilio Fiscal de la Empresa
    ''' </summary>
    Public Property DomicilioFical As New CLS_DomicilioInfo

    Public Property Telefono As String = String.Empty

#End Region

    ''' <summary>
    ''' Trims outer whitespace first, then removes every dot and hyphen, so inner spaces remain.
    ''' Null or empty input is returned unchanged. Being public, it can apply the same cleanup to
    ''' any RFC string.
    ''' </summary>
    Public Function ParseRfcString(Rfc As String) As String

        Dim rfcSpecialCharsFilter As String = Rfc
        If Not String.IsNullOrEmpty(Rfc) Then
            rfcSpecialCharsFilter = Rfc.Trim()
            rfcSpecialCharsFilter = Replace(rfcSpecialCharsFilter, ".", String.Empty)
            rfcSpecialCharsFilter = Replace(rfcSpecialCharsFilter, "-", String.Empty)
        End If

        Return rfcSpecialCharsFilter

    End Function

#Region "Campos Custom de la Tabla"
#End Region

#Region "Variables Internas"
    ''' <summary>
    ''' Starts as String.Empty, so Rfc reads as empty before any assignment.
    ''' </summary>
    Private m_Rfc As String = String.Empty
#End Region

End Class
End Namespace
