Namespace Global.DVS.WebReference
    Public Class EMSAuthentication
    End Class
End Namespace
