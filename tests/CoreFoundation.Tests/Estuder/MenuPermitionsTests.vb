Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class MenuPermitionsTests
    ''' <summary>
    ''' Rebuilt for each test like the other test classes, so each test starts on its own empty
    ''' database.
    ''' </summary>
    Private ReadOnly Permitions As New CLS_MenuPermitions With {.ConnectionString = StandInDatabase.NewDatabase()}

    ''' <summary>
    ''' Turns each row into "ITEM_ID=PERMITION" text, so whole row sets compare as ordered string
    ''' arrays.
    ''' </summary>
    Private Shared Function Rows(Table As DataTable) As String()
        Return Table.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ITEM_ID")) & "=" & CBool(r("PERMITION"))).ToArray()
    End Function

    <Fact>
    Public Sub SavesAndReadsPermitionsOfAUserAPositionAndAGroup()
        Assert.True(Permitions.SaveMenuPermition("JPG", 1, True))
        ' Saving the same user and item again replaces the value, leaving a single row set to
        ' False.
        Assert.True(Permitions.SaveMenuPermition("JPG", 1, False))
        Assert.True(Permitions.SavePositionMenuPermition("GER", 2, True))
        Assert.True(Permitions.SaveGroupMenuPermition("ADM", 3, True))

        Assert.Equal({"1=False"}, Rows(Permitions.GetMenuPermitionsByUser("JPG")))
        Assert.Equal({"2=True"}, Rows(Permitions.GetMenuPermitionByPositionCode("GER")))
        Assert.Equal({"3=True"}, Rows(Permitions.GetMenuPermitionByGroupCode("ADM")))
        ' Permissions are kept separately per kind, so the position code GER asked for as a user
        ' finds nothing.
        Assert.Empty(Rows(Permitions.GetMenuPermitionsByUser("GER")))
    End Sub

    <Fact>
    Public Sub AllUserPermitionsTakeTheUserFirstThenThePositionThenTheGroup()
        Permitions.SaveMenuPermition("JPG", 1, False)
        Permitions.SavePositionMenuPermition("GER", 1, True)
        Permitions.SavePositionMenuPermition("GER", 2, False)
        Permitions.SaveGroupMenuPermition("ADM", 2, True)
        Permitions.SaveGroupMenuPermition("ADM", 3, True)
        Permitions.SaveGroupMenuPermition("OTRO", 4, True)

        ' Item 1 takes the user's False over the position's True, and item 2 takes the position's
        ' False over the group's True. Item 3 comes from the group alone. Item 4 is left out
        ' because only group ADM was asked for, not OTRO.
        Assert.Equal({"1=False", "2=False", "3=True"}, Rows(Permitions.GetAllUserPermitions("JPG", "GER", "ADM")))
    End Sub

    <Fact>
    Public Sub ActivateMenuForUserGrantsEveryMenuOption()
        Dim Menu As New CLS_MENU_FILE(Permitions.ConnectionString)
        Dim First = Menu.Save(New CLS_MenuOptionInfo With {.ShortDescription = "Ventas"})
        Dim Second = Menu.Save(New CLS_MenuOptionInfo With {.ShortDescription = "Compras"})
        ' One option starts with a user permission of False.
        Permitions.SaveMenuPermition("JPG", First, False)

        ' Activation sets every option in the menu table to True for the user. It replaces the
        ' existing False and adds the missing row, giving one row per option in id order.
        Assert.True(Permitions.ActivateMenuForUser("JPG"))
        Assert.Equal({First & "=True", Second & "=True"}, Rows(Permitions.GetMenuPermitionsByUser("JPG")))
    End Sub
End Class
