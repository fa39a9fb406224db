Imports System.Data.SqlClient
Public Class frmOTP

    Dim ofrmDVSParent As New FrmDVSParentPage
    Dim Valuation As New Valuation
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("frmOTP")
    Public sqlcon As New SqlConnection
    Private sqlcmd As New SqlCommand
    Dim sda As New SqlDataAdapter
    Dim ds As New DataSet
    Dim objQueNo As New QuestionNumber
    Dim Requestsentat As String
    Dim ReuseOTPSent As String = String.Empty
    Private strMobileNumber As String = String.Empty
    Dim intResendCounter As Integer
    Dim intMsgSent As Integer
    Dim intMsgOTPcount As Integer = 0
    Dim strAuthReqId As String = String.Empty
    Public Shared _ReuseOTPSent As String = "OTP"
    Private Watch As New Stopwatch()
    Private VerifyOTPExpirationInMins As Int32 = (Valuation.intOTPExpiryInMins) * 60 'OTP expiration in seconds.
    Private TimeLeft As New TimeSpan()


    ''' <summary>
    ''' The two checks use Or, so both are always evaluated. When an expiry time is configured, a
    ''' fresh code is always requested. The reuse path runs only when the expiry is zero and the
    ''' shared flag reads "OTPreuse"; any other flag value with a zero expiry sends nothing.
    ''' </summary>
    Private Sub frmOTP_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Valuation.intOTPExpiryInMins <> 0 Or _ReuseOTPSent = "OTP" Then
            GetMobileNo()

        ElseIf _ReuseOTPSent = "OTPreuse" Then
            selectMobileAndLastOTP()
        End If

        ' The reconnect panel is shown only when codes expire; with a zero expiry the timer is
        ' never started.
        If Valuation.intOTPExpiryInMins <> 0 Then
            pnlReconnect.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Fetches the signer's code details and sends them by SMS. When offline, or when the procedure
    ''' returns no rows, nothing is sent and the stopwatch never starts. Any exception is only
    ''' logged.
    ''' </summary>
    Private Sub GetMobileNo()
        Dim TranId As String
        Try
            If Frmlogin.isOffline = False Then

                Valuation.OpenWriterConnection()
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = "Pro_GetAuthMobileNo"
                sqlcmd.Parameters.AddWithValue("@an_AuthorisedId", Frmlogin.authorid)
                sda.SelectCommand = sqlcmd
                sqlcmd.Connection = Valuation.sqlcon

                ' Fill appends rows to an existing table. Clearing it first keeps row 0 as this
                ' call's result, since the same DataSet is reused for every fetch.
                If ds.Tables.Contains("tblMobile") Then
                    ds.Tables("tblMobile").Clear()
                End If

                sda.Fill(ds, "tblMobile")

                If ds.Tables("tblMobile").Rows.Count <> 0 Then
                    ' Columns are read by position. Column 0 becomes the code the user must type,
                    ' column 1 is the phone number, column 2 is the identifier passed on as
                    ' lSMSID, and column 3 is the auth request id.
                    ReuseOTPSent = ds.Tables("tblMobile").Rows(0).ItemArray(0)
                    strMobileNumber = ds.Tables("tblMobile").Rows(0).ItemArray(1)
                    TranId = ds.Tables("tblMobile").Rows(0).ItemArray(2)
                    strAuthReqId = ds.Tables("tblMobile").Rows(0).ItemArray(3)
                    sendSMSOTP(ReuseOTPSent, strMobileNumber, TranId)
                End If
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & "Error in GetMobileNo() " & ex.Message)
        End Try
    End Sub

    '-----Method to fetch the Authentication parameters stored in SQL DB----
    Private Sub selectMobileAndLastOTP()
        Try
            If Frmlogin.isOffline = False Then

                ' This does the same as GetMobileNo, but column 2 is read as an integer counter
                ' and then passed back as text.
                Valuation.OpenWriterConnection()
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = "Pro_GetMobileAndLastOtp"
                sqlcmd.Parameters.AddWithValue("@an_AuthorisedId", Frmlogin.authorid)
                sda.SelectCommand = sqlcmd
                sqlcmd.Connection = Valuation.sqlcon

                'To clear the datatable used already
                If ds.Tables.Contains("tblMobile") Then
                    ds.Tables("tblMobile").Clear()
                End If

                sda.Fill(ds, "tblMobile")
                If ds.Tables("tblMobile").Rows.Count <> 0 Then
                    ReuseOTPSent = ds.Tables("tblMobile").Rows(0).ItemArray(0)
                    strMobileNumber = ds.Tables("tblMobile").Rows(0).ItemArray(1)
                    intResendCounter = ds.Tables("tblMobile").Rows(0).ItemArray(2)
                    strAuthReqId = ds.Tables("tblMobile").Rows(0).ItemArray(3)
                    sendSMSOTP(ReuseOTPSent, strMobileNumber, CStr(intResendCounter))
                End If
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & "Error in selectCombination() " & ex.Message)
        End Try
    End Sub

    'Function to send OTP SMS through HTTP
    Private Sub sendSMSOTP(ByVal Message As String, ByVal mobileNos As String, ByVal lSMSID As String)
        Dim myWebClient As Net.WebClient = New Net.WebClient()
        Dim xmlRes As Boolean = False
        Try
            Dim reqString As Byte() = New Byte(99) {}
            Dim Resp1 As Byte() = New Byte(99) {}

            ' The POST body is empty; the number and message travel only in the URL.
            reqString = System.Text.Encoding.ASCII.GetBytes("")
            Dim strXlmreq As String
            strXlmreq = "Dear User your Digital Key code is " & Message & " for Sign Verification"
            Dim strURL As String = Valuation.SMSURL
            ' The configured URL is a template. The literal markers "{1" and "{2" are replaced
            ' with the number and the message text. A template without them is sent unchanged.
            Dim strMobileURL As String = strURL.Replace("{1", mobileNos)
            Dim strAuthURL As String = strMobileURL.Replace("{2", strXlmreq)
            Resp1 = myWebClient.UploadData(strAuthURL, "POST", reqString)
            ' Any non-empty response counts as success; its content is not inspected.
            If Resp1.Length > 0 Then
                updateNo(lSMSID)
                ' updateNo has already run before this conversion. A non-numeric lSMSID throws
                ' here, which skips the timer start and shows the failure message even though the
                ' SMS was sent.
                intResendCounter = CInt(lSMSID)
                ' The stopwatch restarts on each successful send, so a resent code gets a full
                ' validity window.
                StartTimer()
                If Valuation.intOTPExpiryInMins <> 0 Then
                    timeOTP.Enabled = True
                End If
            Else
                MsgBox("SMS Send failed", vbOKOnly, "DVS")
            End If
        Catch ex As Exception
            MsgBox("SMS Send failed", vbOKOnly, "DVS")
            Log.Error(Frmlogin.authorid & "Error in sending SMS sendOTPsms() " & ex.Message)
        Finally
            myWebClient.Dispose()
        End Try
    End Sub

    Private Sub btnValidate_Click(sender As System.Object, e As System.EventArgs) Handles btnValidate.Click
        If txtPassword.Text.Length > 0 Then
            Try

                If Valuation.intOTPExpiryInMins <> 0 Then
                    ' A stopped stopwatch means the tick handler saw expiry, or no send ever
                    ' succeeded. Either way the code is refused and a resend is offered.
                    If Watch.IsRunning = False Then
                        MsgBox("Entered OTP has expired", vbOKOnly, "DVS")
                        btnReGenerateCode.Enabled = True
                        Exit Sub
                    End If
                End If

                ' This is an exact, case-sensitive string match against column 0 of the last
                ' fetch.
                If ReuseOTPSent = txtPassword.Text Then
                    ' Only a matching code reaches this call, which uses the counter stored by the
                    ' last successful send, before the form closes.
                    updateSignerAttempts(CStr(intResendCounter))
                    Me.Close()
                Else
                    MsgBox("Entered Password does not match", vbOKOnly, "DVS")

                End If

            Catch ex As Exception
                Log.Error(Frmlogin.authorid & "Error in btnValidate_Click() " & ex.Message)
            End Try


        Else
            MsgBox("Please enter OTP", vbOKOnly, "DVS")
        End If

    End Sub

    'Method to update Contact and Last OTP
    Private Sub updateNo(ByVal msg As String)
        Try

            ' sqlcmd is a shared field, so Parameters must be cleared to drop the previous call's
            ' arguments. The SelectCommand assignment plays no part in ExecuteNonQuery.
            Valuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "Pro_CreateContactOTP"
            sqlcmd.Parameters.AddWithValue("@an_LastOTP", msg)
            sda.SelectCommand = sqlcmd
            sqlcmd.Connection = Valuation.sqlcon
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & "Error in updateNo() " & ex.Message)
        End Try
    End Sub

    'Method to update Signing Attempts
    Private Sub updateSignerAttempts(ByVal msg As String)
        Try

            Valuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "Pro_CreateClearOTP"
            sqlcmd.Parameters.AddWithValue("@an_LastOTP", msg)
            sda.SelectCommand = sqlcmd
            sqlcmd.Connection = Valuation.sqlcon
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & "Error in GetMobileNo() " & ex.Message)
        End Try
    End Sub

    'Function to set timer for OTP validity and Calculate Elapsed Time from Stopwatch
    Private Sub StartTimer()
        ' TimeLeft is reset to the full window in seconds. For example, an expiry of 5 minutes
        ' gives 300 seconds.
        TimeLeft = TimeSpan.FromSeconds(VerifyOTPExpirationInMins)
        ' Stop, Reset, Start zeroes Elapsed even if a previous window was still running.
        Watch.Stop()
        Watch.Reset()
        Watch.Start()
    End Sub

    'Function to show how much OTP validity left and stop timer if OTP is expired
    Private Sub timeOTP_Tick(sender As Object, e As EventArgs) Handles timeOTP.Tick

        ' Time difference between what time and the timer's start time
        If Not Watch.IsRunning Then
            Exit Sub
        Else
            ' Remaining time is the window minus elapsed time. For example, 300 seconds minus 125
            ' elapsed shows 00:02:55.
            Dim timeDiff As TimeSpan = TimeLeft - Watch.Elapsed

            ' Display the time difference
            lblTimer.Text = [String].Concat(timeDiff.Hours.ToString().PadLeft(2, "0"c), ":", timeDiff.Minutes.ToString().PadLeft(2, "0"c), ":", _
                timeDiff.Seconds.ToString().PadLeft(2, "0"c))
            ' Once remaining time reaches zero, stopping the stopwatch is what makes btnValidate
            ' refuse the code. The timer is switched off and regeneration is allowed.
            If timeDiff.TotalMilliseconds <= 0 Then
                Watch.Stop()
                timeOTP.Enabled = False
                btnReGenerateCode.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnReGenerateCode_Click(sender As System.Object, e As System.EventArgs) Handles btnReGenerateCode.Click

        txtPassword.Text = ""
        ' The comparison is equality, so a configured limit of 0 refuses from the first click.
        ' With a limit of 2, counted resends go 0→1→2, and the third click is refused.
        If Valuation.intOTPResendCounter = intMsgOTPcount Then
            MsgBox("You Exceeded OTP limit", vbOKOnly, "DVS")
            btnReGenerateCode.Enabled = False
        Else
            GetMobileNo()
            ' timeOTP is enabled only by a successful send with a non-zero expiry. A failed send,
            ' or a zero expiry, therefore does not count toward the limit.
            If timeOTP.Enabled Then
                intMsgOTPcount += 1
                If Valuation.intOTPResendCounter > 0 Then
                    ' After a counted resend the button stays disabled until the tick handler
                    ' re-enables it when the new code expires.
                    btnReGenerateCode.Enabled = False
                End If

            End If
        End If
    End Sub

    Private Sub btnLogOut_Click(sender As System.Object, e As System.EventArgs) Handles btnLogOut.Click
        Try
            If Frmlogin.isOffline = False Then
                ' When online, the signer's lock entry is removed before exiting. Offline, the
                ' form simply exits.
                Valuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
                Application.Exit()
            Else
                Application.Exit()
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & "Error in GetMobileNo() " & ex.Message)

        End Try
    End Sub

    Private Sub frmOTP_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' ModifierKeys reports only modifier keys. Closing is therefore cancelled whenever Alt is
        ' the sole modifier held, which covers Alt+F4. Me.Close from btnValidate still proceeds.
        If (Control.ModifierKeys = Keys.Alt OrElse Control.ModifierKeys = Keys.F4) Then
            e.Cancel = True
        End If
    End Sub

End Class
