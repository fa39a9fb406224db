' Saves a finished valuation to the server and shows how it went. The constructor receives the
' marks table and identifiers. Load runs RunServerSync when not in offline mode, then
' UpdateProgressDisplay shows either a retry button or a progress bar. RunServerSync calls a chain
' of stored procedures over a writer connection, bulk-inserts the marks and checks the saved count
' against the table's rows. It then stores the final mark, optionally publishes the script and
' uploads the marks as XML, reporting the outcome through strserverupdation. The timer reads that
' flag to fill the bar and dispose the form, while the message filter resets
' NetworkStatus.intEventcount on user input.
Imports System.IO
Imports IEEncryptDecryptLibrary
Imports System.Data.SqlClient
Imports log4net
Imports CryptoXML
Imports System.ComponentModel
Imports App.Resources


''' <summary>
''' Load registers the form as an application-wide message filter and the Disposed handler removes
''' it, so PreFilterMessage sees input for every window of the application while this form exists.
''' </summary>
Public Class FrmStatusIndication
    Implements IMessageFilter
    ''' <summary>
    ''' Windows message codes matched in PreFilterMessage; any of them counts as user activity.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204
    Private Const WM_MBUTTONDOWN As Integer = &H207
    Private Const WM_XBUTTONDOWN As Integer = &H20B
    Private Const WM_MOUSEWHEEL As Integer = &H20A
    ''' <summary>
    ''' Outcome flag shared by RunServerSync, UpdateProgressDisplay and TStatus_Tick. "no" brings
    ''' back the retry button and "yes" drives the progress bar. After the last tick it becomes
    ''' DVSConstants.Yes_Latest, a public value a caller can read once the form has closed.
    ''' </summary>
    Public strserverupdation As String = "no"
   
    ''' <summary>
    ''' One command object serves every stored procedure call here, and each call clears its
    ''' parameters before adding new ones so that parameters from the previous procedure are not
    ''' sent again.
    ''' </summary>
    Dim cmd1 As New SqlCommand
    Dim da As New SqlDataAdapter
    Dim ds As New DataSet
    Dim rs As SqlDataReader
    Dim prm As New SqlParameter
    Dim bulkCopy As SqlBulkCopy
    Dim objQuestion As New QuestionNumber
    Dim objValuation As New Valuation
    Dim ObjFunctions As New ClsFunctions
    Dim strasid As String
    Dim strfeedback As String
    Dim strstattime As String
    Dim strASALID As String
    Dim strCourseId As String
    Dim strTemplateId As String
    Dim intStudentMarks As Double
    Dim dtTotalMarks As DataTable
    Dim dtcmarks As DataTable
    Dim dtnmarks As DataTable
    Dim dc As DataColumn
    Dim dn As DataColumn
    Dim drc As DataRow
    Dim drn As DataRow
    Dim xEncCan As New XMLEncryptor("ENCRYPTION_KEY_PLACEHOLDER", "ENCRYPTION_KEY_PLACEHOLDER")
    Private ReadOnly log1 As ILog = LogManager.GetLogger("FrmStatusIndication")
    Dim obj As New clsCmnIEEncryptDecrypt

    ''' <summary>
    ''' Stores everything the later sync needs. strstattime must be parseable by CDate when the
    ''' non-SME final mark procedure runs, or that step throws and the sync reports "no".
    ''' </summary>
    Public Sub New(ByVal DTMARK As DataTable, ByVal strasid As String, ByVal marks As Double, ByVal strfeedback As String, ByVal strstattime As String, ByVal courseid As String, ByVal ASALID As String, ByVal templateid As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtTotalMarks = DTMARK
        Me.strasid = strasid
        Me.strfeedback = strfeedback
        Me.strstattime = strstattime
        intStudentMarks = marks
        strCourseId = courseid
        strASALID = ASALID
        strTemplateId = templateid
        ' Each tick advances the bar by one of 15 steps, so an interval of 200 ms gives a 3 second
        ' bar before the form disposes itself.
        TStatus.Interval = Valuation.intASDownloadTime
    End Sub

    ''' <summary>
    ''' When online mode has no network, the connection-failure dialog is shown modally first and
    ''' the sync still runs afterwards. In offline mode nothing is sent and the controls keep their
    ''' designer state.
    ''' </summary>
    Private Sub FrmStatusIndication_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        Application.AddMessageFilter(Me)
        If Frmlogin.isOffline = False Then
            RunServerSync()
            UpdateProgressDisplay()
        End If
    End Sub
    ''' <summary>
    ''' Each stored procedure opens the writer connection and closes it afterwards. Any exception
    ''' sets "no" and is logged, and Finally closes a connection an exception left open.
    ''' </summary>
    Protected Sub RunServerSync()
        Dim isFinalMarkSaved As Boolean
        Try
            If Frmlogin.isOffline = False Then
                ' Optional first step, driven by configuration, that runs the template-table
                ' procedure for the course id prefixed with "DT".
                If UCase(Valuation.strCreateEMDTable) = DVSConstants.Yes_Latest Then
                    objValuation.OpenWriterConnection()
                    cmd1.Parameters.Clear()
                    cmd1.CommandTimeout = 300
                    cmd1.CommandType = CommandType.StoredProcedure
                    cmd1.CommandText = "usp_CreateInsertMarksTempateTables_InsertionMarks"
                    cmd1.Parameters.AddWithValue("@AP_CourseId", "DT" & strCourseId)
                    cmd1.Connection = objValuation.sqlcon
                    cmd1.ExecuteNonQuery()
                    If objValuation.sqlcon.State = ConnectionState.Open Then
                        objValuation.CloseConnection()
                    End If
                End If
                objValuation.OpenWriterConnection()
                cmd1.Parameters.Clear()
                cmd1.CommandTimeout = 300
                cmd1.CommandType = CommandType.StoredProcedure
                cmd1.CommandText = "USP_REASSESSMENT_SAVEDETAILS"
                cmd1.Parameters.AddWithValue("@AS_ID", strasid)
                cmd1.Parameters.AddWithValue("@AuthorId", Frmlogin.authorid)
                cmd1.Parameters.AddWithValue("@ASAL_ID", strASALID)
                cmd1.Parameters.AddWithValue("@AP_CourseId", strCourseId)
                da.SelectCommand = cmd1
                cmd1.Connection = objValuation.sqlcon
                cmd1.ExecuteNonQuery()
                If objValuation.sqlcon.State = ConnectionState.Open Then
                    objValuation.CloseConnection()
                End If

                'for New Bulk Insert of Marks and Script Details
                ObjFunctions.BulkInsert(dtTotalMarks, strCourseId, 0)


                objValuation.OpenWriterConnection()
                cmd1.Parameters.Clear()
                cmd1.CommandTimeout = 300
                cmd1.CommandType = CommandType.StoredProcedure
                cmd1.CommandText = "USP_REASSESSMENT_SAVEMARKS"
                cmd1.Parameters.AddWithValue("@AS_ID", strasid)
                cmd1.Parameters.AddWithValue("@AuthorId", Frmlogin.authorid)
                cmd1.Parameters.AddWithValue("@ASAL_ID", strASALID)
                cmd1.Parameters.AddWithValue("@AP_CourseId", strCourseId)
                da.SelectCommand = cmd1
                cmd1.Connection = objValuation.sqlcon
                Dim intmarkcount As Integer = cmd1.ExecuteScalar
                If objValuation.sqlcon.State = ConnectionState.Open Then
                    objValuation.CloseConnection()
                End If
                ' Example: with 12 rows in dtTotalMarks, a returned count of 12 goes on to the
                ' final mark. A count of 11 logs a mismatch, sets "no" and shows the retry button.
                If intmarkcount = dtTotalMarks.Rows.Count Then
                    ' A non-SME flag on any of the three valuation screens selects the procedure
                    ' that takes totals, feedback, start time, template, download id and MAC.
                    ' Otherwise the shorter final mark entry procedure receives only the ids and
                    ' author.
                    If FrmValuationScreen.isNonSME = DVSConstants.Yes_Latest Or FrmValuationNavigation.isNonSME = DVSConstants.Yes_Latest Or FrmValuationScreenThread.IsNonSme = DVSConstants.Yes_Latest Then
                        objValuation.OpenWriterConnection()
                        cmd1.Parameters.Clear()
                        cmd1.CommandTimeout = 300
                        cmd1.CommandType = CommandType.StoredProcedure
                        cmd1.CommandText = "USP_REASSESSMENT_SAVEFINALMARK"
                        cmd1.Parameters.AddWithValue("@AS_ID", strasid)
                        cmd1.Parameters.AddWithValue("@ASAL_ID", strASALID)
                        cmd1.Parameters.AddWithValue("@TOTMARKS", intStudentMarks)
                        cmd1.Parameters.AddWithValue("@FEEDBACK", strfeedback)
                        cmd1.Parameters.AddWithValue("@STARTTIME", CDate(strstattime))
                        cmd1.Parameters.AddWithValue("@AT_ID", strTemplateId)
                        cmd1.Parameters.AddWithValue("@ANSWERSCRIPTDOWNLOADID", Frmlogin.intAnswerscriptDownloadId)
                        cmd1.Parameters.AddWithValue("@MACID", Frmlogin.strMACID)
                        da.SelectCommand = cmd1
                        cmd1.Connection = objValuation.sqlcon
                        ' The scalar result is converted to Boolean. Publishing happens only when
                        ' auto-publish is configured and this save reported True.
                        isFinalMarkSaved = cmd1.ExecuteScalar
                        objValuation.CloseConnection()
                        If UCase(Valuation.strAutoASPulish) = DVSConstants.Yes_Latest And isFinalMarkSaved = True Then
                            AnswerScriptPublish()
                        End If
                    Else
                        cmd1.Parameters.Clear()
                        objValuation.OpenWriterConnection()
                        cmd1.CommandTimeout = 300
                        cmd1.CommandType = CommandType.StoredProcedure
                        cmd1.CommandText = "SP_CREATEFINALMARKENTRY"
                        cmd1.Parameters.AddWithValue("@AS_ID", strasid)
                        cmd1.Parameters.AddWithValue("@ASAL_ID", strASALID)
                        cmd1.Parameters.AddWithValue("@AuthorId", Frmlogin.authorid)
                        da.SelectCommand = cmd1
                        cmd1.Connection = objValuation.sqlcon
                        isFinalMarkSaved = cmd1.ExecuteScalar
                        objValuation.CloseConnection()
                    End If
                    ' "yes" needs both the final mark save and Answerscriptssync to succeed; if
                    ' the save succeeds but the upload does not, the flag is left as it was.
                    If isFinalMarkSaved Then
                        If Answerscriptssync() = True Then
                            strserverupdation = "yes"
                        End If
                    Else
                        log1.Info(Frmlogin.authorid & DVSConstants.ResponseConstants.INSERTION_STATUS)
                        strserverupdation = "no"
                    End If
                Else
                    log1.Info(Frmlogin.authorid & DVSConstants.ResponseConstants.ASSESSMENT_UPDATION_MISMATCH)
                    strserverupdation = "no"
                End If

            End If
        Catch ex As Exception
            strserverupdation = "no"
            log1.Error(Frmlogin.authorid & DVSConstants.ResponseConstants.INSERTION_EXCEPTION & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.sqlcon.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Publishes the answer script for the course. Errors are only logged, so a failed publish does
    ''' not change the sync outcome.
    ''' </summary>
    Public Sub AnswerScriptPublish()
        Try
            cmd1.Parameters.Clear()
            objValuation.OpenWriterConnection()
            cmd1.CommandTimeout = 300
            cmd1.CommandType = CommandType.StoredProcedure
            cmd1.CommandText = "USP_PUBLISH_ANSWERSCRIPT"
            cmd1.Parameters.AddWithValue("@AS_ID", strasid)
            cmd1.Parameters.AddWithValue("@CourseId", strCourseId)
            cmd1.Parameters.AddWithValue("@AuthorId", Frmlogin.authorid)
            da.SelectCommand = cmd1
            cmd1.Connection = objValuation.sqlcon
            cmd1.ExecuteNonQuery()
            objValuation.CloseConnection()
        Catch ex As Exception
            log1.Error(Frmlogin.authorid & DVSConstants.ResponseConstants.PUBLISHING_ERROR & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Any value other than "no", including DVSConstants.Yes_Latest, is set back to "yes" so that
    ''' the tick handler will advance the bar from 0 to 15.
    ''' </summary>
    Protected Sub UpdateProgressDisplay()
        If strserverupdation = "no" Then
            PBRotation.Visible = False
            BtnSubmit.Visible = True
            PBServerUpdation.Visible = False
        Else
            strserverupdation = "yes"
            TStatus.Enabled = True
            PBServerUpdation.Visible = True
            PBRotation.Visible = False
            BtnSubmit.Visible = False
            PBServerUpdation.Minimum = 0
            PBServerUpdation.Maximum = 15
            PBServerUpdation.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' While the flag is "yes", each tick resets the idle counter and adds one to the bar. At 15
    ''' the timer stops, the flag becomes Yes_Latest and the form disposes, which also removes the
    ''' message filter.
    ''' </summary>
    Private Sub TStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStatus.Tick
        If strserverupdation = "yes" Then
            NetworkStatus.intEventcount = 0
            PBServerUpdation.Value += 1
            If PBServerUpdation.Value = 15 Then
                strserverupdation = DVSConstants.Yes_Latest
                TStatus.Enabled = False
                Me.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Retry path: shows the spinner, hides the button and reruns the same sync and display update
    ''' that Load uses.
    ''' </summary>
    Private Sub BtnSubmit_Click(sender As System.Object, e As System.EventArgs) Handles BtnSubmit.Click
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        PBRotation.Visible = True
        BtnSubmit.Visible = False
        PBServerUpdation.Visible = False
        RunServerSync()
        UpdateProgressDisplay()
    End Sub
    ''' <summary>
    ''' Returns True at once when XML insertion is switched off. Otherwise it writes dtTotalMarks to
    ''' an XML file in the application's base directory, uploads the file's bytes with the
    ''' allocation id and deletes the file. An exception is logged and yields False.
    ''' </summary>
    Private Function Answerscriptssync() As Object
        
        Dim isSynced As Boolean = False
        Try
            If UCase(Valuation.strInsertionofMarksXMLFile) = DVSConstants.Yes_Latest Then
                Dim AnsxmlFile As String = AppDomain.CurrentDomain.BaseDirectory & DVSConstants.XmlFiles.AS_Marks

                ' An empty marks table writes nothing, so isSynced stays False and RunServerSync
                ' reports "no".
                If dtTotalMarks.Rows.Count > 0 Then

                    dtTotalMarks.WriteXml(AnsxmlFile)

                    If File.Exists(AnsxmlFile) Then

                        If Frmlogin.isOffline = False Then
                            Dim data As Byte() = ReadFile(AnsxmlFile)
                            cmd1.Parameters.Clear()
                            objValuation.OpenWriterConnection()
                            cmd1.CommandTimeout = 300
                            cmd1.CommandType = CommandType.StoredProcedure
                            cmd1.CommandText = "USP_I_UPLOADANSWERSCRIPTDATA"
                            cmd1.Parameters.AddWithValue("@ASAL_ID", strASALID)
                            cmd1.Parameters.AddWithValue("@Answerscriptdata", data)
                            cmd1.Parameters.AddWithValue("@AuthorId", Frmlogin.authorid)
                            cmd1.Connection = objValuation.sqlcon
                            cmd1.ExecuteNonQuery()
                            objValuation.CloseConnection()
                            isSynced = True
                        End If
                        ' Reached only after a successful upload or in offline mode. If the upload
                        ' throws, the Catch skips this line and the file stays on disk.
                        File.Delete(AnsxmlFile)
                    End If
                End If
            Else
                isSynced = True
            End If
       
        Catch ex As Exception
            log1.Error(Frmlogin.authorid & DVSConstants.ResponseConstants.ANSWERSCRIPDATA_INSERTION_EXCEPTION & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
        Return isSynced
    End Function
    ''' <summary>
    ''' Sizes the read from FileInfo.Length and reads the whole file in one call; CInt limits that
    ''' length to the Int32 range. If anything fails, the error is logged and the function ends
    ''' without a Return, so the caller receives Nothing.
    ''' </summary>
    Private Function ReadFile(ByVal sPath As String) As Byte()
        Try
            'Initialize byte array with a null value initially.
            Dim data As Byte() = Nothing
            'Use FileInfo object to get file size.
            Dim fInfo As New FileInfo(sPath)
            Dim numBytes As Long = fInfo.Length
            'Open FileStream to read file
            Dim fStream As New FileStream(sPath, FileMode.Open, FileAccess.Read)
            'Use BinaryReader to read file stream into byte array.
            Dim br As New BinaryReader(fStream)
            'When you use BinaryReader, you need to supply number of bytes to read from file.
            'In this case we want to read entire file. So supplying total number of bytes.
            data = br.ReadBytes(CInt(numBytes))
            'Close BinaryReader
            br.Close()
            'Close FileStream
            fStream.Close()
            Return data
        Catch ex As Exception
            log1.Error(Frmlogin.authorid & " : Error reading answer script file : " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Cancels the close whenever the modifier keys read as Alt alone, so Alt+F4 does not dismiss
    ''' the form during the sync.
    ''' </summary>
    Private Sub FrmStatusIndication_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Control.ModifierKeys = Keys.Alt OrElse Control.ModifierKeys = Keys.F4 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Pairs with AddMessageFilter in Load; without this the disposed form would stay in the
    ''' application's filter list.
    ''' </summary>
    Private Sub FrmStatusIndication_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        Application.RemoveMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' Any key press, mouse move, button press or wheel event resets NetworkStatus.intEventcount.
    ''' Returning False lets every message continue to its control unchanged.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_KEYDOWN, WM_MOUSEMOVE, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                NetworkStatus.intEventcount = 0
        End Select
        Return False
    End Function
End Class
