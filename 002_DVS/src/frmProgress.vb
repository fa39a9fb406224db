Public Class frmProgress


    Private Sub frmProgress_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim x As Integer = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Dim y As Integer = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2

    End Sub
    ''' <summary>
    ''' In tick event, the elapsed time is counted and the form closes after 60000 milliseconds
    ''' </summary>
    ''' <remarks></remarks>
    Dim progressbarcnt As Integer
    Private Sub timerpogress_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerpogress.Tick

        ' The counter is checked before it is increased, so Close runs on the 61st tick. The
        ' interval must divide 60000 exactly, or the two values never match.
        If progressbarcnt = 60000 Then
            Me.Close()
        End If
        progressbarcnt = progressbarcnt + timerpogress.Interval
    End Sub

End Class
