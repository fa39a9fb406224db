Imports DVS
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text


Namespace Global.App.Resources
Module Startup
    Public Sub Main()

        Dim plainText As String = CStr(StringTable.DecodeText233())
        Dim passPhrase As String = CStr(StringTable.DecodeText234()) ' can be any string
        Dim saltValue As String = CStr(StringTable.DecodeText235()) ' can be any string
        Dim hashAlgorithm As String = CStr(StringTable.DecodeText236()) ' can be "MD5"
        Dim passwordIterations As Integer = (2) ' can be any number
        Dim initVector As String = CStr(StringTable.DecodeText237()) ' must be 16 bytes
        Dim keySize As Integer = (256) ' can be 192 or 128

        Console.WriteLine(String.Format(CStr(StringTable.DecodeText238()), plainText))
        Dim cipherText As String = RijndaelCipher.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        Console.WriteLine(String.Format(CStr(StringTable.DecodeText239()), cipherText))
        plainText = RijndaelCipher.Decrypt(cipherText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        Console.WriteLine(String.Format(CStr(StringTable.DecodeText240()), plainText))
    End Sub


    Public Class RijndaelCipher
        ''' <summary> 
        ''' Encrypts specified plaintext using Rijndael symmetric key algorithm. 
        ''' </summary> 
        ''' <param name="plainText"> 
        ''' Plaintext value to be encrypted. Plaintext is a Unicode string. If 
        ''' it contains ASCII characters only (values 0 to 127), each character 
        ''' will be encoded using one byte (ASCII, UTF-7, and UTF-8 produce 
        ''' identical encoding). For all other characters, UTF-8 produces 
        ''' variable-length values, that is, a single character may be encoded 
        ''' using more than one byte. 
        ''' </param> 
        ''' <param name="passPhrase"> 
        ''' Passphrase from which a pseudo-random password will be derived. 
        ''' The derived password will be used to generate the encryption key. 
        ''' Passphrase can be any string. In this example we assume that this 
        ''' passphrase is an ASCII string. 
        ''' </param> 
        ''' <param name="saltValue"> 
        ''' Salt value used along with passphrase to generate password. Salt can 
        ''' be any string. In this example we assume that salt is an ASCII 
        ''' string. 
        ''' </param> 
        ''' <param name="hashAlgorithm"> 
        ''' Hash algorithm used to generate password. Allowed values are: 
        ''' "MD5" and "SHA1". 
        ''' </param> 
        ''' <param name="passwordIterations">  
        ''' Number of iterations used to generate password. One or two iterations 
        ''' are usually sufficient. 
        ''' </param> 
        ''' <param name="initVector">       
        ''' Initialization vector (or IV). This value is required to encrypt the 
        ''' first block of plaintext data. For RijndaelManaged class IV must be  
        ''' exactly 16 ASCII characters long. 
        ''' </param> 
        ''' <param name="keySize"> 
        ''' Size of encryption key in bits. Allowed values are: 128, 192, and 256. 
        ''' Longer keys are more secure than shorter keys. 
        ''' </param> 
        ''' <returns> 
        ''' Encrypted value formatted as a base64-encoded string. 
        ''' </returns> 
        Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))
            Dim symmetricKey As New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC
            Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
            Dim memStream As New MemoryStream()
            Dim cryptStream As New CryptoStream(memStream, encryptor, CryptoStreamMode.Write)
            cryptStream.Write(plainTextBytes, 0, plainTextBytes.Length)
            cryptStream.FlushFinalBlock()
            Dim cipherTextBytes As Byte() = memStream.ToArray()
            memStream.Close()
            cryptStream.Close()
            Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)
            Return cipherText

        End Function

        ''' <summary> 
        ''' Decrypts specified ciphertext using Rijndael symmetric key algorithm. 
        ''' </summary> 
        ''' <param name="cipherText"> 
        ''' Base64-formatted ciphertext value. 
        ''' </param> 
        ''' <param name="passPhrase"> 
        ''' Passphrase from which a pseudo-random password will be derived. 
        ''' The derived password will be used to generate the encryption key. 
        ''' Passphrase can be any string. In this example we assume that this 
        ''' passphrase is an ASCII string. 
        ''' </param> 
        ''' <param name="saltValue"> 
        ''' Salt value used along with passphrase to generate password. Salt can 
        ''' be any string. In this example we assume that salt is an ASCII 
        ''' string. 
        ''' </param> 
        ''' <param name="hashAlgorithm"> 
        ''' Hash algorithm used to generate password. Allowed values are: 
        ''' "MD5" and "SHA1". 
        ''' </param> 
        ''' <param name="passwordIterations">  
        ''' Number of iterations used to generate password. One or two iterations 
        ''' are usually sufficient. 
        ''' </param> 
        ''' <param name="initVector">       
        ''' Initialization vector (or IV). This value is required to encrypt the 
        ''' first block of plaintext data. For RijndaelManaged class IV must be  
        ''' exactly 16 ASCII characters long. 
        ''' </param> 
        ''' <param name="keySize"> 
        ''' Size of encryption key in bits. Allowed values are: 128, 192, and 256. 
        ''' Longer keys are more secure than shorter keys. 
        ''' </param> 
        ''' <returns> 
        ''' Decrypted string value. 
        ''' </returns> 
        ''' <remarks> 
        ''' Most of the logic in this function is similar to the Encrypt  
        ''' logic. In order for decryption to work, all parameters of this  
        ''' function - except cipherText value - must match the corresponding  
        ''' parameters of the Encrypt function which was called to generate the  
        ''' ciphertext. 
        ''' </remarks> 
        Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)
            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))
            Dim symmetricKey As New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
            Dim memStream As New MemoryStream(cipherTextBytes)
            Dim cryptStream As New CryptoStream(memStream, decryptor, CryptoStreamMode.Read)
            Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}
            Dim decryptedByteCount As Integer = cryptStream.Read(plainTextBytes, 0, plainTextBytes.Length)
            memStream.Close()
            cryptStream.Close()
            Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)
            Return plainText
        End Function

    End Class


End Module
End Namespace
