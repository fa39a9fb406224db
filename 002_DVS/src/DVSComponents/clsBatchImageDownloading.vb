Namespace Global.DVSComponents
    Public Class clsBatchImageDownloading
    End Class
End Namespace
