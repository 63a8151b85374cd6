Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class SatelliteTests
    <Fact>
    Public Sub Satellite_RegisteredWithKeyReadUpdatedAndUnregistered()
        ' The second database is made first and left empty, so GetSatellites(other) can show that
        ' the overload taking a connection string reads only the database it is given and not the
        ' one set on the BAL.
        Dim other As String = StandInDatabase.NewDatabase()
        Dim cs As String = StandInDatabase.NewDatabase()
        Dim bal As New CLS_SatelliteBAL With {.ConnectionString = cs}

        ' Registration and the serial key are separate calls. The key call supplies the expiration
        ' date that GetSatellite then returns, and the satellite reads back as active.
        Assert.True(bal.RegisterSatellite("SAT1", "1.0"))
        Assert.True(bal.RegisterSatelliteSerialKey("SAT1", "KEY-1", New Date(2030, 1, 31)))
        Dim s As CLS_SatelliteInfo = bal.GetSatellite("SAT1")
        Assert.Equal(Tuple.Create("1.0", "KEY-1", New Date(2030, 1, 31), True), Tuple.Create(s.Version, s.SerialKey, s.ExpirationDate, s.IsActive))
        Assert.Equal("SAT1", bal.GetSatellites().Single().ProgramCode)
        Assert.Equal("SAT1", bal.GetSatellites(cs).Single().ProgramCode)
        Assert.Empty(bal.GetSatellites(other))

        ' UpdateSatellite returns the affected row count, which is 1 for the single SAT1 row. Its
        ' arguments are expiration date, verification date and license-enabled flag in that order,
        ' as the read that follows shows.
        Assert.Equal(1, bal.UpdateSatellite("SAT1", New Date(2031, 1, 31), New Date(2030, 6, 1), True))
        s = bal.GetSatellite("SAT1")
        Assert.Equal(Tuple.Create(New Date(2031, 1, 31), New Date(2030, 6, 1), True), Tuple.Create(s.ExpirationDate, s.VerificationDate, s.LicenseEnabled))

        ' After unregistering, GetSatellite is expected to return Nothing instead of throwing, and
        ' the list comes back empty.
        Assert.True(bal.UnregisterSatellite("SAT1"))
        Assert.Null(bal.GetSatellite("SAT1"))
        Assert.Empty(bal.GetSatellites())
    End Sub

    <Fact>
    Public Sub RegisteringAgainSetsTheVersion_KeyWithoutDateKeepsTheExpiration()
        ' The returned connection string is not kept. The test relies on a BAL built without a
        ' ConnectionString reaching the database it just made, since it reads back what it wrote.
        StandInDatabase.NewDatabase()
        Dim bal As New CLS_SatelliteBAL
        bal.RegisterSatellite("SAT1", "1.0")
        ' The expiration set by the first registration is captured, so the key call that has no
        ' date can be shown to leave it unchanged.
        Dim expiration As Date = bal.GetSatellite("SAT1").ExpirationDate

        ' Registering an existing code again returns True and replaces the version instead of
        ' adding a row; Single() below fails if a second row appears.
        Assert.True(bal.RegisterSatellite("SAT1", "2.0"))
        Assert.True(bal.RegisterSatelliteSerialKey("SAT1", "KEY-2"))
        Dim s As CLS_SatelliteInfo = bal.GetSatellites().Single()
        Assert.Equal(Tuple.Create("2.0", "KEY-2", expiration), Tuple.Create(s.Version, s.SerialKey, s.ExpirationDate))
        ' A key for a code that was never registered returns False.
        Assert.False(bal.RegisterSatelliteSerialKey("SAT2", "KEY-3"))
    End Sub

    ''' <summary>
    ''' Counts EnvioAlerta log entries from 60 days back to tomorrow that carry the expired-access
    ''' message for the code as given. The window only has to cover entries written while the test
    ''' runs.
    ''' </summary>
    Private Shared Function Alerts(ProgramCode As String) As Integer
        Return New CLS_Bitacora().GetBitacora(Now.AddDays(-60), Now.AddDays(1), CLS_BitacoraInfo.eType.EnvioAlerta,
                                              String.Format("INTENTO DE ACCESO EXPIRADO: '{0}'", ProgramCode)).Count
    End Function

    <Fact>
    Public Sub VerifyProductExpiration_WithinGraceOrWithKeyIsTrueAndLogsNothing()
        StandInDatabase.NewDatabase()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "ana"}
        Dim bal As New CLS_SatelliteBAL
        bal.RegisterSatellite("SAT1", "1.0")
        ' SAT1 expired 10 days ago, has no key and a disabled license. That is still inside the
        ' grace period, while 11 days in the next test is past it.
        bal.UpdateSatellite("SAT1", Now.AddDays(-10), Now, False)
        bal.RegisterSatellite("SAT2", "1.0")
        ' SAT2's key date passed 30 days ago, yet having a key is expected to be enough to pass
        ' without an alert.
        bal.RegisterSatelliteSerialKey("SAT2", "KEY-2", Now.AddDays(-30))

        Dim results As New List(Of Boolean)
        ' The result of CloseWhileRunning is taken as the number of message boxes shown while the
        ' calls ran. Zero means neither check warned.
        Assert.Equal(0, MessageBoxes.CloseWhileRunning(Sub()
                                                           results.Add(bal.VerifyProductExpiration("SAT1"))
                                                           results.Add(bal.VerifyProductExpiration("SAT2"))
                                                       End Sub))
        Assert.Equal({True, True}, results)
        Assert.Equal(0, Alerts("SAT1") + Alerts("SAT2"))
    End Sub

    <Fact>
    Public Sub VerifyProductExpiration_PastGraceWithoutKeyWarnsThreeTimesThenRefuses()
        StandInDatabase.NewDatabase()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "ana"}
        Dim bal As New CLS_SatelliteBAL
        bal.RegisterSatellite("SAT1", "1.0")
        ' Eleven days past expiration without a key is one day beyond what the previous test still
        ' accepts.
        bal.UpdateSatellite("SAT1", Now.AddDays(-11), Now, False)

        Dim results As New List(Of Boolean)
        Dim shown As New List(Of Integer)
        For i As Integer = 1 To 4
            ' The code is passed in lower case against the registered SAT1, so the lookup is
            ' expected to ignore case.
            shown.Add(MessageBoxes.CloseWhileRunning(Sub() results.Add(bal.VerifyProductExpiration("sat1"))))
        Next
        ' Each of the first three calls shows one warning and still allows access. The fourth
        ' refuses without a box, yet all four calls log an alert, giving the count of 4.
        Assert.Equal({True, True, True, False}, results)
        Assert.Equal({1, 1, 1, 0}, shown)
        Assert.Equal(4, Alerts("sat1"))
    End Sub
End Class
