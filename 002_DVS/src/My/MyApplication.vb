Imports log4net

Namespace My
Partial Friend Class MyApplication
    '***********************************
    ' Name       : MyApplication
    ' Description: Starting point of an  application. Invoke to Login screen.
    '***********************************
    Private ReadOnly logger As ILog

    Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

        ' Only the message is logged, not the stack trace; the author id ties each failure to the
        ' signed-in user.
        logger.[Error](DirectCast(App.Resources.StringTable.ReadBlobText_82422_52(), String) & Global.DVS.Frmlogin.authorid & DirectCast(App.Resources.StringTable.ReadTextAt8Len2(), String) & e.Exception.Message)
    End Sub

    '***********************************
    ' Name       : Public Sub New
    ' Description: Default contructor to create log
    '***********************************
    Public Sub New()
        MyBase.New(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)

        ' Assigned here because the field is ReadOnly; the unhandled-exception handler depends on
        ' it being set.
        logger = LogManager.GetLogger(DirectCast(App.Resources.StringTable.ReadBlobText_80528_54(), String))
        IsSingleInstance = False
        EnableVisualStyles = True
        SaveMySettingsOnExit = True
        ShutDownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub
    '***********************************
    ' Name       : OnCreateMainForm
    ' Description: to load initial screen
    '***********************************
    Protected Overrides Sub OnCreateMainForm()
        ' With AfterMainFormCloses set, closing this login form ends the whole application.
        Me.MainForm = Global.DVS.Frmlogin
    End Sub
End Class
End Namespace
