' Holds the client side of a WCF service: two data-contract classes carry values over the wire,
' and ServiceClient forwards each operation to the channel from ClientBase. Callers fill a
' ContactInfo and pass it to SaveContact or ContactConfigurationIsValid. GetUser, GetUserById and
' ActivateUser return a ContactInfo read from the reply, and GetGuardataConnectionInfo returns a
' ConnectionInfo. Both data classes keep contract members they do not declare in ExtensionData, so
' those members survive a read-modify-send round trip. Each property setter raises PropertyChanged
' only when its guard sees a new value.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace GuardataService

''' <summary>
''' The DataContract name and namespace are what DataContractSerializer matches against the
''' service's XML. If they are changed here alone, incoming elements no longer bind and the
''' properties stay Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ConnectionInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/GuardataWcfService.EntityObjects"),  _
 System.SerializableAttribute()>  _
Public Class ConnectionInfo
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from binary (Serializable) serialization, because ExtensionDataObject only serves
    ''' the data contract serializer. It holds members the service sends that this class does not
    ''' declare.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization of a stream without this field succeed, leaving
    ''' the field Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LoginField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ServerField As String
    
    ''' <summary>
    ''' Browsable(False) hides the extension data from property grids and designers, so binding to
    ''' this object shows only Login, Password and Server.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Login() As String
        Get
            Return Me.LoginField
        End Get
        Set
            ' The guard compares references, not string contents. Assigning an equal but separate
            ' string instance still raises PropertyChanged. Assigning the same instance, or
            ' Nothing over Nothing, raises nothing.
            If (Object.ReferenceEquals(Me.LoginField, value) <> true) Then
                Me.LoginField = value
                Me.RaisePropertyChanged("Login")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged("Password")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Server() As String
        Get
            Return Me.ServerField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ServerField, value) <> true) Then
                Me.ServerField = value
                Me.RaisePropertyChanged("Server")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' With no handlers attached, RaiseEvent does nothing, so setters work on objects nobody
    ''' observes.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected so a derived class can raise the event for its own properties, using the same
    ''' name-string convention.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ContactInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/GuardataWcfService.EntityObjects"),  _
 System.SerializableAttribute()>  _
Public Class ContactInfo
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailField As String
    
    ''' <summary>
    ''' An absent Id leaves this at 0 after deserialization, which is indistinguishable from an
    ''' explicit 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsActivatedField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserNameField As String
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Id() As Integer
        Get
            Return Me.IdField
        End Get
        Set
            ' Value types use Equals, so only a real change notifies. Setting Id from 5 to 5
            ' raises nothing, while 5 to 6 raises PropertyChanged with "Id".
            If (Me.IdField.Equals(value) <> true) Then
                Me.IdField = value
                Me.RaisePropertyChanged("Id")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsActivated() As Boolean
        Get
            Return Me.IsActivatedField
        End Get
        Set
            ' The same rule applies to Boolean: False to False is silent, and False to True raises
            ' "IsActivated".
            If (Me.IsActivatedField.Equals(value) <> true) Then
                Me.IsActivatedField = value
                Me.RaisePropertyChanged("IsActivated")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged("Password")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserName() As String
        Get
            Return Me.UserNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                Me.UserNameField = value
                Me.RaisePropertyChanged("UserName")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace

Namespace GuardataService
''' <summary>
''' Each method adds no logic, passing its arguments straight to MyBase.Channel. Faults and
''' communication failures therefore surface as exceptions from these calls, and results are new
''' objects read from the reply.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class ServiceClient
    Inherits System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService)
    Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService
    
    Public Sub DoWork() Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.DoWork
        ' DoWork returns nothing, so the caller only learns of failure through an exception from
        ' the channel.
        MyBase.Channel.DoWork
    End Sub
    
    Public Function HelloWorld() As String Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.HelloWorld
        Return MyBase.Channel.HelloWorld
    End Function
    
    Public Function GetUser(ByVal User As String) As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.GetUser
        ' The User string is sent as is. Any ContactInfo returned is a fresh deserialized
        ' instance, not one the caller passed in.
        Return MyBase.Channel.GetUser(User)
    End Function
    
    Public Function GetUserById(ByVal UserId As Integer) As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.GetUserById
        Return MyBase.Channel.GetUserById(UserId)
    End Function
    
    Public Function ActivateUser(ByVal UserId As Integer) As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ActivateUser
        ' ActivateUser returns the ContactInfo sent back by the service. Its IsActivated value is
        ' whatever the reply carries, not something set here.
        Return MyBase.Channel.ActivateUser(UserId)
    End Function
    
    Public Function ContactConfigurationIsValid(ByVal ContactInfo As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ContactConfigurationIsValid
        ' The whole ContactInfo is serialized, including Password and any ExtensionData it
        ' carries, and the service alone decides the Boolean.
        Return MyBase.Channel.ContactConfigurationIsValid(ContactInfo)
    End Function
    
    Public Function ContactEmailExists(ByVal Email As String) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ContactEmailExists
        Return MyBase.Channel.ContactEmailExists(Email)
    End Function
    
    Public Function ContactUserNameExists(ByVal UserName As String) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ContactUserNameExists
        Return MyBase.Channel.ContactUserNameExists(UserName)
    End Function
    
    Public Function SaveContact(ByVal ContactInfo As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo) As Integer Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.SaveContact
        ' The Integer comes unchanged from the service's reply. Its meaning is defined by the
        ' service, not here.
        Return MyBase.Channel.SaveContact(ContactInfo)
    End Function
    
    Public Function RegisterGuardataPurchase(ByVal GuardataUserId As Integer, ByVal LicenseOrderId As Integer) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.RegisterGuardataPurchase
        ' The two ids are sent in this order as separate Integer parameters, so swapping them at a
        ' call site still compiles.
        Return MyBase.Channel.RegisterGuardataPurchase(GuardataUserId, LicenseOrderId)
    End Function
    
    Public Function GetGuardataConnectionInfo() As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ConnectionInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.GetGuardataConnectionInfo
        ' No arguments are sent. The ConnectionInfo returned holds Login, Password and Server as
        ' the service supplies them.
        Return MyBase.Channel.GetGuardataConnectionInfo
    End Function
End Class
End Namespace
