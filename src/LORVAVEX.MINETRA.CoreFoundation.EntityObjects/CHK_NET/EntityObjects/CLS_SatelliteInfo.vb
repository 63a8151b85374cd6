' Holds one satellite program's license data as plain auto-properties. The nested FieldName class
' names the column for each property.
Namespace CHK_NET.EntityObjects
Public Class CLS_SatelliteInfo

#Region " Field Name "
    Public Class FieldName
        Public Const ProgramCode As String = "ProgramCode"
        Public Const SerialKey As String = "SerialKey"
        Public Const CreationDate As String = "CreationDate"
        Public Const IsActive As String = "IsActive"
        Public Const ExpirationDate As String = "ExpirationDate"
        Public Const Version As String = "Version"
        ''' <summary>
        ''' The six constants above equal their property names, but these two map to coded columns.
        ''' Here a property name cannot stand in for its column name.
        ''' </summary>
        Public Const VerificationDate As String = "FIELD06"
        Public Const LicenseEnabled As String = "FIELD07"
    End Class
#End Region

#Region " Properties "
    Public Property ProgramCode As String
    Public Property SerialKey As String
    Public Property CreationDate As Date
    Public Property IsActive As Boolean
    Public Property ExpirationDate As Date
    Public Property Version As String
    Public Property VerificationDate As Date
    Public Property LicenseEnabled As Boolean
#End Region

End Class
End Namespace
