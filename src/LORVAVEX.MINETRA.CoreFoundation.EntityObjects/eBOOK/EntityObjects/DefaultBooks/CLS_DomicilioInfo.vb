Namespace eBook.EntityObjects.DefaultBooks
''' <summary>
''' Domicilio de una empresa (CLS_CompaniaInfo.DomicilioFical).
''' </summary>
Public Class CLS_DomicilioInfo
End Class
End Namespace
