Imports CryptoXML
Imports DVSComponents
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports log4net
Imports System.Data.SqlClient
Imports App.Resources

Partial Public Class Frmlogin
    Inherits Form
    Implements IMessageFilter
    '*****************************************************************************************************/
    'frmLogin.vb
    'Front End Login form for DVS
    '*****************************************************************************************************/
    'Variable Declaration
    Public Shared Checklogin As String = Nothing
    Public Shared frm As New Form
    Public Shared authorid As String
    ''' <summary>
    ''' Set to "Yes" only after the server confirms attendance in the online login path.
    ''' </summary>
    Public Shared wasApplicationOnlineMode As String
    Dim iResult As Integer
    Dim EncyptedID As String
    ''' <summary>
    ''' Shared flag for offline mode. btnlogin_Click and GoOffline set it to True.
    ''' tmeSessionManagement_Tick skips all server checks while it is True.
    ''' </summary>
    Public Shared isOffline As Boolean = False
    ''' <summary>
    ''' Filled by CheckSessionValid from the strSessionID column. tmeSessionManagement_Tick treats
    ''' the value "No" as the cue to stop its timer and open frmSessionTimeLeft.
    ''' </summary>
    Dim strServerSessionID As String
    Public Shared isLastAScript As String = "No"
    Public Shared strCourseCode As String
    Public Shared strExamScheduleID As String
    Public Shared strSelectExamScheduleID As String
    Public Shared strMACID As String
    Public Shared intAnswerscriptDownloadId As Integer
    ''' <summary>
    ''' Second switch for UdpateSession, checked together with the server's
    ''' strEnableSessionManagement setting. Both must be "Yes" before the session is checked or
    ''' refreshed.
    ''' </summary>
    Public Shared strEnableSession As String = "Yes"
    ''' <summary>
    ''' One-way latch shared by UdpateSession and tmeSessionManagement_Tick. After the first
    ''' "session not exists" warning it becomes True, so later timer ticks do not stack more warning
    ''' boxes.
    ''' </summary>
    Dim iSessionManagmentResult As Boolean
    ''' <summary>
    ''' Holds the trimmed password after a successful evaluator login. It is compared with
    ''' ResetPassword.strDefaultPassword to decide whether a password change is forced.
    ''' </summary>
    Public Shared authorpwd As String
    Public Shared evaluationlevel As String
    Private readonly Log As ILog = LogManager.GetLogger(StringTable.StringAt49054Len16())
    Dim _500x As Integer
    Dim _500y As Integer = 0


    ''' <summary>
    ''' Standard Win32 message codes. The keyboard, mouse-move, button and wheel codes are the ones
    ''' PreFilterMessage counts as user activity.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204
    Private Const WM_MBUTTONDOWN As Integer = &H207
    Private Const WM_XBUTTONDOWN As Integer = &H20B
    Private Const WM_MOUSEWHEEL As Integer = &H20A
    Private Const WM_SYSCOMMAND As Long = &H112L
    Private Const SC_MAXIMIZE As Long = &HF030L
    Private Const SC_MINIMIZE As Long = &HF020L

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Public Shared Function SendMessage(ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As Integer
    End Function
    <DllImport("User32.dll")>
    Public Shared Function GetActiveWindow() As IntPtr
    End Function


    ''' <summary>
    ''' Load registers this form with Application.AddMessageFilter, so this method sees every
    ''' message posted to the UI thread before it is dispatched. Any key, mouse move, click or wheel
    ''' resets NetworkStatus.intEventcount to 0, and TEventTrack_Tick measures idle time for
    ''' auto-lock and auto-logout by counting up from there. The function never assigns a result, so
    ''' it returns False and no message is swallowed.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_MOUSEMOVE, WM_KEYDOWN, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                NetworkStatus.intEventcount = 0
        End Select
    End Function

    ''' <summary>
    ''' Accepts only exact primary-screen sizes from a fixed list. For example, 1920x1080 passes,
    ''' while 1440x900 matches no line, shows the message, minimizes this form and returns False.
    ''' Any exception also leaves the default result of False.
    ''' </summary>
    Public Function ScreenResolution() As Boolean
        Dim blnResolution As Boolean = False
        Dim intWidth As Integer
        Dim intHeight As Integer
        Try
            intWidth = Screen.PrimaryScreen.Bounds.Width
            intHeight = Screen.PrimaryScreen.Bounds.Height
            If intWidth = 1366 And intHeight = 768 Then blnResolution = True
            If intWidth = 1280 And intHeight = 800 Then blnResolution = True
            If intWidth = 1280 And intHeight = 768 Then blnResolution = True
            If intWidth = 1280 And intHeight = 720 Then blnResolution = True
            If intWidth = 1280 And intHeight = 600 Then blnResolution = True
            If intWidth = 1024 And intHeight = 768 Then blnResolution = True
            If intWidth = 1364 And intHeight = 768 Then blnResolution = True
            If intWidth = 1600 And intHeight = 900 Then blnResolution = True
            If intWidth = 1920 And intHeight = 1080 Then blnResolution = True
            If Not blnResolution Then
                MsgBox(StringTable.StringAt83694Len468(), MsgBoxStyle.OkOnly, "DVS")
                Me.WindowState = FormWindowState.Minimized
            Else
                ScreenResolution = True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates the folder if it is missing, then adds an Allow FullControl rule for the world SID
    ''' (Everyone). The rule uses container and object inheritance, so subfolders and files created
    ''' later under the folder receive the same access. Errors are logged with the path and not
    ''' raised, so login continues even when the ACL cannot be changed.
    ''' </summary>
    Public Function HandlingFolderPermision(ByVal strFilePath As Object) As String
        Try
            If Not Directory.Exists(strFilePath) Then Directory.CreateDirectory(strFilePath)
            Dim everyone As SecurityIdentifier
            Dim dirSecurity As DirectorySecurity = Directory.GetAccessControl(strFilePath)
            everyone = New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
            dirSecurity.AddAccessRule(New FileSystemAccessRule(everyone, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
            Directory.SetAccessControl(strFilePath, dirSecurity)
        Catch ex As Exception
            Log.Error(authorid + StringTable.StringAt73606Len66() + strFilePath + StringTable.ReadTextAt8Len2() + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Login proceeds in a fixed order: screen size check, folder access rules, network guard,
    ''' reachability of both databases, version match, and only then the credentials. Each failing
    ''' step shows a message and stops, and some end the whole application. Online, the username is
    ''' turned into an encrypted ED id, and that id is used for the duplicate-login check,
    ''' attendance, authentication, OTP and session registration. With no network the code jumps to
    ''' label 1 and tries the cached offline login.
    ''' </summary>
    Private Sub btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlogin.Click

        If (ScreenResolution()) Then

            'Handle Permision for the Application start 
            HandlingFolderPermision(AppDomain.CurrentDomain.BaseDirectory & "BackUp/")
            ' Each application work folder gets the same treatment, relative to the executable's
            ' base directory.
            HandlingFolderPermision(AppDomain.CurrentDomain.BaseDirectory & "Cache/")
            HandlingFolderPermision(AppDomain.CurrentDomain.BaseDirectory & "Log/")
            HandlingFolderPermision(AppDomain.CurrentDomain.BaseDirectory & "XMLChanges/")
            'Handle Permision for the Application End

            If Not NetworkStatus.IsConnected And Not Frmlogin.isOffline Then
                MsgBox("Network connection is required at least for the first time while answer script is being allotted.", MsgBoxStyle.Critical, "DVS")
                Exit Sub
            End If
            'This to check if user is connected with reader database
            'Notification if user is reader is not connected
            If IsOpenConnection() = False Then
                MessageBox.Show("Please contact the administrator as user is not connected to DVS reader Server.", "DVS")
                Me.Dispose()
                Exit Sub
            End If

            ' The server's expected version is the first column of the first row, compared as a
            ' string with the compiled VersionInfo.VersionNo. A mismatch exits the application. An
            ' empty result is treated as a server failure and also exits.
            Dim version As DataSet = objQuestionNumber.VerifyApplicationVersion()
            If version.Tables(0).Rows.Count > 0 Then
                Dim strVersion As String = version.Tables(0).Rows(0).ItemArray(0).ToString()
                If strVersion <> VersionInfo.VersionNo Then
                    MessageBox.Show("Current Version " & strVersion & " does not match with new version " & VersionInfo.VersionNo & ", Kindly restart the application to login using this credentials", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Try
                        Application.Exit()
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If
            Else
                MessageBox.Show("Connection to DVS Server Failed. Please contact your administrator.", "DVS")
                Try
                    Application.Exit()
                Catch ex As Exception
                End Try
                Exit Sub
            End If

            'Login form start
            Frmlogin.isOffline = False
            If txtUsername.Text <> "" Then
                If txtPassword.Text <> "" Then
                    ' No network here means the offline path: the flag is set and control jumps to
                    ' label 1. Cache deletion is skipped and GoOffline is called.
                    If Not (NetworkStatus.IsConnected) Then
                        isOffline = True
                        GoTo 1
                    Else
                        'Fetch password
                        Try
                            ' The lookup result becomes EncyptedID, the key used by every later
                            ' server call in this method. No rows means the username is unknown
                            ' and the login stops.
                            Dim dataset As Data.DataSet = DecytionVerificationSystem()
                            If dataset.Tables(EduConts.TbName).Rows.Count > 0 Then
                                EncyptedID = dataset.Tables(EduConts.TbName).Rows(0)(EduConts.EncrptEDUID).ToString
                            Else
                                MsgBox("Your username is incorrect. Please enter your username correctly and try again", MsgBoxStyle.OkOnly, "DVS")
                                Exit Sub
                            End If
                        Catch ex As Exception
                            Log.Error(authorid & ": " & ex.Message)
                        End Try
                        'check user is is current logon
                        If clsValuation.CheckDuplicateLogin(EncyptedID) = EduConts.Yese Then
                            Dim iResult As Integer = MessageBox.Show("User with ED id " & txtUsername.Text & " is already logged in. If the previous logged in session was closed abruptly, then current login will log out the previous logon session.", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            If iResult = DialogResult.OK Then
                                clsValuation.DeleteEntryFromLockingTable(EncyptedID)
                            End If
                        End If
                        'Try block for User Login
                        Try
                            ' Loads the server settings that the checks below read, such as
                            ' strOTPOnLogin, strEnableSessionManagement, strEnableAuthorLogin and
                            ' the auto-lock and auto-logout switches. It must run before them.
                            clsValuation.getAppsettingsValues()

                            If clsValuation.getattendence(EncyptedID) = EduConts.Yese Then
                                wasApplicationOnlineMode = "Yes"
                                ' AdminUserAuthentication returns a status string. The five
                                ' sentinel values checked next each send the user down a
                                ' non-evaluator path, and any other value is a normal evaluator
                                ' login.
                                Checklogin = clsValuation.AdminUserAuthentication(EncyptedID, txtPassword.Text.Trim)
                                authorid = EncyptedID
                                If Not Checklogin = EduConstants.strNoRoleAllocated And Not Checklogin = EduConstants.strNoModuleAllocated And Not Checklogin = EduConstants.strInvalidPassword And Not Checklogin = EduConstants.strNotLock And Not Checklogin = EduConstants.strNoActiveAttendence Then
                                    'OTP Part Will be excuted if EnableOTPOnLogin is true
                                    If clsValuation.strOTPOnLogin = "Yes" Then
                                        If clsValuation.DayWiseOTP() = "Yes" Then
                                            ' A result of 2 opens FrmOTP with _ReuseOTPSent "Yes",
                                            ' and 0 opens it with "No". Any other value shows no
                                            ' OTP dialog. The function is called again for the
                                            ' second comparison.
                                            If (clsValuation.isOTPGeneratedAlready() = 2) Then
                                                FrmOTP._ReuseOTPSent = "Yes"
                                                FrmOTP.ShowDialog()
                                            ElseIf (clsValuation.isOTPGeneratedAlready() = 0) Then
                                                FrmOTP._ReuseOTPSent = "No"
                                                FrmOTP.ShowDialog()
                                            End If
                                        End If
                                    End If
                                    ' Enter Author logins Into ActiveUsers Table"
                                    If clsValuation.strEnableSessionManagement.ToUpper = "YES" Then
                                        If clsValuation.strEnableAuthorLogin.ToUpper = "YES" Then
                                            clsValuation.InsertAuthorsInLockingTable(EncyptedID)
                                            tmeSessionManagement.Enabled = True
                                        End If
                                    End If
                                    'Enabling Event tracks based on the down time Logout and LOCK
                                    If clsValuation.strEnableAutolock = "Yes" Or clsValuation.strEnableAutologout = "Yes" Then
                                        TEventTrack.Enabled = True
                                    Else
                                        TEventTrack.Enabled = False
                                    End If
                                    'OTP Part Ends

                                    authorpwd = txtPassword.Text.Trim
                                    ' The form is hidden, not closed, because closing runs
                                    ' Frmlogin_FormClosing, which exits the whole application.
                                    ' Staying alive also keeps TEventTrack and
                                    ' tmeSessionManagement running.
                                    Me.Hide()
                                    LoginDetails()
                                    TEventTrack.Enabled = True
                                    FrmDVSParentPage.Show()
                                    ' An evaluator still using the default password is sent
                                    ' straight to a modal password change with ActiveFlag "Yes".
                                    If authorpwd = ResetPassword.strDefaultPassword Then
                                        FrmChangePassword.ActiveFlag = "Yes"
                                        FrmChangePassword.ShowDialog()
                                    End If
                                Else
                                    ' No role allocated opens the admin page and records login
                                    ' history. No module allocated opens the verification page
                                    ' without recording login history.
                                    If Checklogin = EduConstants.strNoRoleAllocated Then
                                        LoginDetails()
                                        Me.Hide()
                                        TEventTrack.Enabled = True
                                        AdminParentPage.Show()
                                    ElseIf Checklogin = EduConstants.strNoModuleAllocated Then
                                        Me.Hide()
                                        TEventTrack.Enabled = True
                                        AdminVerficationPage.Show()
                                    ElseIf Checklogin = EduConstants.strNoActiveAttendence Then
                                        MessageBox.Show("Attendance for this exam is not started by the master centre." & vbNewLine & "Please contact the administrator.", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Exit Sub
                                    ElseIf Checklogin = EduConstants.strInvalidPassword Then
                                        MessageBox.Show("Invalid Password Entered", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Exit Sub
                                    Else
                                        MessageBox.Show("Account is locked, Kindly contact the Admin to unlock the account", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Exit Sub
                                    End If
                                End If
                            Else
                                MessageBox.Show("You don't have active attendence for the selected exam. Kindly contact your Admin", "DVS")
                                Exit Sub
                            End If
                        Catch ex As Exception
                            Log.Error(authorid & ": " & ex.Message)
                        Finally
                            ' The shared connection is closed whatever the outcome of the
                            ' authentication block.
                            If clsValuation.sqlcon.State = ConnectionState.Open Then
                                clsValuation.sqlcon.Close()
                            End If
                        End Try
                    End If

                Else
                    MessageBox.Show("Please enter your password", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Please enter your Username", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            'Delete cache
            Try
                ' Reached after every online attempt that did not leave through Exit Sub,
                ' including the empty-username and empty-password messages. Cache deletion errors
                ' are ignored.
                deletecache()
            Catch ex As Exception
            End Try

1:
            ' Label 1 is the target of the GoTo in the no-network path, and the offline login
            ' starts only when the flag is set.
            If (Frmlogin.isOffline) Then
                GoOffline()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Takes the first entry returned by GetMacAdd. Unless it equals the EduConts.Yese sentinel,
    ''' the method writes a login history row with that MAC, the current IP and authorid through
    ''' sp_insertLoginHistory on the writer connection. Errors are only logged, so login never fails
    ''' because of history logging.
    ''' </summary>
    Sub LoginDetails()
        'Get Mac id
        Try
            strMACID = clsValuation.GetMacAdd()(0).ToString()

            If strMACID <> EduConts.Yese Then
                clsValuation.OpenWriterConnection()
                sqlCmd.Parameters.Clear()
                sqlCmd.CommandType = CommandType.StoredProcedure
                sqlCmd.CommandText = "sp_insertLoginHistory"
                sqlCmd.Parameters.AddWithValue("@strMacId", strMACID)
                sqlCmd.Parameters.AddWithValue("@strIPAddress", NetworkStatus.strIPAdress.ToString)
                sqlCmd.Parameters.AddWithValue("@EDUID", authorid)
                sqlCmd.Connection = clsValuation.sqlcon
                sqlCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            Log.Error(authorid & ": " & ex.Message)
        Finally
            If clsValuation.sqlcon.State = ConnectionState.Open Then
                clsValuation.CloseConnection()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' These command, adapter and dataset fields are reused by every UI-thread database method.
    ''' Each method clears Parameters before setting its own. dsDVSUsers holds both the
    ''' EduConts.TbName table and the tbSession table.
    ''' </summary>
    Dim strConnectionString As String
    Dim sqlCmd As SqlCommand = New SqlCommand()
    Dim sqlDa As SqlDataAdapter = New SqlDataAdapter()
    Dim dsDVSUsers As DataSet = New DataSet()
    Dim paramCol As SqlParameter = New SqlParameter()
    Dim objQuestionNumber As New QuestionNumber
    Dim clsValuation As New Valuation
    ''' <summary>
    ''' ExecuteScalar's first column is converted through ToString and CInt. For example, a scalar
    ''' of 0 returns 0, which UploadRegisteredUsers takes to mean the ED id is not yet registered on
    ''' the server.
    ''' </summary>
    Private Function GetDVSUserCount(ByVal strEDU As Object) As Integer
        ' Only the upload worker calls this, so it takes its own connection, command and adapter
        ' rather than the ones the session timer uses on the UI thread.
        Dim clsValuation As New Valuation
        Dim sqlCmd As New SqlCommand()
        Dim sqlDa As New SqlDataAdapter()
        clsValuation.OpenWriterConnection()
        ' Five-minute command timeout, since this runs on the background upload and not on the UI
        ' thread.
        sqlCmd.CommandTimeout = 300
        sqlCmd.Parameters.Clear()
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.CommandText = "sp_getDVSUsers"
        sqlCmd.Parameters.AddWithValue("@EduID", strEDU)
        sqlDa.SelectCommand = sqlCmd
        sqlCmd.Connection = clsValuation.sqlcon
        Dim iDVSUserCount As Integer = CInt(sqlCmd.ExecuteScalar().ToString)
        clsValuation.sqlcon.Close()
        Return iDVSUserCount
    End Function
    ''' <summary>
    ''' Each file in the Registration folder stands for one user, and its base name is used as the
    ''' ED id. When the server has no such user, the signature bytes are inserted through
    ''' sp_InsertDVSusers and the file is deleted. Any per-file failure is swallowed, so the loop
    ''' continues, the file stays, and the user is tried again on the next upload run.
    ''' </summary>
    Private Sub UploadRegisteredUsers()
        Dim fileEntries As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        ' This runs on the upload worker, so it takes its own connection and command, as
        ' GetDVSUserCount does.
        Dim clsValuation As New Valuation
        Dim sqlCmd As New SqlCommand()
        Try
            fileEntries = My.Computer.FileSystem.GetFiles(AppDomain.CurrentDomain.BaseDirectory & "Registration/")
            Dim strFilename As String
            Dim userSign() As Byte
            Dim intNoOfusers As New Integer
            For intNoOfusers = 0 To fileEntries.Count - 1
                strFilename = Path.GetFileNameWithoutExtension(fileEntries(intNoOfusers).ToString.Trim)
                ' The bytes are read from the base name with a ".svs" extension, whatever
                ' extension the listed file had.
                userSign = getfile(AppDomain.CurrentDomain.BaseDirectory & "Registration/" & strFilename & ".svs")
                Try
                    If GetDVSUserCount(strFilename) = 0 Then
                        clsValuation.OpenWriterConnection()
                        sqlCmd.Parameters.Clear()
                        sqlCmd.CommandTimeout = 300
                        sqlCmd.CommandType = CommandType.StoredProcedure
                        sqlCmd.CommandText = "sp_InsertDVSusers"
                        sqlCmd.Parameters.AddWithValue("@strEDUID", strFilename)
                        sqlCmd.Parameters.AddWithValue("@usersign", userSign)
                        sqlCmd.Connection = clsValuation.sqlcon
                        sqlCmd.ExecuteNonQuery()
                        Try
                            File.Delete(AppDomain.CurrentDomain.BaseDirectory & "Registration/" & strFilename & ".svs")
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Reads the whole file in one call, sized by FileInfo.Length. Any failure, such as a missing
    ''' file, ends in the empty Catch, and the function returns Nothing.
    ''' </summary>
    Private Function getfile(ByVal filePath As String) As Byte()
        Try
            Dim fileBytes As Byte() = Nothing
            Dim fi As New System.IO.FileInfo(filePath)
            Dim numBytes As Long = fi.Length
            Dim fstr As New FileStream(filePath, FileMode.Open, FileAccess.Read)
            Dim br As New BinaryReader(fstr)
            fileBytes = br.ReadBytes(numBytes)
            br.Close()
            Return fileBytes
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Offline login depends on OfflineDB.xml, written during an earlier online session. On a
    ''' match, settings are loaded from that file instead of from the server before the main page
    ''' opens.
    ''' </summary>
    Private Sub GoOffline()
        Dim strOfflineDB As String = AppDomain.CurrentDomain.BaseDirectory + "OfflineDB.xml"
        If File.Exists(strOfflineDB) Then
            MessageBox.Show("Information for last login when network was available is present. Kindly connect to the internet(using usb dongle) to switch to offline mode.", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If (ValidateOfflineLogin(strOfflineDB)) Then
                isOffline = True
                Me.Hide()
                clsValuation.getAppsettingsValues(AppDomain.CurrentDomain.BaseDirectory + "OfflineDB.xml")
                FrmDVSParentPage.Show()
            Else
                MessageBox.Show("Invalid Password Entered", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            MessageBox.Show("Information for last login when network was available is missing. Kindly connect to the internet(using usb dongle) and log in to switch to offline mode.", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
    End Sub
    ''' <summary>
    ''' Decrypts the cached XML with EduConts.PassKey as both arguments and takes ED id, password
    ''' and login name from the row at index 1. authorid is set before the comparison, so it holds
    ''' the cached id even when validation fails. Any exception is logged as tampering, and the
    ''' function returns its default of False.
    ''' </summary>
    Private Function ValidateOfflineLogin(ByVal strOfflineDBUrl As String) As Boolean

        Dim blnValid As Boolean = True
        Dim xmlEncyrptor As XMLEncryptor
        Dim ds As DataSet
        Dim strOfflineEDU As String
        Dim strOfflineDBPwd As String
        Dim stroffLoginName As String
        Try
            ds = New DataSet()
            'Read Xml Content
            xmlEncyrptor = New CryptoXML.XMLEncryptor(EduConts.PassKey, EduConts.PassKey)
            ds = xmlEncyrptor.ReadEncryptedXML(strOfflineDBUrl)
            If ds.Tables(EduConts.tbOfflineDB).Rows.Count > 0 Then
                strOfflineEDU = ds.Tables(EduConts.tbOfflineDB).Rows(1).Item(EduConts.EduID).ToString
                strOfflineDBPwd = ds.Tables(EduConts.tbOfflineDB).Rows(1).Item(EduConts.pwd).ToString
                stroffLoginName = ds.Tables(EduConts.tbOfflineDB).Rows(1).Item(EduConts.LoginName).ToString
                ' The typed password is passed through EduEncryption so it can be compared with
                ' the stored encrypted form.
                Dim strPwd As String = clsValuation.EduEncryption(txtPassword.Text.Trim)

                authorid = strOfflineEDU
                ' A non-blank cached login name is what the username must match. Otherwise it must
                ' match the cached ED id. Both sides are trimmed and upper-cased, so " ab12 "
                ' matches "AB12".
                If Not stroffLoginName = "" Then
                    If (txtUsername.Text.Trim.ToUpper <> stroffLoginName.Trim.ToUpper) Or (strPwd.Trim.ToUpper <> strOfflineDBPwd.Trim.ToUpper()) Then
                        blnValid = False
                    End If
                Else
                    If (strOfflineEDU.Trim.ToUpper <> txtUsername.Text.Trim.ToUpper) Or (strPwd.Trim.ToUpper <> strOfflineDBPwd.Trim.ToUpper()) Then
                        blnValid = False
                    End If
                End If
            Else
                blnValid = False
            End If
            ValidateOfflineLogin = blnValid
        Catch ex As Exception
            Log.Error(authorid & ": User Information cached in the offline DB xml is tampered : " & ex.Message)
            blnValid = False
        End Try
    End Function

    ''' <summary>
    ''' Prepares sp_getPassword with the trimmed username and fills the shared dsDVSUsers. It
    ''' returns that dataset or, after an exception, Nothing, which makes the caller's Tables access
    ''' throw into its own Catch.
    ''' </summary>
    Private Function DecytionVerificationSystem() As DataSet
        Try
            clsValuation.OpenWriterConnection()
            sqlCmd.Parameters.Clear()
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.CommandText = "sp_getPassword"
            sqlCmd.Parameters.AddWithValue("@EduID", txtUsername.Text.Trim)
            sqlDa.SelectCommand = sqlCmd
            sqlCmd.Connection = clsValuation.sqlcon
            ' The connection is closed before Fill. SqlDataAdapter.Fill opens a closed connection
            ' itself and closes it again afterwards.
            If clsValuation.sqlcon.State = ConnectionState.Open Then
                clsValuation.sqlcon.Close()
            End If
            ' Old rows are cleared first, so a previous attempt's user row is not read as row 0
            ' for this username.
            If (dsDVSUsers.Tables.Contains(EduConts.TbName)) Then
                dsDVSUsers.Tables(EduConts.TbName).Clear()
            End If
            sqlDa.Fill(dsDVSUsers, EduConts.TbName)
            DecytionVerificationSystem = dsDVSUsers
        Catch ex As Exception
            Log.Error(authorid & ": unable to fetch the current user ED id Pwd:" & ex.Message)
        Finally
            If clsValuation.sqlcon.State = ConnectionState.Open Then
                clsValuation.CloseConnection()
            End If
        End Try
    End Function

    Private Sub deletecache()
        clsValuation.deletefiles("")
    End Sub
    ''' <summary>
    ''' Any close of this form ends the application, including the one triggered by auto-logout.
    ''' </summary>
    Private Sub Frmlogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
        Application.Exit()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Tests each database by opening and closing a new connection. Any exception returns False.
    ''' clsValuation.sqlcon is left pointing at the closed writer connection.
    ''' </summary>
    Public Function IsOpenConnection() As Boolean
        Try
            'DVS Reader Database connection
            strConnectionString = objQuestionNumber.GetReaderConnectionString()
            clsValuation.sqlcon = New SqlClient.SqlConnection(strConnectionString)
            clsValuation.sqlcon.Open()
            clsValuation.sqlcon.Close()

            'DVS Writer Database connection
            strConnectionString = objQuestionNumber.GetwriterConnectionString
            clsValuation.sqlcon = New SqlClient.SqlConnection(strConnectionString)
            clsValuation.sqlcon.Open()
            clsValuation.sqlcon.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Decrypts the offline mark files in the upload worker, using the same key pair as
    ''' ValidateOfflineLogin.
    ''' </summary>
    Dim xmlEncryptor As New XMLEncryptor(EduConts.PassKey, EduConts.PassKey)
    Dim MypDVSParentPage1 As New FrmDVSParentPage


    Public Sub New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' After showing the version and registering the activity filter, Load looks for processes
    ''' named EduConts.PassKey. If more than one is running, it kills the second entry of the
    ''' returned array. log4net is configured last.
    ''' </summary>
    Private Sub Frmlogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblversion.Text = VersionInfo.strDisplayVersionNo
        Application.AddMessageFilter(Me)
        Dim proc() As Process = Process.GetProcessesByName(EduConts.PassKey)
        If proc.Length > 1 Then
            MessageBox.Show("Duplicate Instance of DVS Already in stance", "DVS")
            proc(1).Kill()
        End If
        log4net.Config.DOMConfigurator.Configure()
    End Sub

    ''' <summary>
    ''' Drives idle tracking. NetworkStatus.intEventcount counts ticks since the last input that
    ''' PreFilterMessage saw. Every check is an exact equality, so each threshold fires once per
    ''' idle stretch. For example, with upload 5, lock 10 and logout 20, idle ticks start the upload
    ''' at count 5, show FrmUnlock when the count reaches 10, and log out when it reaches 20.
    ''' </summary>
    Private Sub TEventTrack_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEventTrack.Tick
        Dim objFrmUnlock As FrmUnlock
        Dim objFrmDVSParentPage As FrmDVSParentPage
        ' The upload check runs before the increment, and the worker starts only when it is idle.
        If NetworkStatus.intEventcount = Valuation.intMarksUploadInterval And Not bwUploadMarks.IsBusy Then bwUploadMarks.RunWorkerAsync()
        NetworkStatus.intEventcount = NetworkStatus.intEventcount + 1
        ' When the lock and logout thresholds are equal, the lock branch is skipped and the tick
        ' is handled as logout.
        If NetworkStatus.intEventcount = Valuation.intAutomaticLock And Not NetworkStatus.intEventcount = Valuation.intAutomaticLogout Then
            If Valuation.strEnableAutolock.ToUpper = "YES" Then
                Try
                    objFrmUnlock = New FrmUnlock()
                    objFrmUnlock.ShowDialog()
                Catch ex As Exception
                    Log.Error(authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
                End Try
            End If
        ElseIf NetworkStatus.intEventcount = Valuation.intAutomaticLogout Then
            If Valuation.strEnableAutologout.ToUpper = "YES" Then
                MessageBox.Show(StringTable.StringAt25300Len50(), "DVS")
                ' Stopping the timer first prevents a later tick from repeating the logout while
                ' the message or the cleanup is running.
                TEventTrack.Enabled = False
                Try
                    objFrmDVSParentPage = New FrmDVSParentPage()
                    clsValuation.DeleteEntryFromLockingTable(authorid)
                    clsValuation.deletefiles("")
                Catch ex As Exception
                    Log.Error(authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
                End Try
                clsValuation.CloseConnection()
                ' Closing runs Frmlogin_FormClosing, which exits the application after the locking
                ' entry and cache have been removed.
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the background worker. It pushes locally registered users first, then builds a
    ''' clsUploadMarks for each encrypted mark file that exists, passing the writer connection
    ''' string, the file paths and the decrypted dataset. A missing file simply skips its object,
    ''' and any error is logged with authorid.
    ''' </summary>
    Private Sub bwUploadMarks_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwUploadMarks.DoWork
        Try
            UploadRegisteredUsers()
            Dim strDMasterOfflineXMLPath As String = AppDomain.CurrentDomain.BaseDirectory & EduConts.strDMasterOfflineXMLPath
            Dim strRevaluationXMLPath As String = AppDomain.CurrentDomain.BaseDirectory & EduConts.strRevaluationXMLPath

            Dim dsuploadStndMarks As clsUploadMarks
            Dim dsuploadReevlMarks As clsUploadMarks

            If System.IO.File.Exists(strDMasterOfflineXMLPath) Then
                Dim dsDMasterOffline As DataSet = xmlEncryptor.ReadEncryptedXML(strDMasterOfflineXMLPath)
                dsuploadStndMarks = New clsUploadMarks(objQuestionNumber.GetwriterConnectionString, strDMasterOfflineXMLPath, dsDMasterOffline, strRevaluationXMLPath)
            End If
            Dim strStandardMarks As String = AppDomain.CurrentDomain.BaseDirectory & EduConts.strStandardMarks
            If System.IO.File.Exists(strStandardMarks) Then
                Dim dsRevaluation As DataSet = xmlEncryptor.ReadEncryptedXML(strStandardMarks)
                dsuploadReevlMarks = New clsUploadMarks(objQuestionNumber.GetwriterConnectionString, dsRevaluation, strStandardMarks, strRevaluationXMLPath)
            End If

        Catch ex As Exception
            Log.Error(authorid & ": " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press that reaches the form's KeyDown clears the system clipboard.
    ''' </summary>
    Private Sub frmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        My.Computer.Clipboard.Clear()
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
    End Sub

    ''' <summary>
    ''' Refreshes this author's row in the locking table through sp_UpdateAuthorsInLockingTable on
    ''' the writer connection. A failure is logged and not retried.
    ''' </summary>
    Private Sub bwUpdateSession_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwUpdateSession.DoWork
        Try
            clsValuation.OpenWriterConnection()
            sqlCmd.Parameters.Clear()
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.CommandText = "sp_UpdateAuthorsInLockingTable"
            sqlCmd.Parameters.AddWithValue("@EDUID", authorid)
            sqlDa.SelectCommand = sqlCmd
            sqlCmd.Connection = clsValuation.sqlcon
            sqlCmd.ExecuteNonQuery()
            clsValuation.CloseConnection()
        Catch ex As Exception
            Log.Error(authorid & ": unable to udpate in active users table in database:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when both session switches are on, authorid is non-blank and Valuation.SessionID
    ''' is non-zero. A server answer of strNotAuthorized shows the warning once and exits on OK.
    ''' Otherwise the author's locking-table row is refreshed over the session connection.
    ''' </summary>
    Sub UdpateSession()
        Dim iResult As Integer
        Try
            If clsValuation.strEnableSessionManagement.ToUpper = "YES" And strEnableSession = "Yes" Then
                If authorid <> "" And Valuation.SessionID <> 0 Then
                    If CheckSessionValid() = EduConstants.strNotAuthorized And Not iSessionManagmentResult Then
                        iSessionManagmentResult = True
                        iResult = MessageBox.Show(EduConstants.strSessionNotExists, StringTable.StringAt18378Len30(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        If iResult = DialogResult.OK Then Application.Exit()
                    Else
                        clsValuation.OpenSessionConnection()
                        sqlCmd.Parameters.Clear()
                        sqlCmd.CommandType = CommandType.StoredProcedure
                        sqlCmd.CommandText = "sp_UpdateAuthorsInLockingTable"
                        sqlCmd.Parameters.AddWithValue("@EDUID", authorid)
                        sqlDa.SelectCommand = sqlCmd
                        sqlCmd.Connection = clsValuation.sqlcon
                        sqlCmd.ExecuteNonQuery()
                        clsValuation.CloseConnection()
                    End If
                End If
            End If
        Catch ex As Exception
            Log.Error(authorid & StringTable.StringAt17796Len28() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only online and not in offline mode. The validity check both raises the one-time
    ''' invalid-session exit and updates strServerSessionID. When that ID reads "No", the timer is
    ''' stopped before frmSessionTimeLeft opens modally, so later ticks do not open it again.
    ''' </summary>
    Private Sub tmeSessionManagement_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmeSessionManagement.Tick
        Try
            If NetworkStatus.IsConnected And Not isOffline Then
                If CheckSessionValid() = EduConstants.strNotAuthorized And Not iSessionManagmentResult = True Then
                    iSessionManagmentResult = True
                    Dim iResult As Integer = MessageBox.Show(EduConstants.strSessionNotExists, "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    If iResult = DialogResult.OK Then Application.Exit()
                End If
                If strServerSessionID = "No" Then
                    tmeSessionManagement.Enabled = False
                    frmSessionTimeLeft.ShowDialog()
                End If
            Else
                Log.Error(authorid & ": Network connection is required to continue the application.")
            End If
        Catch ex As Exception
            Log.Error(authorid & ": unable to Disable upadte to active users table in database:" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Asks sp_IsSessionExists about Valuation.SessionID and fills a freshly cleared tbSession
    ''' table. It returns the first row's strSessionValid and stores its strSessionID in
    ''' strServerSessionID for the timer handler. After an exception it returns the unassigned
    ''' local.
    ''' </summary>
    Function CheckSessionValid() As Object
        Dim srtSessionValid As String
        Try
            clsValuation.OpenSessionConnection()
            sqlCmd.Parameters.Clear()
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.CommandText = "sp_IsSessionExists"
            sqlCmd.Parameters.AddWithValue("@ID", Valuation.SessionID)
            sqlDa.SelectCommand = sqlCmd
            sqlCmd.Connection = clsValuation.sqlcon
            If dsDVSUsers.Tables.Contains("tbSession") Then
                dsDVSUsers.Tables("tbSession").Clear()
            End If
            sqlDa.Fill(dsDVSUsers, "tbSession")
            srtSessionValid = dsDVSUsers.Tables("tbSession").Rows(0).Item("strSessionValid").ToString.Trim
            strServerSessionID = dsDVSUsers.Tables("tbSession").Rows(0).Item("strSessionID").ToString.Trim
            clsValuation.CloseConnection()
        Catch ex As Exception
            Log.Error(authorid & ": Check user session is valid or not : " & ex.Message)
        End Try
        Return srtSessionValid
    End Function

End Class
