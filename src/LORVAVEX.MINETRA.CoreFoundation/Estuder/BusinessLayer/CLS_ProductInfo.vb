' Business layer for the product record: loading it, saving it, and stamping it with the file
' version of Estuder.exe. Save(ProductInfo) inserts or updates, then reports the saved version to
' the license service through CLS_LicenseServiceProxy. The parameterless Save loads the record
' through the data layer, sets the version, and calls Save(ProductInfo).
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Estuder.BusinessLayer
    Public Class CLS_ProductInfo
        ''' <summary>
        ''' Resolved against the application's base directory by the parameterless Save, not against
        ''' the current working directory.
        ''' </summary>
        Public Const EstuderExeFile As String = "Estuder.exe"
        Private _DAL As New DataLayer.CLS_ProductInfo
        Public Property ConnectionString As String
            Get
                Return _DAL.ConnectionString
            End Get
            Set(value As String)
                _DAL.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Takes no key, so which record is loaded is decided entirely by the data layer.
        ''' </summary>
        Public Function GetEntityObject() As EntityObjects.CLS_ProductInfo
            Return _DAL.GetEntityObject
        End Function

        Public Function Save(ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
            Try
                Dim Result As Integer = 0
                If ProductInfo IsNot Nothing Then
                    ' An Id of 0 inserts a new record. Any other Id updates the existing one.
                    If ProductInfo.Id = 0 Then
                        Result = _DAL.Insert(ProductInfo)
                    Else
                        Result = _DAL.Update(ProductInfo)
                    End If
                    ' Any failure in this block is swallowed and Result is still returned. This
                    ' includes an inactive service or a non-numeric ProjectCode making CInt throw.
                    ' The database save therefore succeeds even when the license call fails.
                    Try
                        Dim LicenseBL As New CLS_LicenseServiceProxy()
                        LicenseBL.LicenseServiceActive()
                        LicenseBL.UpdateProjectVersion(CInt(EVRERA.GLOBAL.CONFIG.ProjectCode), ProductInfo.EstuderVersion)
                    Catch ex As Exception

                    End Try
                    Return Result
                Else
                    Throw New Exception("Save:No hay información para procesar(Argumentos nulos)")
                End If
            Catch ex As Exception
                Dim Message As String = String.Format("Save:Strings: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Loads the stored record, sets its version to the file version of Estuder.exe in the
        ''' program's folder and saves it. Returns the loaded record's Id, not the result of Save. Any
        ''' failure returns -1, including a missing Estuder.exe or a failed load or save.
        ''' </summary>
        Public Function Save() As Integer
            Try
                Dim Version As String = FileVersionInfo.GetVersionInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, EstuderExeFile)).FileVersion
                ' If this returns Nothing, the property access below throws, and the method
                ' returns -1.
                Dim ProductInfo As EntityObjects.CLS_ProductInfo = _DAL.GetEntityObject()
                ' A null or empty FileVersion skips the save, but the loaded record's Id is still
                ' returned.
                If Not String.IsNullOrEmpty(Version) Then
                    ProductInfo.EstuderVersion = Version
                    ' The returned count is discarded. Because Save(ProductInfo) rethrows on
                    ' failure, a failed save reaches the Catch below.
                    Save(ProductInfo)
                End If
                Return CInt(ProductInfo.Id)
            Catch ex As Exception
                Return -1
            End Try
        End Function

    End Class
End Namespace
