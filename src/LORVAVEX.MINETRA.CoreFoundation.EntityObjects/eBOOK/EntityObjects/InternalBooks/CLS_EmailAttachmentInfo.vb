' Describes a file attached to an email template, with the string keys for its fields in the
' nested FieldName class. The System.ComponentModel attributes decide how a property grid or
' designer shows each property. Id and TemplateId are hidden and read-only there, while ContentId
' and FileName are shown and editable.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_EmailAttachmentInfo
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const TemplateId As String = "TemplateId"
        ''' <summary>
        ''' No property in this class uses this key; eAttachmentType is the only AttachmentType
        ''' member.
        ''' </summary>
        Public Const AttachmentType As String = "AttachmentType"
        Public Const ContentId As String = "ContentId"
        Public Const FileName As String = "FileName"
    End Class

#Region " Properties "
    <Description("Indicates the control's id assigned in database."), Category("Datos"), Bindable(False), [ReadOnly](True), Browsable(False), DesignOnly(False)> _
    Public Property Id As Integer

    <Description("Indicates the number id of the template assigned."), Browsable(False), Category("Datos"), Bindable(False), [ReadOnly](True), DesignOnly(False)> _
    Public Property TemplateId As Integer

    ''' <summary>
    ''' Unlike Id and TemplateId, this property is Browsable(True) and ReadOnly(False), so a
    ''' property grid shows it and lets the user edit it.
    ''' </summary>
    <Description("Indica el nombre de la pestaña de encabezado."), Category("Datos"), DesignOnly(False), [ReadOnly](False), Browsable(True), Bindable(False)> _
    Public Property ContentId As Integer


    <Description("Indica la descripción larga de la página de encabezado."), Category("Datos"), DesignOnly(False), [ReadOnly](False), Browsable(True), Bindable(False)> _
    Public Property FileName As String = String.Empty

#End Region

#Region "Types"
    ''' <summary>
    ''' None is 0, so a field or variable of this type that is never set reads as None.
    ''' </summary>
    Public Enum eAttachmentType
        None = 0
        Report = 1
    End Enum
#End Region

End Class
End Namespace
