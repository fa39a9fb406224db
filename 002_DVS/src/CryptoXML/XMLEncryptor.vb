Namespace Global.CryptoXML
    Public Class XMLEncryptor
    End Class
End Namespace
