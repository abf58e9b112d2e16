Imports System.Security.Cryptography
Imports System.Text

Public Class EncryptDecryptHelper
    ''' <summary>
    ''' Decrypts AES text given as Base64 of a 16-byte IV followed by the cipher text; the key is
    ''' the SHA-256 hash of the password.
    ''' </summary>
    Public Shared Function Decrypt(ByVal text As String, ByVal password As String) As String
        Dim data As Byte() = Convert.FromBase64String(text)
        Using cipher As Aes = Aes.Create(), sha As SHA256 = SHA256.Create()
            cipher.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(password))
            cipher.IV = data.Take(16).ToArray()
            Using decryptor As ICryptoTransform = cipher.CreateDecryptor()
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 16, data.Length - 16))
            End Using
        End Using
    End Function
End Class
