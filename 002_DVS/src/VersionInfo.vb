'*****************************************************************************************************/
'VersionInfo.vb
'Version of this build, checked against the server's version at login.
'*****************************************************************************************************/
Public Class VersionInfo
    Public Shared ReadOnly VersionNo As String = My.Application.Info.Version.ToString()
    Public Shared ReadOnly strDisplayVersionNo As String = "Version " & VersionNo
End Class
