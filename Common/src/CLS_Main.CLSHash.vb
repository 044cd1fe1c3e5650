Imports System.Security.Cryptography
Imports System.Text

Partial Public Class CLS_Main

    ''' <summary>
    ''' One-way use only: stored passwords and the WDS request pieces are compared or sent in their
    ''' encrypted form, so no decrypting counterpart is kept here.
    ''' </summary>
    Public Class CLSHash

        ''' <summary>
        ''' Rijndael (AES) in CBC mode. The key is keySize bits derived from passPhrase and salt by
        ''' PasswordDeriveBytes with hashName ("SHA1" or "MD5") and iterations; initVector must
        ''' be 16 ASCII characters. Returns the cipher bytes as Base64.
        ''' </summary>
        Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
            Dim ivBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim plainBytes As Byte() = Encoding.UTF8.GetBytes(plainText & "")
            Using pass As New PasswordDeriveBytes(passPhrase, Encoding.ASCII.GetBytes(saltValue), hashAlgorithm, passwordIterations)
                Using aes As New RijndaelManaged()
                    aes.Mode = CipherMode.CBC
                    Using enc As ICryptoTransform = aes.CreateEncryptor(pass.GetBytes(keySize \ 8), ivBytes)
                        Return Convert.ToBase64String(enc.TransformFinalBlock(plainBytes, 0, plainBytes.Length))
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Triple DES (ECB) with the MD5 digest of key as the 16-byte key; Base64 result.
        ''' </summary>
        Public Shared Function Encrypt2(ByVal plainText As String, ByVal key As String) As String
            Dim plainBytes As Byte() = Encoding.UTF8.GetBytes(plainText & "")
            Using md5 As New MD5CryptoServiceProvider(), des As New TripleDESCryptoServiceProvider()
                des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(key & ""))
                des.Mode = CipherMode.ECB
                Using enc As ICryptoTransform = des.CreateEncryptor()
                    Return Convert.ToBase64String(enc.TransformFinalBlock(plainBytes, 0, plainBytes.Length))
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Maintenance entry of the login form (after Get_Pwd_Time). Nothing in either part keeps
        ''' or checks signatures of the DLLs, so there is nothing to renew.
        ''' </summary>
        Public Shared Sub UpValidSignDlls()
        End Sub

    End Class

End Class
