Imports System.Windows.Forms
Public Class FrmWaitStatus

    Private Sub FrmWaitStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub TWaitStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TWaitStatus.Tick
        ' Each tick advances the progress bar by one step, so the form disposes itself after 15
        ' intervals, for example about 15 seconds when the interval is 1000 ms.
        PBServerUpdation.Value = PBServerUpdation.Value + 1
        If (PBServerUpdation.Value = 15) Then
            TWaitStatus.Enabled = False
            Me.Dispose()
        End If
    End Sub

    Public Sub New()
        Me.InitializeComponent()
        ' The interval must be set here, after InitializeComponent creates the timer.
        TWaitStatus.Interval = Valuation.intASDownloadTime
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub FrmWaitStatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled unless the held modifier keys equal Alt exactly.
        If ((Control.ModifierKeys <> Keys.Alt) And (Control.ModifierKeys <> Keys.F4)) Then
            e.Cancel = True
        End If
    End Sub
End Class
