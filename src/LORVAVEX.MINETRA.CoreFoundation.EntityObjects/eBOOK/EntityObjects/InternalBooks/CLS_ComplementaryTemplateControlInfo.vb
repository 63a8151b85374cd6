' Describes one extra control placed on a template page, either a grid or a label, positioned by
' coordinates and size. It can pull data from a report, book or view by id, with Relations linking
' book fields to the target's prompts.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ComplementaryTemplateControlInfo

    Public Enum eTemplateComplementaryControlTypes
        DataGrid = 0
        Label = 1
    End Enum

    Public Enum eControlSourceTypes
        None = 0
        Report = 1
        Book = 2
        View = 3
    End Enum

    Public Property Id As Integer
    Public Property ControlType As eTemplateComplementaryControlTypes
    Public Property Name As String
    Public Property Caption As String
    Public Property CoordX As Short
    Public Property CoordY As Short
    Public Property TemplateId As Integer
    Public Property PageIndex As Short
    ''' <summary>
    ''' New instances start at 112 by 100 unless set, so a size always exists before layout.
    ''' </summary>
    Public Property Height As Short = 112
    Public Property Width As Short = 100
    ''' <summary>
    ''' Defaults to None (0), so an unset source reads as having no data source.
    ''' </summary>
    Public Property SourceType As eControlSourceTypes
    Public Property SourceId As Integer
    Public Property TabIndex As Integer
    ''' <summary>
    ''' Not initialized, so this stays Nothing until a list is assigned.
    ''' </summary>
    Public Property Relations As List(Of CLS_ComplementaryTemplateControlRelationInfo)

End Class
End Namespace
