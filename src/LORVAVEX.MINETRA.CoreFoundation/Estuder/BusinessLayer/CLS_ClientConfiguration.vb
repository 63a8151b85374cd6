' Reads and saves the client configuration record through a CLS_CONFIG99 data object, and
' publishes its stored background and logo images as files on disk. Before each image change, the
' record is loaded with an empty user name. The clear methods empty the bytes and set the name to
' "<< none >>". The install methods store new bytes only when the published name reports no image.
' Publishing starts from the stored name, falls back to files on disk, and writes stored bytes
' back out when a file is missing, so even a getter can create files. Errors are written to the
' console, then rethrown or wrapped in a new exception.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports System.IO
Imports LORVAVEX.EVRERA.BusinessLayer
Namespace Estuder.BusinessLayer
Public Class CLS_ClientConfiguration
    Private config99 As New CLS_CONFIG99
    Public Property ConnectionString As String
        Get
            Return config99.ConnectionString
        End Get
        Set(value As String)
            config99.ConnectionString = value
        End Set
    End Property
    Public Function GetConfig() As CLS_EstuderConfigurationInfo
        ' A global flag chooses which data-layer read is used; the user-name overload below
        ' ignores this flag.
        If LORVAVEX.EVRERA.GLOBAL.LoadFromDbMinetra Then Return config99.GetConfigDbMinetra
        Return config99.GetConfig()
    End Function
    Public Function GetConfig(ByVal UserName As String) As CLS_EstuderConfigurationInfo
        Return config99.GetConfig(UserName)
    End Function
    ''' <summary>
    ''' Id 0 marks a record not yet stored, so it is inserted; any other id updates the existing
    ''' row.
    ''' </summary>
    Public Function Save(ByVal ConfigInfo As CLS_EstuderConfigurationInfo) As Integer
        If ConfigInfo.Id = 0 Then Return config99.Insert(ConfigInfo)
        Return config99.Update(ConfigInfo)
    End Function
    ''' <summary>
    ''' When no record is found or its id is not positive, nothing is updated and the function
    ''' returns Integer's default of 0.
    ''' </summary>
    Public Function ClearImage() As Integer
        Try
            Dim configFile As CLS_EstuderConfigurationInfo = config99.GetConfig(String.Empty)
            If configFile IsNot Nothing Then
                If configFile.Id > 0 Then
                    ' The stored bytes are set to an empty array; the name "<< none >>" is what
                    ' later makes the publish and install methods treat the record as having no
                    ' image.
                    configFile.Image = New Byte() {}
                    configFile.ImageName = "<< none >>"
                    Return config99.Update(configFile)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("Error al actualizar imagen. {0}", ex.Message))
            Throw ex
        End Try
    End Function
#Region "Version publicada"
    ''' <summary>
    ''' Turns the stored image name into a usable file path. For example, if the stored name
    ''' D:\imgs\fondo.jpg no longer exists, the method looks for fondo.jpg in the current directory.
    ''' If that file is also missing, it writes the stored bytes there and returns that path. Only
    ''' when no bytes are stored does it fall through to "&lt;&lt; none &gt;&gt;".
    ''' </summary>
    Public Function GetPublishedImageName(ByVal ConfigInfo As CLS_EstuderConfigurationInfo) As String
        Dim imageFile As String = "<< none >>"
        Try
            If Not ConfigInfo Is Nothing Then
                ' The comparison ignores case, so "<< NONE >>" also means no image.
                If String.Compare(ConfigInfo.ImageName, "<< none >>", True) <> 0 Then
                    Dim pImage As String = ConfigInfo.ImageName
                    If Not File.Exists(pImage) Then
                        ' Keeps everything after the last backslash; a name with no backslash
                        ' gives LastIndexOf -1 and is used whole.
                        Dim fileName = Path.Combine(System.Environment.CurrentDirectory, pImage.Substring(pImage.LastIndexOf("\") + 1))
                        If File.Exists(fileName) Then
                            Return fileName
                        Else
                            Dim imageData = config99.GetImageData()
                            If (Not imageData Is Nothing) AndAlso (imageData.Length > 0) Then
                                Call CLS_FileAccess.WriteFile(fileName, imageData)
                                Return fileName
                            End If
                        End If
                    Else
                        Return ConfigInfo.ImageName
                    End If
                ElseIf Not File.Exists("DefaultBackground.jpg") Then
                    Dim pImagePath = Path.Combine(System.Environment.CurrentDirectory, "DefaultBackground.jpg")
                    Dim imageData = CLS_Image.ConvertImageToByteArray(My.Resources.DefaultBackground, System.Drawing.Imaging.ImageFormat.Jpeg)

                    CLS_FileAccess.WriteFile(pImagePath, imageData)
                    Return pImagePath
                End If
            Else
                ' A missing record is an error here, whereas ClearImage just returns 0.
                Throw New Exception("No se encontró el registro de configuración")
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("Error al recuperar imagen. {0}", ex.Message))
            Throw ex
        End Try
        Return imageFile
    End Function

    ''' <summary>
    ''' Returns False when the file does not exist or an image is already set; a missing record
    ''' raises a wrapped exception.
    ''' </summary>
    Public Function InstallBackgroundImage(ByVal ImageFullPath As String) As Boolean
        Try
            If File.Exists(ImageFullPath) Then
                Dim configFile As CLS_EstuderConfigurationInfo = config99.GetConfig(String.Empty)
                If configFile IsNot Nothing AndAlso configFile.Id > 0 Then
                    ' Installs only when no image is set, that is when the stored or the published
                    ' name is "<< none >>", so an existing image is never replaced. Call ClearImage
                    ' first. The check itself may write image files to disk.
                    If InStr(GetPublishedImageName(configFile), "<< none >>", CompareMethod.Binary) > 0 OrElse String.Compare(configFile.ImageName, "<< none >>", True) = 0 Then
                        configFile.Image = CLS_FileAccess.GetFileAsByteArray(ImageFullPath)
                        configFile.ImageName = ImageFullPath
                        ' The value Save returns is ignored, so True means only that the save did
                        ' not throw.
                        Save(configFile)
                        Return True
                    End If
                Else
                    Throw New Exception("No se encontró el registro de configuración")
                End If
            End If
        Catch ex As Exception
            Dim errorMessage As String = String.Format("Error al instalar imagen de fondo: {0}.", ex.Message)
            Console.WriteLine(errorMessage)
            Throw New Exception(errorMessage)
        End Try
    End Function
#End Region
#Region "IMAGE"
    ''' <summary>
    ''' Follows the same rule as the path overload, but takes the bytes directly and does not check
    ''' that ImagePath exists. The given path is stored as the name, so a later
    ''' GetPublishedImageName call may write the stored bytes into the current directory under that
    ''' file name.
    ''' </summary>
    Public Function InstallBackgroundImage(ByVal ImageBytes As Byte(), ByVal ImagePath As String) As Boolean
        Try
            Dim configFile As CLS_EstuderConfigurationInfo = config99.GetConfig(String.Empty)
            If Not configFile Is Nothing AndAlso configFile.Id > 0 Then
                If InStr(GetPublishedImageName(configFile), "<< none >>", CompareMethod.Binary) > 0 OrElse String.Compare(configFile.ImageName, "<< none >>", True) = 0 Then
                    configFile.Image = ImageBytes
                    configFile.ImageName = ImagePath
                    Save(configFile)
                    Return True
                End If
            Else
                Throw New Exception("No se encontró el registro de configuración")
            End If
        Catch ex As Exception
            Dim errorMessage As String = String.Format("Error al instalar imagen de fondo: {0}.", ex.Message)
            Console.WriteLine(errorMessage)
            Throw New Exception(errorMessage)
        End Try
    End Function
#End Region

#Region "Logo Image"
    ''' <summary>
    ''' Works like ClearImage but on the logo fields, with the same result of 0 when there is no
    ''' record to update.
    ''' </summary>
    Public Function ClearLogoImage() As Integer
        Try
            Dim configFile As CLS_EstuderConfigurationInfo = config99.GetConfig(String.Empty)
            If configFile IsNot Nothing Then
                If configFile.Id > 0 Then
                    configFile.LogoFileData = New Byte() {}
                    configFile.LogoFileName = "<< none >>"
                    Return config99.Update(configFile)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("Error al actualizar imagen de logo. {0}", ex.Message))
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Unlike the background, a missing logo file is written back to its stored full path rather
    ''' than to the current directory. There is no default logo, and the result is "&lt;&lt; none
    ''' &gt;&gt;" when no bytes are stored.
    ''' </summary>
    Public Function GetPublishedLogoImageName(ByVal ConfigInfo As CLS_EstuderConfigurationInfo) As String
        Dim logoFile As String = "<< none >>"
        Try
            If Not ConfigInfo Is Nothing Then
                If String.Compare(ConfigInfo.LogoFileName, "<< none >>", True) <> 0 Then
                    Dim pImage As String = ConfigInfo.LogoFileName
                    If Not File.Exists(pImage) Then
                        Dim imageData = config99.GetLogoFileData()
                        If (Not imageData Is Nothing) AndAlso (imageData.Length > 0) Then
                            Call CLS_FileAccess.WriteFile(pImage, imageData)
                            Return ConfigInfo.LogoFileName
                        End If
                    Else
                        Return ConfigInfo.LogoFileName
                    End If
                Else
                    Return "<< none >>"
                End If
            Else
                Throw New Exception("No se encontró el registro de configuración")
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("Error al recuperar imagen de logo - {0}", ex.Message))
            Throw ex
        End Try
        Return logoFile
    End Function
    Public Function GetLogoFileData() As Byte()
        Return config99.GetLogoFileData()
    End Function
#End Region
    Public Function InstallLogoImage(ByVal LogoFullPath As String) As Boolean
        Try
            If File.Exists(LogoFullPath) Then
                Dim configFile As CLS_EstuderConfigurationInfo = config99.GetConfig(String.Empty)
                If configFile IsNot Nothing AndAlso configFile.Id > 0 Then
                    ' Only the published name is checked. A logo whose name is set but whose file
                    ' and stored bytes are both gone counts as no logo and is replaced.
                    If InStr(GetPublishedLogoImageName(configFile), "<< none >>", CompareMethod.Binary) > 0 Then
                        configFile.LogoFileData = CLS_FileAccess.GetFileAsByteArray(LogoFullPath)
                        configFile.LogoFileName = LogoFullPath
                        Save(configFile)
                        Return True
                    End If
                Else
                    Throw New Exception("No se encontró el registro de configuración")
                End If
            End If
        Catch ex As Exception
            Dim errorMessage As String = String.Format("Error al instalar ILogo: {0}.", ex.Message)
            Console.WriteLine(errorMessage)
            Throw New Exception(errorMessage)
        End Try
    End Function
    ''' <summary>
    ''' These last calls pass straight to the data object; whatever rules they follow are kept
    ''' there.
    ''' </summary>
    Public Function UpdateTrainingProject(ByVal LastProductionProjectId As Integer) As Boolean
        Return config99.UpdateTrainingProject(LastProductionProjectId)
    End Function

    Public Function GetOptionType() As Integer
        Return config99.GetOptionType
    End Function
    Public Function UpdateOptionTypeId() As Integer
        Return config99.UpdateOptionTypeId()
    End Function
End Class
End Namespace
