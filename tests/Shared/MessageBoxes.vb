Imports System.Windows.Forms

''' <summary>
''' Test helper: runs code that may show message boxes and closes each one shortly after it opens, counting them.
''' </summary>
Public Module MessageBoxes
    Public Function CloseWhileRunning(action As Action) As Integer
        Dim shown As Integer = 0
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           shown += 1
                                           f.Close()
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return shown
    End Function
End Module
