Imports System.Security.Cryptography
Imports System.Text

Namespace BusinessLayer
    Public Class CLS_Encryption
        Private Const PassPhrase As String = "LORVAVEX.EVRERA"
        Private Shared ReadOnly Salt As Byte() = Encoding.UTF8.GetBytes("EVRERA.AES256")

        ''' <summary>
        ''' Decrypts Base64 text made with AES-256 (CBC, key and IV derived from the pass phrase). Text that is not such
        ''' ciphertext gives an empty string, so callers initialising settings from it keep working.
        ''' </summary>
        Public Shared Function AES256_Decrypt(ByVal Text As String) As String
            Try
                Using derive As New Rfc2898DeriveBytes(PassPhrase, Salt, 1000), aes As Aes = Aes.Create()
                    aes.Key = derive.GetBytes(32)
                    aes.IV = derive.GetBytes(16)
                    Dim data As Byte() = Convert.FromBase64String(Text)
                    Using decryptor As ICryptoTransform = aes.CreateDecryptor()
                        Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
                    End Using
                End Using
            Catch ex As Exception
                Console.WriteLine("Error decrypting text. " & ex.Message)
                Return String.Empty
            End Try
        End Function
    End Class
End Namespace
