' Holds one file attached to a field, tied to it by book id, section type, row id and field name,
' along with the file's bytes, size, content type, upload date and the uploader's initials. Each
' property reads or writes only its own Protected field, with no checks or conversion, so any
' value is stored as given, including Nothing for strings.
Namespace eBook.EntityObjects
Public Class CLS_FileFieldAttachInfo

    ''' <summary>
    ''' The backing fields are Protected, so derived classes can change them directly without going
    ''' through the property setters.
    ''' </summary>
    Protected m_Id As Integer
    Protected m_FileName As String = String.Empty
    ''' <summary>
    ''' FileSize is a Double here, unlike the Int32 size used by CLS_FileAttachInfo.
    ''' </summary>
    Protected m_FileSize As Double
    ''' <summary>
    ''' FileData has no initializer and stays Nothing until assigned.
    ''' </summary>
    Protected m_FileData As Byte()
    ''' <summary>
    ''' UploadDate has no initializer, so it holds Date's default of 1 January year 1 until set, not
    ''' today as in CLS_FileAttachInfo.
    ''' </summary>
    Protected m_UploadDate As Date
    Protected m_ContentType As String = String.Empty
    Protected m_BookId As Integer
    Protected m_SectionType As String = String.Empty
    Protected m_RowId As Integer
    Protected m_UserInitials As String = String.Empty
    Protected m_FieldName As String = String.Empty

    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property

    Public Property FileSize() As Double
        Get
            Return m_FileSize
        End Get
        Set(ByVal value As Double)
            m_FileSize = value
        End Set
    End Property

    Public Property FileData() As Byte()
        Get
            Return m_FileData
        End Get
        Set(ByVal value As Byte())
            m_FileData = value
        End Set
    End Property

    Public Property UploadDate() As Date
        Get
            Return m_UploadDate
        End Get
        Set(ByVal value As Date)
            m_UploadDate = value
        End Set
    End Property

    Public Property ContentType() As String
        Get
            Return m_ContentType
        End Get
        Set(ByVal value As String)
            m_ContentType = value
        End Set
    End Property

    Public Property BookId() As Integer
        Get
            Return m_BookId
        End Get
        Set(ByVal value As Integer)
            m_BookId = value
        End Set
    End Property

    Public Property SectionType() As String
        Get
            Return m_SectionType
        End Get
        Set(ByVal value As String)
            m_SectionType = value
        End Set
    End Property

    Public Property RowId() As Integer
        Get
            Return m_RowId
        End Get
        Set(ByVal value As Integer)
            m_RowId = value
        End Set
    End Property

    Public Property UserInitials() As String
        Get
            Return m_UserInitials
        End Get
        Set(ByVal value As String)
            m_UserInitials = value
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

End Class
End Namespace
