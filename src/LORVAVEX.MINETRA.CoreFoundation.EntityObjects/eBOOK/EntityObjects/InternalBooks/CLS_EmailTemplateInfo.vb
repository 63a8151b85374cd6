' Describes one email template: its sender, display name, subject, body and recipients. It also
' says whether the mail is sent through a web service and which files to attach. The
' System.ComponentModel attributes give Spanish display names and hide some properties from a
' property grid. MailTypes numbers its members from 1.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_EmailTemplateInfo

    ''' <summary>
    ''' Numbering starts at 1, so an unset MailTypes value is 0 and matches no member.
    ''' </summary>
    Public Enum MailTypes
        Minetra = 1
        Integrador = 2
        ValidaNET = 3
        ReciboNET = 4
    End Enum

#Region "Properties"

    Public Property Id As Integer
    <Browsable(True), Bindable(True), Category("Datos"), DisplayName("Nombre"), Description("Nombre"), DesignOnly(False), [ReadOnly](True)> _
    Public Property Name As String = String.Empty
    <Bindable(True), Browsable(True), Category("Datos"), DisplayName("Remitente"), Description("Remitente"), DesignOnly(False), [ReadOnly](True)> _
    Public Property EmailSender As String = String.Empty
    <Bindable(True), Browsable(True), Category("Datos"), DisplayName("Nombre a Mostrar"), Description("Nombre a Mostrar"), DesignOnly(False), [ReadOnly](True)> _
    Public Property DisplayName As String = String.Empty
    <Bindable(True), Browsable(True), Category("Datos"), DisplayName("Asunto"), Description("Asunto"), DesignOnly(False), [ReadOnly](True)> _
    Public Property Subject As String = String.Empty
    ''' <summary>
    ''' Browsable(False) keeps the body out of a property grid, but Bindable(True) still allows data
    ''' binding.
    ''' </summary>
    <Bindable(True), Browsable(False), Category("Datos"), DisplayName("Cuerpo del correo"), Description("Cuerpo"), DesignOnly(False), [ReadOnly](True)> _
    Public Property Body As String = String.Empty

    ''' <summary>
    ''' No initializer, so ProgramSec is Nothing until it is set, unlike the String properties
    ''' above.
    ''' </summary>
    <Bindable(True), Browsable(False), Category("Datos"), DisplayName("Seccion del programa"), Description("Seccion del programa"), DesignOnly(True), [ReadOnly](True)> _
    Public Property ProgramSec As String
    <Bindable(True), Browsable(False), Category("Datos"), DisplayName("Id de la seccion"), Description("Id de la seccion"), DesignOnly(True), [ReadOnly](True)> _
    Public Property IdSec As Int32

    <Category("Datos"), Browsable(True), DesignOnly(False), [ReadOnly](True), Bindable(True), Description("Indica si el correo debe usarse mediante el webservice de minetra."), DisplayName("Enviar x WebService")> _
    Public Property SendViaMinetraWebService As Boolean
    ''' <summary>
    ''' FilesPath and Destinatarios have no initializer, so they are Nothing until a list is
    ''' assigned, and calling Add before that throws NullReferenceException.
    ''' </summary>
    Public Property FilesPath As List(Of String)

    Public Property Destinatarios As List(Of String)

#End Region
End Class
End Namespace
