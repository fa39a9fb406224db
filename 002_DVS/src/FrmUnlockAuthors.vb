''' <summary>
''' Sends the entered ED ID to an unlock procedure over the writer connection and reports success
''' only when the returned scalar reads as a number above zero. An empty id is rejected before any
''' connection opens. Errors are logged without a message box, and Finally closes the connection if
''' it is still open.
''' </summary>
Public Class FrmUnlockAuthors
    '*****************************************************************************************************/
    'FrmUnlockAuthors.vb
    'Admin page: unlocks an operator's account that the login reports as locked
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    ''' <summary>
    ''' Reused across clicks, with its parameters cleared before each call.
    ''' </summary>
    Dim sqlcmd As New SqlClient.SqlCommand
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("FrmUnlockAuthors")

    Private Sub btnUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
        If txtUserID.Text.Trim = "" Then
            MessageBox.Show("Please enter the ED ID of the operator", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            objValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_UnlockAuthor"
            sqlcmd.Parameters.AddWithValue("@EduID", txtUserID.Text.Trim)
            sqlcmd.Connection = objValuation.sqlcon
            ' The procedure returns the number of accounts unlocked.
            Dim objResult As Object = sqlcmd.ExecuteScalar()
            ' Val reads the leading number of the text, so a result of "1" shows success and "0"
            ' does not. A DBNull result gives empty text, which Val reads as 0 and sends to the
            ' not-found message.
            If objResult IsNot Nothing AndAlso Val(objResult.ToString) > 0 Then
                MessageBox.Show("The operator has been unlocked", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The box is cleared only on success, so a wrong id stays in place for correction.
                txtUserID.Clear()
            Else
                MessageBox.Show("No locked operator has this ED ID", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to unlock the operator: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
End Class
