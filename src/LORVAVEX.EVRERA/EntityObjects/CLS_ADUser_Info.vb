' Holds one directory user account's fields as plain settable properties, with no logic or
' validation of its own.
Namespace EntityObjects

    Public Class CLS_ADUser_Info

#Region "Déclaration Des Propris"

    Public Property Enabled As Boolean

    Public Property Guid As Guid

    Public Property SamAccountName As String

    Public Property UserPrincipalName As String

    Public Property Name As String

    Public Property GivenName As String

    Public Property Surname As String

    Public Property DisplayName As String

    Public Property Description As String

    ''' <summary>
    ''' When not assigned, each Date property keeps DateTime.MinValue rather than Nothing.
    ''' </summary>
    Public Property WhenCreated As Date

    Public Property WhenChanged As Date

    Public Property LastLogon As Date

#End Region

End Class

End Namespace
