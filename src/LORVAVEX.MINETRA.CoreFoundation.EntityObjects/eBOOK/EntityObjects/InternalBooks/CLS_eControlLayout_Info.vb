' Stores one saved control layout as a plain data object: the form it belongs to, a layout name,
' an extra key, the layout XML as a string and a default flag.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_eControlLayout_Info
    ''' <summary>
    ''' This class is named FieldName, singular, unlike FieldNames in the integrator classes, and Id
    ''' again maps to "NUM_DOC".
    ''' </summary>
    Public Class FieldName

        Public Const Id As String = "NUM_DOC"
        Public Const FormName As String = "FormName"
        Public Const LayoutName As String = "LayoutName"
        Public Const ExtraKey As String = "ExtraKey"
        Public Const LayoutXml As String = "LayoutXml"
        Public Const IsDefault As String = "IsDefault"
    End Class
    Public Property Id As Integer
    Public Property FormName As String
    Public Property LayoutName As String
    Public Property ExtraKey As String
    Public Property LayoutXml As String

    Public Property IsDefault As Boolean
End Class
End Namespace
