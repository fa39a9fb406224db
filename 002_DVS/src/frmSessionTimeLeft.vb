Public Class frmSessionTimeLeft
    '*****************************************************************************************************/
    'frmSessionTimeLeft.vb
    'Shown by the login form's session timer when the server no longer holds the session: counts down
    'Valuation.intSessionTimeOut seconds, then logs out
    '*****************************************************************************************************/
    Dim intSecondsLeft As Integer
    Dim objValuation As New Valuation
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("frmSessionTimeLeft")

    Private Sub frmSessionTimeLeft_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        intSecondsLeft = Valuation.intSessionTimeOut
        lblTimeLeft.Text = CStr(intSecondsLeft)
        tTimeLeft.Enabled = True
    End Sub

    Private Sub tTimeLeft_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tTimeLeft.Tick
        intSecondsLeft = intSecondsLeft - 1
        lblTimeLeft.Text = CStr(Math.Max(intSecondsLeft, 0))
        If intSecondsLeft <= 0 Then
            Logout()
        End If
    End Sub

    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        Logout()
    End Sub

    ''' <summary>
    ''' Same steps as the login form's automatic logout: release the lock, clear the cache, close.
    ''' </summary>
    Private Sub Logout()
        tTimeLeft.Enabled = False
        Try
            objValuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
            objValuation.deletefiles("")
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": " & ex.Message)
        End Try
        Me.Close()
        Frmlogin.Close()
    End Sub
End Class
