' Exposes satellite-program registration, serial-key and expiry checks as a thin layer over one
' CLS_SatelliteDAL instance, whose connection string is set through this class.
' VerifyProductExpiration is the one method with its own logic. It finds the matching satellite,
' and if that satellite is over ten days past expiry and has no serial key, it counts earlier
' alert log entries, logs a new one through RegistrarMensaje and blocks access once three earlier
' alerts exist. Serial-key lookup goes through the license service proxy instead of the DAL.
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Chk_Net.BusinessLayer

    Public Class CLS_SatelliteBAL
        ''' <summary>
        ''' Every data call except GetSatelliteSerialKey is forwarded to this DAL, so the
        ''' ConnectionString assigned here is the one those calls use.
        ''' </summary>
        Private cp As New CLS_SatelliteDAL

        Public Property ConnectionString As String
            Get
                ConnectionString = cp.ConnectionString
            End Get
            Set(value As String)
                cp.ConnectionString = value
            End Set
        End Property

        Public Function GetSatellite(ProgramCode As String) As CLS_SatelliteInfo
            Return cp.GetSatellite(ProgramCode)
        End Function

        Public Function GetSatellites() As List(Of CLS_SatelliteInfo)
            Return cp.GetSatellites
        End Function

        Public Function GetSatellites(ConnectionString As String) As List(Of CLS_SatelliteInfo)
            Return cp.GetSatellites(ConnectionString)
        End Function

        Public Function RegisterSatellite(ByVal ProgramCode As String, Version As String) As Boolean
            Return cp.RegisterSatellite(ProgramCode, Version)
        End Function

        Public Function RegisterSatelliteSerialKey(ProgramCode As String, SerialKey As String) As Boolean
            Return cp.RegisterSatelliteSerialKey(ProgramCode, SerialKey)
        End Function

        Public Function RegisterSatelliteSerialKey(ProgramCode As String, SerialKey As String, ExpirationDate As Date) As Boolean
            Return cp.RegisterSatelliteSerialKey(ProgramCode, SerialKey, ExpirationDate)
        End Function

        Public Function UnregisterSatellite(ProgramCode As String) As Boolean
            Return cp.UnRegisterSatellite(ProgramCode)
        End Function

        Public Function GetSatelliteSerialKey(ProgramCode As String, SerialKey As String) As CLS_SatelliteSerialKeyInfo
            Dim LS As New CLS_LicenseServiceProxy
            Dim LSActive As CLS_LicenseServiceProxy.eActiveService = LS.LicenseServiceActive
            Return LS.GetSatelliteSerialKey(ProgramCode, SerialKey)
        End Function

        ''' <summary>
        ''' Returns True unless access must be refused. With 0, 1 or 2 earlier alerts it logs
        ''' attempt 1, 2 or 3, shows the warning and still returns True. With 3 earlier alerts it
        ''' logs attempt 4 without a dialog and returns False.
        ''' </summary>
        Public Function VerifyProductExpiration(ProgramCode As String) As Boolean
            Dim result As Boolean = True
            Dim satellite As CLS_SatelliteInfo
            ' The list is read through a separate instance's parameterless GetSatellites, not
            ' through this object's cp.
            Dim bal As New CLS_SatelliteBAL
            Dim Lst As List(Of CLS_SatelliteInfo) = bal.GetSatellites
            If Not Lst Is Nothing Then
                If Lst.Count > 0 Then
                    For Each satellite In Lst
                        ' Codes are matched after trimming and upper-casing both sides, so " abc"
                        ' matches "ABC".
                        If satellite.ProgramCode.Trim.ToUpper = ProgramCode.Trim.ToUpper Then
                            ' DateDiff counts day boundaries from expiry to now. Expiry on the 1st
                            ' gives 10 on the 11th (still allowed) and 11 on the 12th (checked).
                            If CInt(DateDiff(DateInterval.Day, satellite.ExpirationDate, Now)) > 10 Then
                                ' In Visual Basic a Nothing string also equals String.Empty here,
                                ' so a missing key is treated like a blank one.
                                If satellite.SerialKey = String.Empty Then
                                    Dim Descripcion As String = String.Format("INTENTO DE ACCESO EXPIRADO: '{0}'", ProgramCode)

                                    Dim ba As New CLS_Bitacora
                                    ' Earlier attempts are the alert entries carrying this exact
                                    ' description, logged between the expiry date and now.
                                    Dim bito As List(Of CLS_BitacoraInfo) = ba.GetBitacora(satellite.ExpirationDate, Now, CLS_BitacoraInfo.eType.EnvioAlerta, Descripcion)
                                    If Not bito Is Nothing Then
                                        RegistrarMensaje(ProgramCode, Descripcion, bito.Count + 1)
                                        ' Return False leaves the loop at once. Otherwise the loop
                                        ' goes on through any other satellites with the same code.
                                        If bito.Count >= 3 Then
                                            Return False
                                        End If
                                    Else
                                        RegistrarMensaje(ProgramCode, Descripcion, 1)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            Return result
        End Function

        ''' <summary>
        ''' The log entry is pushed before the dialog, so the next check counts it. The dialog is
        ''' only shown for attempts 1 to 3, and the function returns True in every case.
        ''' </summary>
        Private Function RegistrarMensaje(ByVal Programa As String, ByVal Descripcion As String, ByVal Intento As Integer) As Boolean
            Dim BitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora()
            BitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario, LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_BitacoraInfo.eType.EnvioAlerta, Descripcion)
            If Intento <= 3 Then
                MessageBox.Show(String.Format("Su producto  ha expirado ({0})(Notifique al administrador). " &
                                              "Intento de ingreso al sistema {1} de 3 posibles.", Programa, Intento))
            End If
            Return True
        End Function

        Public Function UpdateSatellite(ProgramCode As String, ExpirationDate As Date, _
                                        VerificationDate As Date, LicenseEnabled As Boolean) As Integer
            Return cp.UpdateSatellite(ProgramCode, ExpirationDate, VerificationDate, LicenseEnabled)
        End Function

    End Class
End Namespace
