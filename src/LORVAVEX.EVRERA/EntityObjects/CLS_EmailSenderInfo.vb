Imports System.Collections.Specialized

Namespace EntityObjects

''' <summary>
''' Holds the SMTP settings and message contents for one notification. ReceiverList and
''' AttachmentList have no initializer, so they stay Nothing until assigned, and SmtpPort stays 0.
''' </summary>
Public Class CLS_EmailSenderInfo

#Region "Declaration of Email"

    ''' <summary>
    ''' Declaration Variable Propriété Serveur Smtp
    ''' </summary>
    Public Property SmtpServer As String

    ''' <summary>
    ''' Declaration Variable Propriété Port Smtp
    ''' </summary>
    Public Property SmtpPort As Integer

    ''' <summary>
    ''' Declaration Variable Propriété Email de sender de notification
    ''' </summary>
    Public Property SmtpLogin As String


    ''' <summary>
    ''' Declaration Variable Propriété Password Smtp
    ''' </summary>
    Public Property SmtpPassword As String

    ''' <summary>
    ''' Declaration Ensembles des adresses email en récéption des emails
    ''' </summary>
    Public Property ReceiverList As StringCollection

    ''' <summary>
    ''' Declaration de Sender 
    ''' </summary>
    Public Property Sender As String

    ''' <summary>
    ''' This is kept separate from Sender and stays Nothing when left unset.
    ''' </summary>
    Public Property DisplayName As String

    ''' <summary>
    ''' Declaration Variable Propriété Email Object
    ''' </summary>
    Public Property Subject As String

    ''' <summary>
    ''' Declaration Variable Propriété Email Body
    ''' </summary>
    Public Property Body As String

    ''' <summary>
    ''' Declaration Variable Propriété Email Priority
    ''' </summary>
    Public Property HighPriority As Boolean

    ''' <summary>
    ''' Declaration Variable Propriété Format e-Mail Texte ou Image En Html VRAI Code HTML FAUSSE Texte 
    ''' </summary>
    Public Property UseHtml As Boolean

    ''' <summary>
    ''' Declaration Variable Propriété Email en Attachement
    ''' </summary>
    Public Property AttachmentList As StringCollection

    ''' <summary>
    ''' With no initializer, this is False unless the caller sets it.
    ''' </summary>
    Public Property EnableSSL As Boolean
#End Region

End Class

End Namespace
