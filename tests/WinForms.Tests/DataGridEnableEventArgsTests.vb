Imports Xunit
Imports LORVAVEX.MINETRA.WinForms

Public Class DataGridEnableEventArgsTests

    <Fact>
    Public Sub KeepsRowColumnAndValue()
        ' The constructor arguments are, in order, the row, the column and the enable value.
        Dim args As New DataGridEnableEventArgs(4, 2, True)
        Assert.Equal(4, args.Row)
        Assert.Equal(2, args.Column)
        Assert.True(args.EnableValue)
    End Sub

End Class
