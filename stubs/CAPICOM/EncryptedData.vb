' Stands in for CAPICOM's EncryptedData (SetSecret, Content, Encrypt, Decrypt): AES-256-CBC with a key derived from
' the secret (PBKDF2, random salt) and an HMAC-SHA256 over the message, text in, base64 text out.
Imports System
Imports System.Security.Cryptography
Imports System.Text

Namespace CAPICOM

    Public Class EncryptedData

        Private Const SaltSize As Integer = 16
        Private Const MacSize As Integer = 32
        Private Const Iterations As Integer = 10000

        Private _secret As String

        ''' <summary>The plain text: set it before Encrypt; Decrypt fills it.</summary>
        Public Property Content As String = String.Empty

        Public Sub SetSecret(ByVal newVal As String)
            _secret = If(newVal, String.Empty)
        End Sub

        ''' <summary>Encrypts Content and returns salt, IV, cipher text and MAC as base64.</summary>
        Public Function Encrypt() As String
            ' Encrypt takes no encoding argument here, unlike CAPICOM's, and returns this class's
            ' own salt, IV, cipher and MAC layout instead of the CMS message CAPICOM produces, so
            ' text encrypted by the real library cannot be decrypted by this stub, nor the
            ' reverse.
            Dim salt(SaltSize - 1) As Byte
            Using rng As New RNGCryptoServiceProvider()
                rng.GetBytes(salt)
            End Using
            Dim encKey As Byte() = Nothing, macKey As Byte() = Nothing
            DeriveKeys(salt, encKey, macKey)
            Using aes As Aes = Aes.Create()
                aes.Key = encKey
                aes.GenerateIV()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(If(Content, String.Empty))
                Dim cipher As Byte()
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    cipher = enc.TransformFinalBlock(plain, 0, plain.Length)
                End Using
                Dim body(SaltSize + aes.IV.Length + cipher.Length - 1) As Byte
                Buffer.BlockCopy(salt, 0, body, 0, SaltSize)
                Buffer.BlockCopy(aes.IV, 0, body, SaltSize, aes.IV.Length)
                Buffer.BlockCopy(cipher, 0, body, SaltSize + aes.IV.Length, cipher.Length)
                Dim mac As Byte()
                Using h As New HMACSHA256(macKey)
                    mac = h.ComputeHash(body)
                End Using
                Dim all(body.Length + MacSize - 1) As Byte
                Buffer.BlockCopy(body, 0, all, 0, body.Length)
                Buffer.BlockCopy(mac, 0, all, body.Length, MacSize)
                Return Convert.ToBase64String(all)
            End Using
        End Function

        ''' <summary>Decrypts a message from Encrypt into Content; a wrong secret or a damaged message throws.</summary>
        Public Sub Decrypt(ByVal EncryptedMessage As String)
            Dim all As Byte() = Convert.FromBase64String(If(EncryptedMessage, String.Empty))
            Const ivSize As Integer = 16
            If all.Length < SaltSize + ivSize + 16 + MacSize Then Throw New CryptographicException("The data is invalid.")
            Dim salt(SaltSize - 1) As Byte, iv(ivSize - 1) As Byte
            Buffer.BlockCopy(all, 0, salt, 0, SaltSize)
            Buffer.BlockCopy(all, SaltSize, iv, 0, ivSize)
            Dim encKey As Byte() = Nothing, macKey As Byte() = Nothing
            DeriveKeys(salt, encKey, macKey)
            Dim bodyLen As Integer = all.Length - MacSize
            Dim mac As Byte()
            Using h As New HMACSHA256(macKey)
                mac = h.ComputeHash(all, 0, bodyLen)
            End Using
            Dim diff As Integer = 0
            For i As Integer = 0 To MacSize - 1
                diff = diff Or (mac(i) Xor all(bodyLen + i))
            Next
            If diff <> 0 Then Throw New CryptographicException("Bad data: wrong secret or damaged message.")
            Using aes As Aes = Aes.Create()
                aes.Key = encKey
                aes.IV = iv
                Using dec As ICryptoTransform = aes.CreateDecryptor()
                    Dim start As Integer = SaltSize + ivSize
                    Content = Encoding.UTF8.GetString(dec.TransformFinalBlock(all, start, bodyLen - start))
                End Using
            End Using
        End Sub

        Private Sub DeriveKeys(ByVal salt As Byte(), ByRef encKey As Byte(), ByRef macKey As Byte())
            If _secret Is Nothing Then Throw New CryptographicException("No secret has been set.")
            Using kdf As New Rfc2898DeriveBytes(_secret, salt, Iterations)
                encKey = kdf.GetBytes(32)
                macKey = kdf.GetBytes(32)
            End Using
        End Sub

    End Class

End Namespace
