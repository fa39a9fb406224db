Namespace Global.IEEncryptDecryptLibrary
    Public Class clsCmnIEEncryptDecrypt
    End Class
End Namespace
