''' <summary>
''' An admin enters an operator's ID, and the click handler runs sp_ResetPassword with that ID and
''' the encrypted default password, reporting success when the returned count is above zero.
''' Valuation supplies the writer connection, the encryption and the closing. The command object is
''' a field reused on every click, so its parameters are cleared before each run.
''' </summary>
Public Class ResetPassword
    '*****************************************************************************************************/
    'ResetPassword.vb
    'Admin page: sets an operator's password back to the default password, which the login then makes
    'the operator change (FrmChangePassword)
    '*****************************************************************************************************/
    ''' <summary>
    ''' The default password that the login checks for.
    ''' </summary>
    Friend Const strDefaultPassword As String = "welcome#1"
    Dim objValuation As New Valuation
    Dim sqlcmd As New SqlClient.SqlCommand
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("ResetPassword")

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ' A blank or whitespace-only ID stops here, before any connection opens.
        If txtUserID.Text.Trim = "" Then
            MessageBox.Show("Please enter the ED ID of the operator", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            objValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_ResetPassword"
            sqlcmd.Parameters.AddWithValue("@EduID", txtUserID.Text.Trim)
            ' The procedure receives the EduEncryption form of the default password, not the plain
            ' text.
            sqlcmd.Parameters.AddWithValue("@Password", objValuation.EduEncryption(strDefaultPassword))
            sqlcmd.Connection = objValuation.sqlcon
            ' The procedure returns the number of accounts reset.
            Dim objResult As Object = sqlcmd.ExecuteScalar()
            ' Val gives 0 for empty or non-numeric text, so a DBNull or zero result shows the "no
            ' operator" message.
            If objResult IsNot Nothing AndAlso Val(objResult.ToString) > 0 Then
                MessageBox.Show("The password has been reset to the default password", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtUserID.Clear()
            Else
                MessageBox.Show("No operator has this ED ID", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Failures are only logged, and the admin sees no message.
            Log.Error(Frmlogin.authorid & ": unable to reset the password: " & ex.Message)
        Finally
            ' Runs whether the reset succeeded or threw.
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
End Class
