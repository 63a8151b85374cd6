Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports Xunit

Public Class ProductInfoTests
    <Fact>
    Public Sub ProductRecord_SaveInsertsThenUpdates_SaveWithoutArgumentsSetsTheVersion()
        StandInDatabase.NewDatabase()
        Dim product As New CLS_ProductInfo
        ' With no product record, GetEntityObject still returns an object, with Id 0.
        Assert.Equal(0L, product.GetEntityObject().Id)

        Dim id As Integer = product.Save(New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_ProductInfo With {.EstuderVersion = "5.2.2.5"})
        Dim stored = product.GetEntityObject()
        Assert.Equal(Tuple.Create(CLng(id), "5.2.2.5"), Tuple.Create(stored.Id, stored.EstuderVersion))

        stored.EstuderVersion = "5.3.0.0"
        ' Saving with an existing Id updates the record and returns 1.
        Assert.Equal(1, product.Save(stored))
        Assert.Equal("5.3.0.0", product.GetEntityObject().EstuderVersion)

        ' Without argument the version is the file version of Estuder.exe in the program's folder; with no such file -1 comes back.
        Assert.Equal(-1, product.Save())
        ' The assembly that holds CLS_ProductInfo is copied under the exe name to supply a file
        ' version of 1.0.0.0. Save then updates the existing record and returns its id.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CLS_ProductInfo.EstuderExeFile)
        File.Copy(GetType(CLS_ProductInfo).Assembly.Location, exe, True)
        Try
            Assert.Equal(id, product.Save())
            Assert.Equal("1.0.0.0", product.GetEntityObject().EstuderVersion)
        Finally
            ' Deleted in Finally so the next run again finds no such file and gets -1.
            File.Delete(exe)
        End Try
        ' Save(Nothing) throws a plain Exception.
        Assert.Throws(Of Exception)(Function() product.Save(Nothing))
    End Sub
End Class
