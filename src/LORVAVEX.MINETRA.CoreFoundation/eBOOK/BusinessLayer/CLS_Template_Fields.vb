Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.BusinessLayer
    ''' <summary>
    ''' A field of a book template (SectionType "E" for the header, "D" for the detail).
    ''' </summary>
    Public Class CLS_Template_Fields
        Inherits CLS_TemplateFieldInfo
    End Class
End Namespace
