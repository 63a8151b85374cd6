Imports Xunit

''' <summary>
''' Each NextToken call returns the text up to the next delimiter; once the text is used up, it
''' returns an empty string instead of raising an error.
''' </summary>
Public Class TokenReaderTests

    <Fact>
    Public Sub SplitsAPathWithTheCallersDelimiter()
        Dim reader As New TokenReader()
        reader.SetText("C:\data\books")
        reader.SetDelimiter("\")
        Assert.Equal("C:", reader.NextToken())
        Assert.Equal("data", reader.NextToken())
        Assert.Equal("books", reader.NextToken())
        Assert.Equal(String.Empty, reader.NextToken())
    End Sub

    <Fact>
    Public Sub GivesAnEmptyPieceBetweenAdjacentSeparators()
        Dim reader As New TokenReader()
        reader.SetText("a//b")
        reader.SetDelimiter("/")
        Assert.Equal("a", reader.NextToken())
        ' Two adjacent delimiters give an empty piece, which looks the same as the empty string
        ' returned at the end.
        Assert.Equal(String.Empty, reader.NextToken())
        Assert.Equal("b", reader.NextToken())
    End Sub

End Class
