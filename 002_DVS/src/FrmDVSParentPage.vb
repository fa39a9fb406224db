' Hosts the application's other screens inside a content panel, fills a header with the logged-in
' evaluator's details, an optional news feed and a clock, and ends the session. Load fills the
' header, writes the news file that the browser control shows, and opens the welcome page; Shown
' then runs the registration and centre checks and picks a summary dialog from three stored
' procedures. Every query reuses one SqlCommand, one SqlDataAdapter and objValuation's connection,
' so each clears the command's parameters before setting it up again. Each confirmed exit removes
' the lock entry and files when online, then closes Frmlogin. PreFilterMessage resets
' NetworkStatus.intEventcount on any user input.
Imports System.Data.SqlClient
Imports System.IO
Imports log4net
Imports CryptoXML
Imports App.Resources


Public Class FrmDVSParentPage
    Implements IMessageFilter

#Region "Window subclassing declarations and message numbers for event detection"

    ''' <summary>
    ''' Standard Win32 message numbers for key down, mouse move, the button-down messages and the
    ''' wheel. PreFilterMessage treats any of them as user activity; button-up messages are not in
    ''' the list.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = 256
    Private Const WM_MOUSEMOVE As Integer = 512
    Private Const WM_LBUTTONDOWN As Integer = 513
    Private Const WM_RBUTTONDOWN As Integer = 516
    Private Const WM_MBUTTONDOWN As Integer = 519
    Private Const WM_XBUTTONDOWN As Integer = 523
    Private Const WM_MOUSEWHEEL As Integer = 522

#End Region

    ''' <summary>
    ''' The content panel under its designer name "PBfrm", as the hosted screens call it.
    ''' </summary>
    Friend ReadOnly Property PBfrm As Panel
        Get
            Return ContentPanel
        End Get
    End Property

    ''' <summary>
    ''' Read once, when this form instance is built. LoadEvalutorDetails uses this copy, while the
    ''' other queries read Frmlogin.authorid directly.
    ''' </summary>
    Private strauthorid As String = Frmlogin.authorid
    ''' <summary>
    ''' One command and one adapter are shared by every query in this form, so their parameters are
    ''' cleared and reset before each use.
    ''' </summary>
    Private sqlcommand As New SqlCommand
    Private da As New SqlDataAdapter
    ''' <summary>
    ''' Holds the evaluator table filled by LoadEvalutorDetails. In offline mode the whole DataSet
    ''' can be replaced by the one read from the encrypted file.
    ''' </summary>
    Private ds As New DataSet
    Private strarologinid As String
    Private objroleid As String
    ''' <summary>
    ''' MessageBox results are stored as integers and compared against DialogResult values.
    ''' </summary>
    Private intResponse As Integer
    ''' <summary>
    ''' Owns sqlcon, the connection that every query here runs on. It also holds the shared flags
    ''' and lock-table helpers.
    ''' </summary>
    Private objValuation As New Valuation
    Private objQuestionNo As New QuestionNumber
    Private ReadOnly appLogger As ILog = LogManager.GetLogger("FrmDVSParentPage")

    Private Sub FrmDVSParentPage_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress


    End Sub

    Private Sub FrmDVSParentPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Header label: a fixed table string followed by the address held in NetworkStatus.
        Me.lblIPAddress.Text = StringTable.DecodeText87844Len40() + NetworkStatus.strIPAdress
        ' Registering the form as a message filter makes PreFilterMessage see each message on the
        ' UI thread's loop before it is dispatched.
        Application.AddMessageFilter(Me)
        Try
            ' Starts the timer whose Tick handler refreshes the clock label.
            TSessionTime.Enabled = True
            ' The news feed loads only when the configuration flag equals the table string used as
            ' the "on" value throughout this form.
            If Valuation.strAllowScrollingNews = CStr(StringTable.ReadTextAt1378Len2()) Then
                ScrollingNews()
            End If
            ' The header labels are filled before the welcome page appears.
            LoadEvalutorDetails()
            ' get actual dimesions of primary monitor
            Dim bounds As Rectangle = Screen.PrimaryScreen.WorkingArea
            ' set the size of the form
            Me.Width = bounds.Width
            ' WorkingArea leaves out the taskbar, so the form covers the usable desktop of the
            ' primary monitor only.
            Me.Height = bounds.Height
            ' The welcome page is hosted as a maximized MDI child added to ContentPanel. Each
            ' navigation handler below repeats this pattern.
            Dim ChildForm As New FrmWelcomePage
            ChildForm.MdiParent = Me
            ChildForm.WindowState = FormWindowState.Maximized
            Me.ContentPanel.Controls.Add(ChildForm)
            ChildForm.Show()
        Catch ex As Exception
            ' ScrollingNews and LoadEvalutorDetails log their own errors. An exception that
            ' reaches this point skips the remaining steps, such as the welcome page.
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt1636Len4()) + ex.Message)
        End Try
    End Sub

    Sub ScrollingNews()
        Try
            ' Fetches news rows through a stored procedure, writes them to a file and points the
            ' browser control at a file under the application base directory.
            Dim dtbScrollingNews As New DataTable(CStr(StringTable.DecodeText87220Len24()))
            objValuation.OpenWriterConnection()
            sqlcommand.Parameters.Clear()
            sqlcommand.CommandTimeout = 300
            sqlcommand.CommandType = CommandType.StoredProcedure
            sqlcommand.CommandText = CStr(StringTable.DecodeText60192Len36())
            sqlcommand.Parameters.AddWithValue(CStr(StringTable.DecodeText86078Len38()), StringTable.ReadTextAt202Len6())
            da.SelectCommand = sqlcommand
            sqlcommand.Connection = objValuation.sqlcon
            ' The connection is closed again before the fill. DbDataAdapter.Fill opens a closed
            ' connection itself and closes it afterwards, so the query still runs.
            objValuation.sqlcon.Close()
            da.Fill(dtbScrollingNews)
            ' An empty result writes no file and leaves the browser's current page unchanged.
            If dtbScrollingNews.Rows.Count > 0 Then
                WriteTextFile(dtbScrollingNews)
                wbScrollingNews.Url = New System.Uri(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeText57782Len36()))
            End If
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText56652Len58()) + ex.Message)
        Finally
            ' Closes only what is still open, since Fill has normally closed the connection
            ' already.
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole feed as one string, starting from a fixed header string with one entry per
    ''' row, then writes it to a file under the base directory.
    ''' </summary>
    Public Sub WriteTextFile(ByVal newsTable As DataTable)
        Try
            Dim strFilePath As String = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeText83170Len16())
            Dim strScrollcontentAll(newsTable.Rows.Count) As String
            Dim index As Integer = 0
            ' The old file is removed first. If building or writing then fails, no feed file is
            ' left behind.
            If IO.File.Exists(strFilePath) Then
                IO.File.Delete(strFilePath)
            End If
            Dim newsList As String = CStr(StringTable.DecodeText82864Len54())
            ' index numbers the entries from 0. With three rows the entries carry 0, 1 and 2.
            For Each newsRow As DataRow In newsTable.Rows

                ' A row whose first column is non-blank uses the longer template, which includes
                ' that column and the second column. Otherwise only the second column goes into
                ' the shorter template.
                If newsRow.Item(CStr(StringTable.DecodeText53446Len14())) <> "" Then
                    newsList = newsList + ((CStr(StringTable.DecodeText81216Len22()) & index.ToString & CStr(StringTable.DecodeText80728Len172())) + _
                    newsRow.Item(CStr(StringTable.DecodeText53446Len14())) + StringTable.DecodeText20762Len8() + newsRow.Item(CStr(StringTable.DecodeText76566Len18())) + StringTable.DecodeText75952Len70())
                Else
                    newsList = newsList + ((CStr(StringTable.DecodeText81216Len22()) & index.ToString & CStr(StringTable.DecodeText18456Len106())) + _
                    newsRow.Item(CStr(StringTable.DecodeText76566Len18())) + StringTable.DecodeText75968Len54())
                End If

                index = index + 1
            Next
            ' The file is written only after every row has been appended, so a failure part way
            ' through leaves no partial file.
            Dim objstreamwriter As New StreamWriter(strFilePath)
            objstreamwriter.Write(newsList)
            objstreamwriter.Close()

        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText42872Len32()) + ex.Message)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        FormClose()
    End Sub
    ''' <summary>
    ''' The prompt depends on the text of the first control in ContentPanel. This needs at least one
    ''' hosted control, because Controls(0) throws on an empty panel, and this method has no Try
    ''' around that check.
    ''' </summary>
    Private Sub FormClose()

        If ContentPanel.Controls(0).Text = CStr(StringTable.DecodeStringAt19380Length44()) Then
            ' This branch asks OK/Cancel, while the other branch asks Yes/No with a different
            ' message under the same caption.
            intResponse = MessageBox.Show(CStr(StringTable.ReadTextAt70538Len246()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            ' Cancel leaves the session open.
            If intResponse = DialogResult.OK Then
                Try
                    ' Offline sessions skip the database lock cleanup and the file deletion.
                    If Frmlogin.isOffline = False Then
                        objValuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
                        objValuation.deletefiles("")
                    End If
                Catch ex As Exception
                    appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText1026Len28()) + ex.Message)
                Finally
                    ' Runs whether or not the cleanup failed, so a confirmed exit always ends the
                    ' session by closing the login form.
                    objValuation.sqlcon.Close()
                    CloseLoginForm()
                End Try
            End If
        Else
            intResponse = MessageBox.Show(CStr(StringTable.DecodeText2682Len84()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' No leaves the session open.
            If intResponse = DialogResult.Yes Then
                Try
                    If Frmlogin.isOffline = False Then
                        objValuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
                        objValuation.deletefiles("")
                    End If
                Catch ex As Exception
                    appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText1024Len30()) + ex.Message)
                Finally
                    objValuation.sqlcon.Close()
                    CloseLoginForm()
                End Try
            End If
        End If
    End Sub

    Private Sub CloseLoginForm()
        ' Ending the session goes through Frmlogin's Close rather than this form's own.
        Frmlogin.Close()
    End Sub

    Private Sub PBHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PBHome.Click
        ' Hides the eight navigation buttons before the welcome page opens again.
        DisableControl()
        Dim ChildForm As New FrmWelcomePage
        ChildForm.MdiParent = Me
        ChildForm.WindowState = FormWindowState.Maximized
        Me.ContentPanel.Controls.Add(ChildForm)
        ChildForm.Show()
    End Sub
    ''' <summary>
    ''' Public, so other forms can hide the same navigation buttons.
    ''' </summary>
    Public Sub DisableControl()

        BtnProfile.Visible = False
        BtnStartValuation.Visible = False
        BtnSummary.Visible = False
        BtnAllocation.Visible = False
        btnChangePassword.Visible = False
        btnDeAllocation.Visible = False
        btnDownload.Visible = False
        FaqButton.Visible = False
    End Sub
    ''' <summary>
    ''' Any close of this form asks for confirmation first. Yes runs the same cleanup as FormClose;
    ''' No cancels the close.
    ''' </summary>
    Private Sub FrmDVSParentPage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        intResponse = MessageBox.Show(CStr(StringTable.DecodeText2682Len84()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If intResponse = DialogResult.Yes Then
            Try
                If Frmlogin.isOffline = False Then
                    objValuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
                    objValuation.deletefiles("")
                End If
            Catch ex As Exception
                appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText1024Len30()) + ex.Message)
            Finally
                objValuation.sqlcon.Close()
                CloseLoginForm()
            End Try
            CloseLoginForm()
        Else
            ' Setting Cancel keeps this form open after the user answers No.
            e.Cancel = True
        End If
    End Sub

    Private Sub BtnProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnProfile.Click
        Dim ChildForm As New FrmAboutEvaluator
        ChildForm.MdiParent = Me
        ChildForm.WindowState = FormWindowState.Maximized
        Me.ContentPanel.Controls.Add(ChildForm)
        ChildForm.Show()
    End Sub

    ''' <summary>
    ''' Three-way choice. Offline always gets the offline summary. Online, the report flag picks
    ''' FrmSummaryReport, and any other value picks frmEvaluationSummary.
    ''' </summary>
    Private Sub BtnSummary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSummary.Click
        If Frmlogin.isOffline = False Then
            If Valuation.strLoadCrystalReport = CStr(StringTable.ReadTextAt1378Len2()) Then
                Dim ChildForm As New FrmSummaryReport()
                ChildForm.MdiParent = Me
                ChildForm.WindowState = FormWindowState.Maximized
                Me.ContentPanel.Controls.Add(ChildForm)
                ChildForm.Show()
            Else
                Dim ChildForm As New frmEvaluationSummary
                ChildForm.MdiParent = Me
                ChildForm.WindowState = FormWindowState.Maximized
                Me.ContentPanel.Controls.Add(ChildForm)
                ChildForm.Show()
            End If
        Else
            Dim ChildForm As New frmOfflineEvaluationSummary
            ChildForm.MdiParent = Me
            ChildForm.WindowState = FormWindowState.Maximized
            Me.ContentPanel.Controls.Add(ChildForm)
            ChildForm.Show()

        End If
    End Sub

    Private Sub BtnStartValuation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnStartValuation.Click
        ' When the automatic-allocation flag is on, "start" opens the automatic allocation screen
        ' instead of the manual valuation screen.
        If Valuation.strAutomaticAllocation = CStr(StringTable.ReadTextAt1378Len2()) Then
            Dim ChildForm As New FrmAutomaticAllocation()
            ChildForm.MdiParent = Me
            ChildForm.WindowState = FormWindowState.Maximized
            Me.ContentPanel.Controls.Add(ChildForm)
            ChildForm.Show()
        Else
            Dim ChildForm As New FrmValuation()
            ChildForm.MdiParent = Me
            ChildForm.WindowState = FormWindowState.Maximized
            Me.ContentPanel.Controls.Add(ChildForm)
            ChildForm.Show()
        End If

    End Sub

    Private Sub BtnAllocation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAllocation.Click

        ' With automatic allocation on, manual allocation is refused with a message.
        If Valuation.strAutomaticAllocation <> CStr(StringTable.ReadTextAt1378Len2()) Then
            ' Only the uppercased role id is compared with strReviwerlogin. A role that matches it
            ' needs the moderator flag; any other role needs the self-allocation flag. Both sides
            ' of And/Or are always evaluated, which is harmless here because they only read
            ' fields.
            If (Valuation.strIsSelfAllocationAllowed = CStr(StringTable.ReadTextAt1378Len2()) And (UCase(Valuation.strroleid) <> Valuation.strReviwerlogin)) Or (Valuation.strIsModeratorSelfAllocationAllowed = CStr(StringTable.ReadTextAt1378Len2()) And UCase(Valuation.strroleid) = Valuation.strReviwerlogin) Then

                Dim ChildForm As New FrmAllocation
                ChildForm.MdiParent = Me
                ChildForm.WindowState = FormWindowState.Maximized
                Me.ContentPanel.Controls.Add(ChildForm)
                ChildForm.Show()
            Else
                MessageBox.Show(CStr(StringTable.DecodeText63982Len62()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(CStr(StringTable.DecodeText34028Len200()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Fills the evaluator header. Online, a stored procedure loads a named table into ds; offline,
    ''' the same table comes from an encrypted XML file that is read only when ds does not already
    ''' hold it.
    ''' </summary>
    Private Sub LoadEvalutorDetails()
        Try
            Dim strFilepath As String
            Dim objCrypto As CryptoXML.XMLEncryptor
            If Frmlogin.isOffline = False Then
                objValuation.OpenConnection()
                sqlcommand.Parameters.Clear()
                sqlcommand.CommandTimeout = 300
                sqlcommand.CommandType = CommandType.StoredProcedure
                sqlcommand.CommandText = CStr(StringTable.DecodeText87522Len64())
                sqlcommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), strauthorid)
                da.SelectCommand = sqlcommand
                sqlcommand.Connection = objValuation.sqlcon
                ' Fill would add rows to an existing table, so the table is cleared first. On a
                ' repeat call it then holds only this query's rows.
                If ds.Tables.Contains(CStr(StringTable.StringAt38754Len26())) Then
                    ds.Tables(CStr(StringTable.StringAt38754Len26())).Clear()
                End If
                da.Fill(ds, CStr(StringTable.StringAt38754Len26()))
            Else
                If ds.Tables.Contains(CStr(StringTable.StringAt38754Len26())) = False Then
                    strFilepath = System.AppDomain.CurrentDomain.BaseDirectory + CStr(StringTable.ReadTextAt46594Len36())
                    If IO.File.Exists(strFilepath) Then
                        ' Both decryptor arguments are the same table string. The result replaces
                        ' ds as a whole.
                        objCrypto = New CryptoXML.XMLEncryptor(CStr(StringTable.ReadTextAt202Len6()), CStr(StringTable.ReadTextAt202Len6()))
                        ds = objCrypto.ReadEncryptedXML(strFilepath)
                    End If
                End If
            End If
            ' If the offline file is missing, the table lookup returns Nothing and .Rows throws.
            ' The Catch logs it and the labels keep their designer text.
            If ds.Tables(CStr(StringTable.StringAt38754Len26())).Rows.Count <> 0 Then
                ' Columns are read by position: 0 is the name, 1 the designation, 2 the department
                ' and 3 the college. The procedure or the XML must keep this order.
                lblauthorname.Text = ds.Tables(CStr(StringTable.StringAt38754Len26())).Rows(0).Item(0).ToString.Trim
                lbldesignation.Text = ds.Tables(CStr(StringTable.StringAt38754Len26())).Rows(0).Item(1).ToString.Trim
                lbldepartment.Text = ds.Tables(CStr(StringTable.StringAt38754Len26())).Rows(0).Item(2).ToString.Trim
                lblcollege.Text = ds.Tables(CStr(StringTable.StringAt38754Len26())).Rows(0).Item(3).ToString.Trim
            End If
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText85670Len36()) + ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Recursively deletes every subdirectory of the valuation folder. A folder that fails to
    ''' delete is logged and the loop moves on to the next one.
    ''' </summary>
    Protected Sub ClearValuationFolders()
        Try
            Dim intfolder As Integer
            ' GetDirectories throws if the valuation folder does not exist; the outer Catch logs
            ' that case.
            intfolder = IO.Directory.GetDirectories(Me.getfolderpathforvaluation).Length
            Dim subdirectoryentries() As String = Directory.GetDirectories(Me.getfolderpathforvaluation)
            ' For an Integer, Nothing means 0, so an empty folder skips the loop.
            If intfolder <> Nothing Then
                For intCount As Integer = 0 To intfolder - 1
                    Try
                        Directory.Delete(subdirectoryentries(intCount), True)
                    Catch ex As Exception
                        appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt29476Len34()) + ex.Message)
                    End Try
                Next
            End If
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText56612Len40()) + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' No return type is declared, so the path string comes back typed as Object.
    ''' </summary>
    Public Function getfolderpathforvaluation()
        Dim filepath As String = System.AppDomain.CurrentDomain.BaseDirectory
        filepath += CStr(StringTable.DecodeStringAt24462Length22())
        Return filepath
    End Function

    Private Sub CurrentTime_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TSessionTime.Tick

        ' The clock label is formatted with a format string from the table on each timer tick.
        Me.lblcurrentdatetime.Text = DateTime.Now.ToString(CStr(StringTable.ReadTextAt78Len2()))

    End Sub

    Private Sub LbtnRegistration_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LbtnRegistration.LinkClicked
        ' The registration dialog is modal and uses the form's default instance.
        frmAccessPointRegistration.ShowDialog()
    End Sub
    Private Sub btnChangePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChangePassword.Click
        Dim ChildForm As New FrmChangePassword
        ChildForm.MdiParent = Me
        ChildForm.WindowState = FormWindowState.Maximized
        Me.ContentPanel.Controls.Add(ChildForm)
        ChildForm.Show()
    End Sub
    Private Sub btnDeAllocationClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeAllocation.Click
        ' Same role rule as allocation but with the de-allocation flags. The automatic-allocation
        ' check does not apply here.
        If (Valuation.strIsSelfDeAllocationAllowed = CStr(StringTable.ReadTextAt1378Len2()) And (UCase(Valuation.strroleid) <> Valuation.strReviwerlogin)) Or (Valuation.strIsModeratorSelfDeAllocationAllowed = CStr(StringTable.ReadTextAt1378Len2()) And UCase(Valuation.strroleid) = Valuation.strReviwerlogin) Then

            Dim ChildForm As New FrmTodaysAllocation
            ChildForm.MdiParent = Me
            ChildForm.WindowState = FormWindowState.Maximized
            Me.ContentPanel.Controls.Add(ChildForm)
            ChildForm.Show()
        Else
            MessageBox.Show(CStr(StringTable.StringAt27650Len66()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click
        If Valuation.strIsSelfDownloadAllowed = CStr(StringTable.ReadTextAt1378Len2()) Then
            Dim ChildForm As New frmBatchImageDownload
            ChildForm.MdiParent = Me
            ChildForm.WindowState = FormWindowState.Maximized
            Me.ContentPanel.Controls.Add(ChildForm)
            ChildForm.Show()
        Else
            MessageBox.Show(CStr(StringTable.DecodeText25710Len104()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub FrmDVSParentPage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub FaqButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FaqButton.Click
        Try
            ' The shell opens whatever strFAQ holds. If starting it fails for any reason, an
            ' information message is shown instead of the error.
            Process.Start(Valuation.strFAQ)
        Catch ex As Exception
            MessageBox.Show(CStr(StringTable.DecodeText51754Len38()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the form is first displayed, so these checks follow Load. A failed centre check
    ''' ends the session before any summary dialog opens.
    ''' </summary>
    Private Sub FrmDVSParentPage_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            ' A flag that is Nothing counts as on. VB treats an empty string as equal to Nothing
            ' here, so a blank flag also forces registration.
            If UCase(Valuation.strMandatoryHardwareAuthentication) = CStr(StringTable.ReadTextAt1378Len2()) Or Valuation.strMandatoryHardwareAuthentication = Nothing Then
                frmAccessPointRegistration.ShowDialog()
            End If
            If UCase(Valuation.strFacultyEvaluationSameCenter) = CStr(StringTable.ReadTextAt1378Len2()) Or Valuation.strFacultyEvaluationSameCenter = Nothing Then
                ' The centre check sends the author id and the first entry from GetMacAdd.
                ' ExecuteScalar needs the connection that OpenConnection has just opened.
                objValuation.OpenConnection()
                sqlcommand.Parameters.Clear()
                sqlcommand.CommandTimeout = 300
                sqlcommand.CommandType = CommandType.StoredProcedure
                sqlcommand.CommandText = CStr(StringTable.DecodeText50790Len70())
                sqlcommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Frmlogin.authorid)
                sqlcommand.Parameters.AddWithValue(CStr(StringTable.StringAt49156Len12()), objValuation.GetMacAdd()(0).ToString)
                da.SelectCommand = sqlcommand
                sqlcommand.Connection = objValuation.sqlcon
                Dim objCenterResult As Object = sqlcommand.ExecuteScalar()
                objValuation.sqlcon.Close()
                ' Any answer other than the "on" string is shown to the user together with a fixed
                ' message. The session then ends, and Exit Sub skips the summary queries.
                If UCase(objCenterResult) <> StringTable.ReadTextAt1378Len2() Then
                    MessageBox.Show(CStr(objCenterResult + StringTable.DecodeText13124Len4() + StringTable.DecodeText13124Len4() + StringTable.DecodeText48398Len54()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CloseLoginForm()
                    Exit Sub
                End If
            End If

            ' Three stored procedures each fill their own table with the author id. The
            ' question-detail call also passes an empty second parameter.
            Dim dtblEvaluationPattern As New DataTable(CStr(StringTable.DecodeText47332Len46()))
            Dim dtblRechecking As New DataTable(CStr(StringTable.DecodeText43492Len48()))
            Dim dtblQuestionDetails As New DataTable(CStr(StringTable.DecodeText39210Len24()))
            objValuation.OpenWriterConnection()
            sqlcommand.Parameters.Clear()
            sqlcommand.CommandTimeout = 300
            sqlcommand.CommandType = CommandType.StoredProcedure
            sqlcommand.CommandText = CStr(StringTable.DecodeText31094Len70())
            sqlcommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Frmlogin.authorid)
            sqlcommand.Parameters.AddWithValue(CStr(StringTable.DecodeText85518Len30()), "")
            da.SelectCommand = sqlcommand
            sqlcommand.Connection = objValuation.sqlcon
            ' As in ScrollingNews, Fill reopens the closed connection for each of these three
            ' queries.
            objValuation.sqlcon.Close()
            da.Fill(dtblQuestionDetails)

            objValuation.OpenWriterConnection()
            sqlcommand.Parameters.Clear()
            sqlcommand.CommandTimeout = 300
            sqlcommand.CommandType = CommandType.StoredProcedure
            sqlcommand.CommandText = CStr(StringTable.DecodeText43454Len66())
            sqlcommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Frmlogin.authorid)
            da.SelectCommand = sqlcommand
            sqlcommand.Connection = objValuation.sqlcon
            objValuation.sqlcon.Close()
            da.Fill(dtblEvaluationPattern)

            objValuation.OpenWriterConnection()
            sqlcommand.Parameters.Clear()
            sqlcommand.CommandTimeout = 300
            sqlcommand.CommandType = CommandType.StoredProcedure
            sqlcommand.CommandText = CStr(StringTable.DecodeText43454Len86())
            sqlcommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Frmlogin.authorid)
            da.SelectCommand = sqlcommand
            sqlcommand.Connection = objValuation.sqlcon
            objValuation.sqlcon.Close()
            da.Fill(dtblRechecking)

            ' Dialog choice: the summary flag forces the plain details dialog. Otherwise a nonzero
            ' rechecking allocation picks the rechecking dialog, else the plain dialog if any
            ' pattern row exists. Rows(0) throws on an empty table, and a blank rechecking count
            ' makes Convert.ToInt32 throw. The Catch then logs the error and skips the dialog.
            If (UCase(Valuation.strEnableRecheckingSummary)) = CStr(StringTable.ReadTextAt10Len2()) Then
                Dim ChildForm As New frmEvaluationDetails
                ' The maximum comes from the question-details table and, unlike the other values,
                ' is not trimmed.
                ChildForm.lblMaxAS.Text = dtblQuestionDetails.Rows(0).Item(CStr(StringTable.DecodeText84260Len12())).ToString
                ChildForm.lblEvaluatedAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText12542Len28())).ToString.Trim
                ChildForm.lblPendingAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText74122Len24())).ToString.Trim
                ChildForm.lblAllocatedAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText40596Len28())).ToString.Trim
                ChildForm.ShowDialog()
            ElseIf Convert.ToInt32(dtblRechecking.Rows(0).Item(CStr(StringTable.DecodeText40596Len28())).ToString.Trim) <> 0 Then
                Dim ChildForm As New frmEvaluationDetailsRechecking
                ChildForm.lblMaxAS.Text = dtblQuestionDetails.Rows(0).Item(CStr(StringTable.DecodeText84260Len12())).ToString
                ChildForm.lblEvaluatedAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText12542Len28())).ToString.Trim
                ChildForm.lblPendingAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText74122Len24())).ToString.Trim
                ChildForm.lblAllocatedAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText40596Len28())).ToString.Trim
                ' The rechecking labels read the same three column names from the rechecking table
                ' as the main labels read from the pattern table.
                ChildForm.ReChecklblEvaluatedAS.Text = dtblRechecking.Rows(0).Item(CStr(StringTable.DecodeText12542Len28())).ToString.Trim
                ChildForm.ReChecklblPendingAS.Text = dtblRechecking.Rows(0).Item(CStr(StringTable.DecodeText74122Len24())).ToString.Trim
                ChildForm.ReChecklblAllocatedAS.Text = dtblRechecking.Rows(0).Item(CStr(StringTable.DecodeText40596Len28())).ToString.Trim
                ChildForm.ShowDialog()
            ElseIf dtblEvaluationPattern.Rows.Count > 0 Then
                Dim ChildForm As New frmEvaluationDetails
                ChildForm.lblMaxAS.Text = dtblQuestionDetails.Rows(0).Item(CStr(StringTable.DecodeText84260Len12())).ToString
                ChildForm.lblEvaluatedAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText12542Len28())).ToString.Trim
                ChildForm.lblPendingAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText74122Len24())).ToString.Trim
                ChildForm.lblAllocatedAS.Text = dtblEvaluationPattern.Rows(0).Item(CStr(StringTable.DecodeText40596Len28())).ToString.Trim
                ChildForm.ShowDialog()
            End If
        Catch ex As Exception
            ' Logs the full exception object, unlike the other handlers here, which log only the
            ' message.
            appLogger.Error(Frmlogin.authorid, ex)
        End Try
    End Sub

    Private Sub BtnAllocation_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAllocation.MouseHover
        ' Each hover sets the tooltip again on the shared ToolTip1, replacing any earlier text for
        ' that button.
        SetButtonTooltip(BtnAllocation, CStr(StringTable.DecodeText10746Len36()))
    End Sub

    Private Sub BtnProfile_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles BtnProfile.MouseHover
        SetButtonTooltip(BtnProfile, CStr(StringTable.DecodeText39120Len34()))
    End Sub

    Private Sub BtnSummary_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSummary.MouseHover
        SetButtonTooltip(BtnSummary, CStr(StringTable.DecodeText38244Len34()))
    End Sub

    ''' <summary>
    ''' Friend, so other forms in the assembly can set tooltips on this form's buttons.
    ''' </summary>
    Friend Sub SetButtonTooltip(ByVal strbtn As System.Windows.Forms.Button, ByVal strMsg As String)
        Me.ToolTip1.SetToolTip(strbtn, strMsg)
    End Sub

    Private Sub BtnStartValuation_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles BtnStartValuation.MouseHover
        SetButtonTooltip(BtnStartValuation, CStr(StringTable.DecodeText7888Len30()))
    End Sub

    Private Sub btnDeAllocation_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeAllocation.MouseHover
        SetButtonTooltip(btnDeAllocation, CStr(StringTable.DecodeText27660Len24()))
    End Sub

    Private Sub btnChangePassword_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles btnChangePassword.MouseHover
        SetButtonTooltip(btnChangePassword, CStr(StringTable.DecodeText14626Len30()))
    End Sub

    Private Sub btnDownload_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.MouseHover
        SetButtonTooltip(btnDownload, CStr(StringTable.DecodeText298Len16()))
    End Sub

    Private Sub FaqButton_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles FaqButton.MouseHover
        SetButtonTooltip(FaqButton, CStr(StringTable.DecodeText18278Len6()))
    End Sub

    Private Sub Button4_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.MouseHover
        SetButtonTooltip(Button4, CStr(StringTable.ReadTextAt15954Len12()))
    End Sub

    Private Sub PBHome_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PBHome.MouseHover
        ' Sets the shared ToolTip1 directly rather than going through SetButtonTooltip.
        Me.ToolTip1.SetToolTip(PBHome, CStr(StringTable.DecodeText5952Len8()))
    End Sub


    ''' <summary>
    ''' Resets the activity counter in NetworkStatus whenever a key press, mouse move, button press
    ''' or wheel message passes through.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_MOUSEMOVE, WM_KEYDOWN, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                NetworkStatus.intEventcount = 0
        End Select
        ' Returning False lets every message, activity or not, go on to its target control, so
        ' input is never swallowed here.
        Return False
    End Function
End Class
