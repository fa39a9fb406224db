' Counts down a retry interval on a label and, at zero, checks the network, closing the form once
' connected or restarting the countdown otherwise; a second timer closes the form when connected
' and the countdown is stopped.
Imports App.Resources

Public Class frmConnectionFailure
    ''' <summary>
    ''' Seeded from Valuation.intInternetCheck and reset to it after each failed check.
    ''' </summary>
    Dim intSecondsLeft As Integer = Valuation.intInternetCheck

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Application.Exit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tTimeLeft_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tTimeLeft.Tick
        ' With a start of 3, ticks show 2, 1, 0 and the fourth tick runs the check, so each cycle
        ' takes start plus one ticks.
        If intSecondsLeft = 0 Then
            tTimeLeft.Enabled = False
        End If
        If intSecondsLeft = 0 Then
            If NetworkStatus.IsConnected() = True Then
                tTimeLeft.Enabled = False
                Dim rs As Integer = MessageBox.Show(StringTable.DecodeText12340Len104(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Question)
                ' OK is the only button offered.
                If rs = DialogResult.OK Then
                    tTimeLeft.Enabled = False
                    Me.Close()
                End If
            Else
                ' Still offline: restart the countdown and re-enable the timer stopped above.
                intSecondsLeft = Valuation.intInternetCheck
                tTimeLeft.Enabled = True
            End If
        Else
            intSecondsLeft = intSecondsLeft - 1
            lblTimeLeft.Text = CStr(intSecondsLeft)
        End If
    End Sub


    Private Sub frm_ConnectionFailure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        tTimeLeft.Enabled = True
    End Sub

    Private Sub tCheckForm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tCheckForm.Tick
        ' Requires the countdown timer to be off as well as a live connection.
        If NetworkStatus.IsConnected() = True And tTimeLeft.Enabled = False Then
            Me.Close()
        End If

    End Sub
End Class
