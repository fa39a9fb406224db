'*****************************************************************************************************/
'NetworkStatus.vb
'Network state shared by every screen: whether this machine is connected, the idle-event counter
'that the message filters reset and the login form's timer counts, and the machine's IP address
'as the web service reports it.
'*****************************************************************************************************/
Namespace Global.App.Resources
    Public Class NetworkStatus
        Public Shared intEventcount As Integer
        Public Shared strIPAdress As String
        Public Shared intImageDownloadType As Integer

        'True when a network interface of this machine is up; callers show frmConnectionFailure when False
        Public Shared Function IsConnected() As Boolean
            Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        End Function
    End Class
End Namespace
