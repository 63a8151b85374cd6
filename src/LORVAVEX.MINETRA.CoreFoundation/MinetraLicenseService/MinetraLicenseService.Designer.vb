Imports System.Xml.Serialization
Imports System.CodeDom.Compiler
Namespace MinetraLicenseService
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=False)>
Public Class AuthSoapHd
    Inherits System.Web.Services.Protocols.SoapHeader

    Private userNameField As String

    Private passwordField As String

    Private anyAttrField() As System.Xml.XmlAttribute

    Public Property UserName() As String
        Get
            Return Me.userNameField
        End Get
        Set
            Me.userNameField = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAnyAttributeAttribute()>
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set
            Me.anyAttrField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
Public Class CLS_ClientInfo

    Private idField As Integer

    Private codeField As String

    Private nameField As String

    Private addressField As String

    Private emailField As String

    Private passwordField As String

    Private commentsField As String

    Private creationDateField As Date

    Private parentIdField As Integer

    Private clientTypeField As eClientType

    Private phoneNumberField As String

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property

    Public Property Address() As String
        Get
            Return Me.addressField
        End Get
        Set
            Me.addressField = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return Me.commentsField
        End Get
        Set
            Me.commentsField = value
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            Return Me.creationDateField
        End Get
        Set
            Me.creationDateField = value
        End Set
    End Property

    Public Property ParentId() As Integer
        Get
            Return Me.parentIdField
        End Get
        Set
            Me.parentIdField = value
        End Set
    End Property

    Public Property ClientType() As eClientType
        Get
            Return Me.clientTypeField
        End Get
        Set
            Me.clientTypeField = value
        End Set
    End Property

    Public Property PhoneNumber() As String
        Get
            Return Me.phoneNumberField
        End Get
        Set
            Me.phoneNumberField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
Public Class CLS_FoliosControlInfo

    Private idField As Integer

    Private idLicenciaField As Single

    Private idProductoField As Single

    Private cargoField As Single

    Private creditoField As Single

    Private referenciaField As String

    Private origenField As String

    Private usrMovimientoField As String

    Private orderIdField As Single

    Private descLicenciaField As String

    Private descProductoField As String

    Public Property id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property

    Public Property IdLicencia() As Single
        Get
            Return Me.idLicenciaField
        End Get
        Set
            Me.idLicenciaField = value
        End Set
    End Property

    Public Property IdProducto() As Single
        Get
            Return Me.idProductoField
        End Get
        Set
            Me.idProductoField = value
        End Set
    End Property

    Public Property Cargo() As Single
        Get
            Return Me.cargoField
        End Get
        Set
            Me.cargoField = value
        End Set
    End Property

    Public Property Credito() As Single
        Get
            Return Me.creditoField
        End Get
        Set
            Me.creditoField = value
        End Set
    End Property

    Public Property Referencia() As String
        Get
            Return Me.referenciaField
        End Get
        Set
            Me.referenciaField = value
        End Set
    End Property

    Public Property Origen() As String
        Get
            Return Me.origenField
        End Get
        Set
            Me.origenField = value
        End Set
    End Property

    Public Property UsrMovimiento() As String
        Get
            Return Me.usrMovimientoField
        End Get
        Set
            Me.usrMovimientoField = value
        End Set
    End Property

    Public Property OrderId() As Single
        Get
            Return Me.orderIdField
        End Get
        Set
            Me.orderIdField = value
        End Set
    End Property

    Public Property DescLicencia() As String
        Get
            Return Me.descLicenciaField
        End Get
        Set
            Me.descLicenciaField = value
        End Set
    End Property

    Public Property DescProducto() As String
        Get
            Return Me.descProductoField
        End Get
        Set
            Me.descProductoField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
Public Class CLS_LicenseInfo

    Private idField As Integer

    Private serialKeyField As String

    Private clientIdField As Integer

    Private creationDateField As Date

    Private expirationDateField As Date

    Private maximumProjectsField As Integer

    Private maximumUsersField As Integer

    Private statusField As eStatus

    Private verificationDateField As Date

    Private licenseTypeField As eType

    Private licenseKeyField As String

    Private hasNeverBeenUsedField As Boolean

    Private securityCodeField As String

    Private emailField As String

    Private secretQuestionField As String

    Private secretAnswerField As String

    Private isLibraryField As Boolean

    Private libraryNameField As String

    Private commentField As String

    Private isMasterField As Boolean

    Private clientTypeField As eClientType

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property

    Public Property SerialKey() As String
        Get
            Return Me.serialKeyField
        End Get
        Set
            Me.serialKeyField = value
        End Set
    End Property

    Public Property ClientId() As Integer
        Get
            Return Me.clientIdField
        End Get
        Set
            Me.clientIdField = value
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            Return Me.creationDateField
        End Get
        Set
            Me.creationDateField = value
        End Set
    End Property

    Public Property ExpirationDate() As Date
        Get
            Return Me.expirationDateField
        End Get
        Set
            Me.expirationDateField = value
        End Set
    End Property

    Public Property MaximumProjects() As Integer
        Get
            Return Me.maximumProjectsField
        End Get
        Set
            Me.maximumProjectsField = value
        End Set
    End Property

    Public Property MaximumUsers() As Integer
        Get
            Return Me.maximumUsersField
        End Get
        Set
            Me.maximumUsersField = value
        End Set
    End Property

    Public Property Status() As eStatus
        Get
            Return Me.statusField
        End Get
        Set
            Me.statusField = value
        End Set
    End Property

    Public Property VerificationDate() As Date
        Get
            Return Me.verificationDateField
        End Get
        Set
            Me.verificationDateField = value
        End Set
    End Property

    Public Property LicenseType() As eType
        Get
            Return Me.licenseTypeField
        End Get
        Set
            Me.licenseTypeField = value
        End Set
    End Property

    Public Property LicenseKey() As String
        Get
            Return Me.licenseKeyField
        End Get
        Set
            Me.licenseKeyField = value
        End Set
    End Property

    Public Property HasNeverBeenUsed() As Boolean
        Get
            Return Me.hasNeverBeenUsedField
        End Get
        Set
            Me.hasNeverBeenUsedField = value
        End Set
    End Property

    Public Property SecurityCode() As String
        Get
            Return Me.securityCodeField
        End Get
        Set
            Me.securityCodeField = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
        End Set
    End Property

    Public Property SecretQuestion() As String
        Get
            Return Me.secretQuestionField
        End Get
        Set
            Me.secretQuestionField = value
        End Set
    End Property

    Public Property SecretAnswer() As String
        Get
            Return Me.secretAnswerField
        End Get
        Set
            Me.secretAnswerField = value
        End Set
    End Property

    Public Property IsLibrary() As Boolean
        Get
            Return Me.isLibraryField
        End Get
        Set
            Me.isLibraryField = value
        End Set
    End Property

    Public Property LibraryName() As String
        Get
            Return Me.libraryNameField
        End Get
        Set
            Me.libraryNameField = value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return Me.commentField
        End Get
        Set
            Me.commentField = value
        End Set
    End Property

    Public Property IsMaster() As Boolean
        Get
            Return Me.isMasterField
        End Get
        Set
            Me.isMasterField = value
        End Set
    End Property

    Public Property ClientType() As eClientType
        Get
            Return Me.clientTypeField
        End Get
        Set
            Me.clientTypeField = value
        End Set
    End Property
End Class
End Namespace
