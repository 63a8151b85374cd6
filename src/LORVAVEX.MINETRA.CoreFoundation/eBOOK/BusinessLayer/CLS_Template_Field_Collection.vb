Namespace eBOOK.BusinessLayer
    ''' <summary>
    ''' Plain List of fields; VerifyTemplateStruct stores them in list order.
    ''' </summary>
    Public Class CLS_Template_Field_Collection
        Inherits List(Of CLS_Template_Fields)
    End Class
End Namespace
