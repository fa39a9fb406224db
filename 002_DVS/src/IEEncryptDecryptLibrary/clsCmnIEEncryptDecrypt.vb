Imports EncDecFIles

Namespace Global.IEEncryptDecryptLibrary
    '*****************************************************************************************************/
    'clsCmnIEEncryptDecrypt.vb
    'File encryption for the marking screens, in the one file format of EncDecFIles.CryptoHelp: files it
    'writes are read by CryptoHelp.DecryptFile and the other way round.
    '*****************************************************************************************************/
    Public Class clsCmnIEEncryptDecrypt
        ''' <summary>
        ''' Decrypts encryptedPath into plainPath; a wrong key throws a CryptographicException.
        ''' </summary>
        Public Sub DecryptFile(ByVal encryptedPath As String, ByVal plainPath As String, ByVal key As String)
            CryptoHelp.DecryptFile(encryptedPath, plainPath, key)
        End Sub

        ''' <summary>
        ''' Encrypts a downloaded page image into encryptedPath, replacing any file already there.
        ''' </summary>
        Public Sub EncryptImage(ByVal plainImagePath As String, ByVal encryptedPath As String, ByVal key As String)
            CryptoHelp.EncryptFile(plainImagePath, encryptedPath, key)
        End Sub
    End Class
End Namespace
