'*********************************************************************************************************************************
' Gestisce lo split dei path
'*********************************************************************************************************************************
Public NotInheritable Class TokenReader
  Private msPath As String
  Private miCurPos As Integer
  Private mgsSeparator As String
  ''' <summary>
  ''' Holds the pieces of the last split, and miCurPos indexes the last one returned, with -1
  ''' meaning none yet; NextToken needs SetText to have run first, since this array is only filled
  ''' by a split.
  ''' </summary>
  Private mvItems() As String

  Sub New()

    mgsSeparator = StringTable.a(-1713156363)

  End Sub

  '-------------------------------------------------------------------------------------------------------------------------------
  ' imposta la stringa da spezzare
  '-------------------------------------------------------------------------------------------------------------------------------
  Public Sub SetText(ByVal sPath As String)

    msPath = sPath

    ' Each SetText resets the separator to the default, so a custom separator must be set again
    ' after every new text.
    SetDelimiter(StringTable.a(-1713156363))

  End Sub

  '-------------------------------------------------------------------------------------------------------------------------------
  ' imposta il separatore
  '-------------------------------------------------------------------------------------------------------------------------------
  Public Sub SetDelimiter(ByVal sSeparator As String)

    mgsSeparator = sSeparator

    ' Split keeps empty pieces between adjacent separators, so "a//b" split on "/" yields "a", ""
    ' and "b"; an empty token is not always the end.
    mvItems = Split(msPath, sSeparator)

    miCurPos = -1

  End Sub

  '-------------------------------------------------------------------------------------------------------------------------------
  ' restituisce il prossimo elemento oppure una stringa vuota quando sono finiti
  '-------------------------------------------------------------------------------------------------------------------------------
  Public Function NextToken() As String
    Dim sItem As String

    ' With three pieces UBound is 2, so calls return pieces 0, 1 and 2, then an empty string on
    ' every later call.
    If miCurPos < UBound(mvItems) Then
      miCurPos += 1
      sItem = mvItems(miCurPos)
    Else
      sItem = String.Empty
    End If

    Return sItem

  End Function
End Class
