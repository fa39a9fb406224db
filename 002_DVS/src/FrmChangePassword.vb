Public Class FrmChangePassword
    '*****************************************************************************************************/
    'FrmChangePassword.vb
    'Change of the examiner's own password: forced after a login with the default password
    '(ActiveFlag = "Yes") and opened from the parent page's toolbar
    '*****************************************************************************************************/
    ''' <summary>
    ''' "Yes" while the change is compulsory (set by the login before ShowDialog). A successful change
    ''' sets it to "No".
    ''' </summary>
    Public ActiveFlag As String
    Dim objValuation As New Valuation
    Dim sqlcmd As New SqlClient.SqlCommand
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("FrmChangePassword")

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim strOld As String = txtOldPassword.Text.Trim
        Dim strNew As String = txtNewPassword.Text.Trim
        ' EduEncryption handles passwords of 6 to 12 characters only.
        If strOld = "" Or strNew = "" Then
            MessageBox.Show("Please enter the old and the new password", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf strNew.Length < 6 Or strNew.Length > 12 Then
            MessageBox.Show("The new password must have 6 to 12 characters", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf strNew <> txtConfirmPassword.Text.Trim Then
            MessageBox.Show("The new password and its confirmation do not match", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf strNew = strOld Or strNew = ResetPassword.strDefaultPassword Then
            MessageBox.Show("Please choose a password other than the old or the default password", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf Frmlogin.isOffline Then
            MessageBox.Show("The password can be changed only when DVS is online", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                objValuation.OpenWriterConnection()
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = "sp_ChangePassword"
                sqlcmd.Parameters.AddWithValue("@EDUID", Frmlogin.authorid)
                sqlcmd.Parameters.AddWithValue("@OldPassword", objValuation.EduEncryption(strOld))
                sqlcmd.Parameters.AddWithValue("@NewPassword", objValuation.EduEncryption(strNew))
                sqlcmd.Connection = objValuation.sqlcon
                ' The procedure returns the number of changed accounts: 0 when the old password is wrong.
                Dim objResult As Object = sqlcmd.ExecuteScalar()
                If objResult IsNot Nothing AndAlso Val(objResult.ToString) > 0 Then
                    ActiveFlag = "No"
                    ' The lock screen compares with the login's copy of the password.
                    Frmlogin.authorpwd = strNew
                    MessageBox.Show("Your password has been changed", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                Else
                    MessageBox.Show("Invalid Password Entered", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Catch ex As Exception
                Log.Error(Frmlogin.authorid & ": unable to change the password: " & ex.Message)
                MessageBox.Show("The password could not be changed. Please try again later", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If objValuation.sqlcon.State = ConnectionState.Open Then
                    objValuation.CloseConnection()
                End If
            End Try
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        ' Leaving a compulsory change logs out through the parent page's own closing path.
        If ActiveFlag = "Yes" Then
            FrmDVSParentPage.Close()
        End If
    End Sub
End Class
