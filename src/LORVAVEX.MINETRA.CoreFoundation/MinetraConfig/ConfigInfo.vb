' Carries email connection settings between a WCF service and its callers. CLS_Email_Info is the
' data contract that the DataContractSerializer fills from a service reply. Its setters tell
' listeners through PropertyChanged when a stored value changes. ServiceClient is a ClientBase
' proxy whose two methods pass the caller's code and license straight to the IService channel and
' return the deserialized CLS_Email_Info, either blocking or as a Task.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Namespace MinetraConfig
''' <summary>
''' The contract Namespace and Name, not the class name, decide which XML element this type binds
''' to. If either differs from what the service sends, the reply will not map onto this class.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/MinetraConfigCore.EntityObjects", Name:="CLS_Email_Info"), _
 System.[Serializable]()> _
Public Class CLS_Email_Info
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' NonSerialized keeps this out of binary [Serializable] serialization. The
    ''' DataContractSerializer stores any elements it does not recognise here through ExtensionData,
    ''' so they are sent back unchanged when the object is serialized again.
    ''' </summary>
    <System.NonSerializedAttribute(), _
     System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets binary deserialization accept data that lacks this field. The field then
    ''' keeps its default: Nothing for strings, 0 for numbers and False for SSL.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CodeField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DescriptionField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EmailField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private IdField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PasswordField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PortField As Double

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SSLField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ServerField As String

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Code() As String
        Get
            Return Me.CodeField
        End Get
        Set(value As String)
            ' ReferenceEquals compares string identity, not text. Assigning an equal string held
            ' in a different instance still stores it and raises the event, while assigning the
            ' same instance, or Nothing when the field is already Nothing, raises nothing.
            If Not Object.ReferenceEquals(Me.CodeField, value) Then
                Me.CodeField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623004334))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Description() As String
        Get
            Return Me.DescriptionField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.DescriptionField, value) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623004956))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.EmailField, value) Then
                Me.EmailField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623021451))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Id() As Integer
        Get
            Return Me.IdField
        End Get
        Set(value As Integer)
            ' Integer.Equals compares values, so setting Id to 5 when it already holds 5 skips
            ' both the store and the notification.
            If Not Me.IdField.Equals(value) Then
                Me.IdField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623021471))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.NameField, value) Then
                Me.NameField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623005010))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.PasswordField, value) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623021464))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Port() As Double
        Get
            Return Me.PortField
        End Get
        Set(value As Double)
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator. Assigning NaN twice
            ' in a row therefore raises the event only once.
            If Not Me.PortField.Equals(value) Then
                Me.PortField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623005116))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property SSL() As Boolean
        Get
            Return Me.SSLField
        End Get
        Set(value As Boolean)
            ' Only a real change, False to True or True to False, raises the event.
            If Not Me.SSLField.Equals(value) Then
                Me.SSLField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623021479))
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Server() As String
        Get
            Return Me.ServerField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.ServerField, value) Then
                Me.ServerField = value
                Me.RaisePropertyChanged(Global.StringDecoder.Decode(-1623005183))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the property setters raise this event. Handlers run synchronously on the thread that
    ''' set the property.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' When no handler is attached, RaiseEvent does nothing, so setters are usable before
        ' anything subscribes.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' No constructor is declared, so only the implicit parameterless one exists. It calls ClientBase's
''' default constructor, which reads the client endpoint for IService from application
''' configuration.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
 System.Diagnostics.DebuggerStepThroughAttribute()>
Public Class ServiceClient
    Inherits System.ServiceModel.ClientBase(Of MinetraConfig.IService)
    Implements MinetraConfig.IService

    ''' <summary>
    ''' Blocks until the service replies. Communication errors and service faults are thrown here to
    ''' the caller.
    ''' </summary>
    Public Function GetEmail(ByVal code As String, ByVal license As String) As MinetraConfig.CLS_Email_Info Implements MinetraConfig.IService.GetEmail
        Return MyBase.Channel.GetEmail(code, license)
    End Function

    ''' <summary>
    ''' Returns at once without waiting for the reply. Errors from the call appear only when the
    ''' returned Task is awaited or its result is read.
    ''' </summary>
    Public Function GetEmailAsync(ByVal code As String, ByVal license As String) As System.Threading.Tasks.Task(Of MinetraConfig.CLS_Email_Info) Implements MinetraConfig.IService.GetEmailAsync
        Return MyBase.Channel.GetEmailAsync(code, license)
    End Function
End Class
End Namespace
