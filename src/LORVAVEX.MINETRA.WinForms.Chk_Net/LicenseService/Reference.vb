' Holds support types for an XML web service client. Each *CompletedEventArgs class wraps the
' object array handed to it with an error, a cancel flag and the caller's state. Its Result
' property throws the call's failure or cancellation first, and only then casts element zero to
' the operation's return type. The CLS_ classes are plain XmlSerializer types in the tempuri.org
' namespace. Their public read/write properties, backed by private fields, carry the data, with no
' validation or change notification.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LicenseService
    
    ''' <summary>
    ''' The constructor is Friend, so only code in this assembly builds these args. Application code
    ''' just reads them in completion handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CreateProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Return values of the call in reply order. Only element 0 is read here.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept by reference and not copied, so Result reads it at access time.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' From AsyncCompletedEventArgs: if Error is set this throws a
                ' TargetInvocationException wrapping it, and if Cancelled is true it throws
                ' InvalidOperationException. A failed call never yields a default value.
                Me.RaiseExceptionIfNecessary
                ' Under Option Strict, CType from Object to Integer converts at run time, so a
                ' Nothing element yields 0. An empty or Nothing array throws when indexed.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as above, but Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DeleteProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean turns a Nothing element into False, so False can mean either a
                ' false reply or a missing value.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern: element zero is read as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ExisteCFDICompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern: element zero is read as a DataTable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetClientTableForLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' For a reference type, CType keeps Nothing as Nothing and throws
                ' InvalidCastException if element zero holds something other than a DataTable.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, returning the DataTable from element zero.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectAllInfoTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern: element zero is converted to an Integer, so Nothing reads as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectDatabaseUsesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, returning a DataTable that may be Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectTableForSerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, returning a DataTable that may be Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetSerialTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, with element zero read as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to String leaves a Nothing element as Nothing rather than an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace

Namespace LicenseService
    
    ''' <summary>
    ''' XmlSerializer writes the public properties of this class, named as they are here, in the
    ''' tempuri.org namespace. Renaming a property changes the element name and breaks the match
    ''' with the service. The class needs a public parameterless constructor, which it gets
    ''' implicitly because none is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_CFDIInfo
        
        Private emisorRfcField As String
        
        Private emisorRazonSocialField As String
        
        Private receptorRfcField As String
        
        Private receptorRazonSocialField As String
        
        Private serieField As String
        
        ''' <summary>
        ''' An absent Folio element leaves this at 0.
        ''' </summary>
        Private folioField As Integer
        
        Private tipoComprobanteField As String
        
        ''' <summary>
        ''' An absent FechaTimbrado element leaves this at Date.MinValue.
        ''' </summary>
        Private fechaTimbradoField As Date
        
        Private uUIDField As String
        
        ''' <summary>
        ''' Subtotal, Iva and Total are set independently. No code here checks that Total equals
        ''' Subtotal plus Iva, so 100, 16 and 120 are accepted as given.
        ''' </summary>
        Private subtotalField As Decimal
        
        Private ivaField As Decimal
        
        Private totalField As Decimal
        
        ''' <summary>
        ''' The document is held as text. XmlSerializer escapes it as element content, so it travels
        ''' as a string, not as nested XML.
        ''' </summary>
        Private cFDXMLField As String
        
        ''' <summary>
        ''' The two ids are Long here, while the other classes in this file use Integer ids. Mixing
        ''' them at a call site needs an explicit conversion under Option Strict.
        ''' </summary>
        Private idLicenciaField As Long
        
        Private idProyectoField As Long
        
        ''' <summary>
        ''' Setters here assign directly with no comparison or notification, unlike the Guardata
        ''' data contracts.
        ''' </summary>
        Public Property EmisorRfc() As String
            Get
                Return Me.emisorRfcField
            End Get
            Set
                Me.emisorRfcField = value
            End Set
        End Property
        
        Public Property EmisorRazonSocial() As String
            Get
                Return Me.emisorRazonSocialField
            End Get
            Set
                Me.emisorRazonSocialField = value
            End Set
        End Property
        
        Public Property ReceptorRfc() As String
            Get
                Return Me.receptorRfcField
            End Get
            Set
                Me.receptorRfcField = value
            End Set
        End Property
        
        Public Property ReceptorRazonSocial() As String
            Get
                Return Me.receptorRazonSocialField
            End Get
            Set
                Me.receptorRazonSocialField = value
            End Set
        End Property
        
        Public Property Serie() As String
            Get
                Return Me.serieField
            End Get
            Set
                Me.serieField = value
            End Set
        End Property
        
        Public Property Folio() As Integer
            Get
                Return Me.folioField
            End Get
            Set
                Me.folioField = value
            End Set
        End Property
        
        Public Property TipoComprobante() As String
            Get
                Return Me.tipoComprobanteField
            End Get
            Set
                Me.tipoComprobanteField = value
            End Set
        End Property
        
        Public Property FechaTimbrado() As Date
            Get
                Return Me.fechaTimbradoField
            End Get
            Set
                Me.fechaTimbradoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is UUID while its field is uUIDField. The property name alone sets the XML
        ''' element name.
        ''' </summary>
        Public Property UUID() As String
            Get
                Return Me.uUIDField
            End Get
            Set
                Me.uUIDField = value
            End Set
        End Property
        
        Public Property Subtotal() As Decimal
            Get
                Return Me.subtotalField
            End Get
            Set
                Me.subtotalField = value
            End Set
        End Property
        
        Public Property Iva() As Decimal
            Get
                Return Me.ivaField
            End Get
            Set
                Me.ivaField = value
            End Set
        End Property
        
        Public Property Total() As Decimal
            Get
                Return Me.totalField
            End Get
            Set
                Me.totalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing stays Nothing, so an unset document is simply left out of the serialized element
        ''' content.
        ''' </summary>
        Public Property CFDXML() As String
            Get
                Return Me.cFDXMLField
            End Get
            Set
                Me.cFDXMLField = value
            End Set
        End Property
        
        Public Property IdLicencia() As Long
            Get
                Return Me.idLicenciaField
            End Get
            Set
                Me.idLicenciaField = value
            End Set
        End Property
        
        Public Property IdProyecto() As Long
            Get
                Return Me.idProyectoField
            End Get
            Set
                Me.idProyectoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A three-field record for XML transport. Id defaults to 0, and Name and Description to
    ''' Nothing, when elements are absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_LibraryInfo
        
        Private idField As Integer
        
        Private nameField As String
        
        Private descriptionField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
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
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Price is Decimal, so amounts keep their decimal digits exactly through serialization. An
    ''' absent Price reads as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProjectInfo
        
        Private idField As Integer
        
        Private nameField As String
        
        Private priceField As Decimal
        
        Private commentField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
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
        
        Public Property Price() As Decimal
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Comment is free text with no length or content check before it is serialized.
        ''' </summary>
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
    End Class
    
End Namespace
