' Defines a plain data record whose properties are each paired with a column-name string in the
' nested FieldName class. The property names are English, but the stored names are the strings in
' FieldName, which often differ. The class has no methods, so reading and writing records happens
' outside it.
Namespace eBook.EntityObjects
Public Class CLS_TabEstInfo

#Region "FieldNames"

    ''' <summary>
    ''' Each constant has the same name as a property of the outer class, so code can look up a
    ''' property's stored name here.
    ''' </summary>
    Public Class FieldName

        Public Const Id As String = "Tab_id"
        Public Const Code As String = "Clave"
        Public Const Description As String = "Descrip"
        Public Const TableName As String = "TabNom"
        Public Const Field1 As String = "Campo1"
        Public Const Field2 As String = "Campo2"
        Public Const Field3 As String = "Campo3"
        Public Const Field4 As String = "Campo4"
        Public Const Field5 As String = "Campo5"
        Public Const Field6 As String = "Campo6"
        Public Const Header1 As String = "Header1"
        Public Const Header2 As String = "Header2"
        Public Const Header3 As String = "Header3"
        Public Const Header4 As String = "Header4"
        Public Const Header5 As String = "Header5"
        Public Const Header6 As String = "Header6"
        Public Const MultipleBookId As String = "BLQMulti"
        Public Const FilterId As String = "FilterId"
        Public Const Status As String = "Estatus"


    End Class
#End Region

#Region "Declarations"
    ''' <summary>
    ''' The values 0 and 1 are set explicitly, so a stored integer converts directly to a member.
    ''' Any other integer converts without error to an unnamed value.
    ''' </summary>
    Public Enum eStatus
        Inactive = 0
        Active = 1
    End Enum
#End Region

#Region "Properties"
    Public Property Id As Int32
    Public Property Code As String
    Public Property Description As String
    Public Property TableName As String
    Public Property Field1 As String
    Public Property Field2 As String
    Public Property Field3 As String
    Public Property Field4 As String
    Public Property Field5 As String
    Public Property Field6 As String
    Public Property Header1 As String
    Public Property Header2 As String
    Public Property Header3 As String
    Public Property Header4 As String
    Public Property Header5 As String
    Public Property Header6 As String
    ''' <summary>
    ''' The Int32 properties default to 0 and the String properties default to Nothing until
    ''' assigned.
    ''' </summary>
    Public Property MultipleBookId As Int32
    Public Property FilterId As Int32
    ''' <summary>
    ''' New instances start as Active, not as Inactive, even though Inactive is the enum's zero
    ''' value. To create an inactive record, a caller must set Status explicitly.
    ''' </summary>
    Public Property Status As eStatus = eStatus.Active


#End Region


End Class
End Namespace
