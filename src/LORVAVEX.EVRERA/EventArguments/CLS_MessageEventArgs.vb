Namespace  EventArguments
Public Class CLS_MessageEventArgs
    Inherits EventArgs


#Region "Declaration Des Events"
    ''' <summary>
    ''' Proprites de Message de Passage
    ''' </summary>
    Public Property Message As String

#End Region

#Region "New"


    Public Sub New(Message As String)
        ' Me is required because the parameter has the property's name and would otherwise shadow
        ' it.
        Me.Message = Message
    End Sub
#End Region

End Class
End Namespace
