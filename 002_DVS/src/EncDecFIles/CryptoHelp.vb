Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Global.EncDecFIles
    '*****************************************************************************************************/
    'CryptoHelp.vb
    'File-to-file encryption shared by the whole program: IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt
    'and CryptoXML.XMLEncryptor use the same format, so a file encrypted by one is decrypted by the other.
    'Format: salt (16 bytes) | IV (16 bytes) | AES-256-CBC cipher text | HMAC-SHA256 (32 bytes) of all before it.
    'The AES and HMAC keys come from the key string and the salt through PBKDF2 (Rfc2898, 10000 rounds),
    'so a wrong key or a damaged file fails the HMAC check with a CryptographicException.
    '*****************************************************************************************************/
    Public Class CryptoHelp
        Private Const SaltSize As Integer = 16
        Private Const IvSize As Integer = 16
        Private Const MacSize As Integer = 32
        Private Const Rounds As Integer = 10000

        ''' <summary>
        ''' Encrypts plainPath into encryptedPath, replacing any file already there. Throws on failure.
        ''' </summary>
        Public Shared Sub EncryptFile(ByVal plainPath As String, ByVal encryptedPath As String, ByVal key As String)
            File.WriteAllBytes(encryptedPath, EncryptBytes(File.ReadAllBytes(plainPath), key))
        End Sub

        ''' <summary>
        ''' Decrypts encryptedPath into plainPath, replacing any file already there. A wrong key throws
        ''' before anything is written.
        ''' </summary>
        Public Shared Sub DecryptFile(ByVal encryptedPath As String, ByVal plainPath As String, ByVal key As String)
            File.WriteAllBytes(plainPath, DecryptBytes(File.ReadAllBytes(encryptedPath), key))
        End Sub

        Friend Shared Function EncryptBytes(ByVal plain As Byte(), ByVal key As String) As Byte()
            Dim salt(SaltSize - 1) As Byte
            Using rng As New RNGCryptoServiceProvider()
                rng.GetBytes(salt)
            End Using
            Dim aesKey As Byte() = Nothing, macKey As Byte() = Nothing
            DeriveKeys(key, salt, aesKey, macKey)
            Using aes As Aes = Aes.Create(), output As New MemoryStream()
                aes.Key = aesKey
                aes.GenerateIV()
                output.Write(salt, 0, SaltSize)
                output.Write(aes.IV, 0, IvSize)
                Using encryptor As ICryptoTransform = aes.CreateEncryptor()
                    Dim cipher As Byte() = encryptor.TransformFinalBlock(plain, 0, plain.Length)
                    output.Write(cipher, 0, cipher.Length)
                End Using
                Using hmac As New HMACSHA256(macKey)
                    Dim mac As Byte() = hmac.ComputeHash(output.GetBuffer(), 0, CInt(output.Length))
                    output.Write(mac, 0, MacSize)
                End Using
                Return output.ToArray()
            End Using
        End Function

        Friend Shared Function DecryptBytes(ByVal data As Byte(), ByVal key As String) As Byte()
            If data.Length < SaltSize + IvSize + MacSize Then Throw New CryptographicException("The file is not an encrypted file of this program.")
            Dim salt(SaltSize - 1) As Byte
            Buffer.BlockCopy(data, 0, salt, 0, SaltSize)
            Dim aesKey As Byte() = Nothing, macKey As Byte() = Nothing
            DeriveKeys(key, salt, aesKey, macKey)
            Dim bodyLength As Integer = data.Length - MacSize
            Dim expected As Byte()
            Using hmac As New HMACSHA256(macKey)
                expected = hmac.ComputeHash(data, 0, bodyLength)
            End Using
            ' Every byte is compared, so the time taken does not tell where a forged tag differs.
            Dim diff As Integer = 0
            For i As Integer = 0 To MacSize - 1
                diff = diff Or (expected(i) Xor data(bodyLength + i))
            Next
            If diff <> 0 Then Throw New CryptographicException("Wrong key, or the encrypted file is damaged.")
            Using aes As Aes = Aes.Create()
                aes.Key = aesKey
                Dim iv(IvSize - 1) As Byte
                Buffer.BlockCopy(data, SaltSize, iv, 0, IvSize)
                aes.IV = iv
                Using decryptor As ICryptoTransform = aes.CreateDecryptor()
                    Return decryptor.TransformFinalBlock(data, SaltSize + IvSize, bodyLength - SaltSize - IvSize)
                End Using
            End Using
        End Function

        Private Shared Sub DeriveKeys(ByVal key As String, ByVal salt As Byte(), ByRef aesKey As Byte(), ByRef macKey As Byte())
            Using kdf As New Rfc2898DeriveBytes(Encoding.UTF8.GetBytes(key), salt, Rounds)
                aesKey = kdf.GetBytes(32)
                macKey = kdf.GetBytes(32)
            End Using
        End Sub
    End Class
End Namespace
