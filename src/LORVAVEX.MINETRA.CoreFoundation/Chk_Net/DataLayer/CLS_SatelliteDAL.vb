Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace CHK_NET.DataLayer
    ''' <summary>
    ''' The registered satellite (add-on) products in the SATELLITES table.
    ''' </summary>
    Public Class CLS_SatelliteDAL
        ''' <summary>
        ''' Backing value for ConnectionString. When it is Nothing or empty the property falls back
        ''' to the system connection, so setting it to an empty string restores the default.
        ''' </summary>
        Private _ConnectionString As String

        ''' <summary>
        ''' The system connection of [GLOBAL].CONFIG until one is set.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                ' The fallback is checked on every read, not stored. While no string is set, a
                ' later change to CONFIG.SystemConnectionString is picked up by the next query.
                If String.IsNullOrEmpty(_ConnectionString) Then
                    Return EVRERA.GLOBAL.CONFIG.SystemConnectionString
                End If
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing when the product is not registered.
        ''' </summary>
        Public Function GetSatellite(ProgramCode As String) As CLS_SatelliteInfo
            ' Every column is read through a parameterized filter on ProgramCode. If several rows
            ' share the code, only the first row returned is used.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM SATELLITES WHERE ProgramCode = @ProgramCode", ConnectionString,
                                                             New SqlParameter("@ProgramCode", ProgramCode))
            ' An unregistered code gives Nothing rather than an empty object. RegisterSatellite
            ' relies on this to choose between insert and update.
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Return ToInfo(dt.Rows(0))
        End Function

        ''' <summary>
        ''' Runs the query on the property's connection, so it gets the CONFIG fallback when none is
        ''' set.
        ''' </summary>
        Public Function GetSatellites() As List(Of CLS_SatelliteInfo)
            Return GetSatellites(ConnectionString)
        End Function

        ''' <summary>
        ''' Inside this overload the parameter hides the property. The given string goes to
        ''' SqlHelper as is, with no CONFIG fallback when it is empty.
        ''' </summary>
        Public Function GetSatellites(ConnectionString As String) As List(Of CLS_SatelliteInfo)
            Dim list As New List(Of CLS_SatelliteInfo)
            ' Each row becomes an object through ToInfo. An empty table gives an empty list, not
            ' Nothing.
            For Each r As DataRow In SqlHelper.ExecuteDatatable("SELECT * FROM SATELLITES", ConnectionString).Rows
                list.Add(ToInfo(r))
            Next
            Return list
        End Function

        ''' <summary>
        ''' Adds the product (active, no serial key, expiring on the day it is registered) or, when it is registered,
        ''' sets its version.
        ''' </summary>
        Public Function RegisterSatellite(ProgramCode As String, Version As String) As Boolean
            ' Existence is checked with a separate query before the write. The insert and the
            ' update are separate statements chosen by that result.
            If GetSatellite(ProgramCode) Is Nothing Then
                ' A new row gets an empty SerialKey and a license flag of 0 in FIELD07, the column
                ' UpdateSatellite writes the license flag to. CreationDate and ExpirationDate both
                ' take the database server's GETDATE(), not the client clock. The result is True
                ' when a row was inserted.
                Return SqlHelper.ExecuteNonQuery("INSERT INTO SATELLITES (ProgramCode, SerialKey, CreationDate, IsActive, ExpirationDate, Version, FIELD07) " &
                                                 "VALUES (@ProgramCode, '', GETDATE(), 1, GETDATE(), @Version, 0)", ConnectionString,
                                                 New SqlParameter("@ProgramCode", ProgramCode), New SqlParameter("@Version", Version)) > 0
            End If
            ' For a registered code only Version changes; serial key, dates and flags are left as
            ' stored. The result is True when at least one row matched.
            Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET Version = @Version WHERE ProgramCode = @ProgramCode", ConnectionString,
                                             New SqlParameter("@ProgramCode", ProgramCode), New SqlParameter("@Version", Version)) > 0
        End Function

        ''' <summary>
        ''' Only the serial key is written and ExpirationDate is kept. The result is False when no
        ''' row has this code, because nothing is inserted here.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ProgramCode As String, SerialKey As String) As Boolean
            Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET SerialKey = @SerialKey WHERE ProgramCode = @ProgramCode", ConnectionString,
                                             New SqlParameter("@ProgramCode", ProgramCode), New SqlParameter("@SerialKey", SerialKey)) > 0
        End Function

        ''' <summary>
        ''' Writes the serial key and the expiration date in one statement, so both change together
        ''' for the matching row.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ProgramCode As String, SerialKey As String, ExpirationDate As Date) As Boolean
            Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET SerialKey = @SerialKey, ExpirationDate = @ExpirationDate WHERE ProgramCode = @ProgramCode",
                                             ConnectionString, New SqlParameter("@ProgramCode", ProgramCode), New SqlParameter("@SerialKey", SerialKey),
                                             New SqlParameter("@ExpirationDate", ExpirationDate)) > 0
        End Function

        ''' <summary>
        ''' Deletes every row with this code. The result is True when at least one was removed.
        ''' </summary>
        Public Function UnRegisterSatellite(ProgramCode As String) As Boolean
            Return SqlHelper.ExecuteNonQuery("DELETE FROM SATELLITES WHERE ProgramCode = @ProgramCode", ConnectionString,
                                             New SqlParameter("@ProgramCode", ProgramCode)) > 0
        End Function

        ''' <summary>
        ''' Unlike the other writers, this returns the affected-row count itself, so 0 means no row
        ''' has the code. VerificationDate is stored in FIELD06 and LicenseEnabled in FIELD07.
        ''' </summary>
        Public Function UpdateSatellite(ProgramCode As String, ExpirationDate As Date, VerificationDate As Date, LicenseEnabled As Boolean) As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET ExpirationDate = @ExpirationDate, FIELD06 = @VerificationDate, FIELD07 = @LicenseEnabled " &
                                             "WHERE ProgramCode = @ProgramCode", ConnectionString,
                                             New SqlParameter("@ProgramCode", ProgramCode), New SqlParameter("@ExpirationDate", ExpirationDate),
                                             New SqlParameter("@VerificationDate", VerificationDate), New SqlParameter("@LicenseEnabled", LicenseEnabled))
        End Function

        ''' <summary>
        ''' Maps a row by the column names in CLS_SatelliteInfo.FieldName. ProgramCode is the only
        ''' column read without a DBNull check, so a NULL there makes CStr throw.
        ''' </summary>
        Private Function ToInfo(r As DataRow) As CLS_SatelliteInfo
            Dim s As New CLS_SatelliteInfo
            s.ProgramCode = CStr(r(CLS_SatelliteInfo.FieldName.ProgramCode))
            ' A NULL serial key becomes an empty string, the same value RegisterSatellite inserts.
            s.SerialKey = If(IsDBNull(r(CLS_SatelliteInfo.FieldName.SerialKey)), String.Empty, CStr(r(CLS_SatelliteInfo.FieldName.SerialKey)))
            ' A NULL date leaves the property at its default value instead of failing.
            If Not IsDBNull(r(CLS_SatelliteInfo.FieldName.CreationDate)) Then s.CreationDate = CDate(r(CLS_SatelliteInfo.FieldName.CreationDate))
            ' AndAlso keeps CBool from seeing DBNull. A NULL flag reads as False.
            s.IsActive = Not IsDBNull(r(CLS_SatelliteInfo.FieldName.IsActive)) AndAlso CBool(r(CLS_SatelliteInfo.FieldName.IsActive))
            If Not IsDBNull(r(CLS_SatelliteInfo.FieldName.ExpirationDate)) Then s.ExpirationDate = CDate(r(CLS_SatelliteInfo.FieldName.ExpirationDate))
            s.Version = If(IsDBNull(r(CLS_SatelliteInfo.FieldName.Version)), String.Empty, CStr(r(CLS_SatelliteInfo.FieldName.Version)))
            If Not IsDBNull(r(CLS_SatelliteInfo.FieldName.VerificationDate)) Then s.VerificationDate = CDate(r(CLS_SatelliteInfo.FieldName.VerificationDate))
            s.LicenseEnabled = Not IsDBNull(r(CLS_SatelliteInfo.FieldName.LicenseEnabled)) AndAlso CBool(r(CLS_SatelliteInfo.FieldName.LicenseEnabled))
            Return s
        End Function

    End Class
End Namespace
