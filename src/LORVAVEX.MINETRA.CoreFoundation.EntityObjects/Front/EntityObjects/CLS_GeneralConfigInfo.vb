' Holds a general configuration record of Int32 values, mostly ids named after books, together
' with constants that name the book holding the record and each of its fields.
Namespace Front.EntityObjects
    Public Class CLS_GeneralConfigInfo

        Public Const BookName As String = "iFrontGeneralConfig"

        ''' <summary>
        ''' Field_Id maps to the Id property under the different name num_doc, while every other
        ''' Field_ constant's value equals its property's name.
        ''' </summary>
        Public Const Field_Id As String = "num_doc"

        ''' <summary>
        ''' Tab_Est
        ''' </summary>
        Public Const Field_Tab_EstBookId As String = "Tab_EstBookId"

        ''' <summary>
        ''' Tabcia73
        ''' </summary>
        Public Const Field_Tabcia73BookId As String = "Tabcia73BookId"

        ''' <summary>
        ''' Db_Datos
        ''' </summary>
        Public Const Field_Db_DatosBookId As String = "Db_DatosBookId"

        ''' <summary>
        ''' Db_Capct
        ''' </summary>
        Public Const Field_Db_CapctBookId As String = "Db_CapctBookId"

        ''' <summary>
        ''' Tab_tc
        ''' </summary>
        Public Const Field_Tab_tcBookId As String = "Tab_tcBookId"

        ''' <summary>
        ''' Tab_ht
        ''' </summary>
        Public Const Field_Tab_htBookId As String = "Tab_htBookId"

        ''' <summary>
        ''' TabConf
        ''' </summary>
        Public Const Field_TabConfBookId As String = "TabConfBookId"


        ''' <summary>
        ''' FR240010
        ''' </summary>
        Public Const Field_FR240010BookId As String = "FR240010BookId"

        ''' <summary>
        ''' Every property is an Int32 that stays 0 until assigned, so an unset book id reads as 0.
        ''' </summary>
        Public Property Id As Int32
        Public Property Tab_EstBookId As Int32
        Public Property Tabcia73BookId As Int32
        Public Property Db_DatosBookId As Int32
        Public Property Db_CapctBookId As Int32
        Public Property Tab_tcBookId As Int32
        Public Property Tab_htBookId As Int32
        Public Property TabConfBookId As Int32
        Public Property FR240010BookId As Int32

    End Class
End Namespace
