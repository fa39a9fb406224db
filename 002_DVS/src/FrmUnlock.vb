Public Class FrmUnlock
    '*****************************************************************************************************/
    'FrmUnlock.vb
    'Idle lock shown by the login form's event timer: the examiner continues with the login password
    'or logs out
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("FrmUnlock")

    Private Sub btnUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
        ' The login keeps the password it accepted (and a change of password updates it).
        If txtPassword.Text.Trim <> "" And txtPassword.Text.Trim = Frmlogin.authorpwd Then
            Me.Close()
        Else
            MessageBox.Show("Invalid Password Entered", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPassword.Clear()
            txtPassword.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the login form's automatic logout: release the lock, clear the cache, close.
    ''' </summary>
    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        Try
            If Frmlogin.isOffline = False Then
                objValuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
                objValuation.deletefiles("")
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": " & ex.Message)
        End Try
        Me.Close()
        Frmlogin.Close()
    End Sub
End Class
