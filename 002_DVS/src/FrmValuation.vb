' Lets the signed-in user pick a course and then an answer script, and then opens one of three
' valuation screens. Online, the course and script lists come from stored procedures. Offline,
' they come from an encrypted XML file, and any script found in either of two local encrypted
' lists is left out of the script list. All queries share one SqlCommand, one adapter and one
' DataSet held in fields, so each method resets the parameters and refills its own named table in
' turn. Load has to run first, because Shown and both selection handlers read the course table it
' fills.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports App.Resources
Public Class FrmValuation
    Implements IMessageFilter
    ''' <summary>
    ''' Standard Win32 message codes for key and mouse input, compared in PreFilterMessage.
    ''' </summary>
    Private Const WM_KEYDOWN = 256
    Private Const WM_LBUTTONDOWN = 513
    Private Const WM_MOUSEWHEEL = 522
    Private Const WM_XBUTTONDOWN = 523
    Const WM_MOUSEMOVE As Integer = 512
    Const WM_RBUTTONDOWN As Integer = 516
    Const WM_MBUTTONDOWN As Integer = 519
    ''' <summary>
    ''' One logger for the form. Every Catch block writes the author ID, a fixed message and the
    ''' exception text here instead of rethrowing.
    ''' </summary>
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(StringTable.DecodeStringAt8714Length24()) ' Log to log file
    ''' <summary>
    ''' The command, adapter and DataSet are shared by every database method below. Each call
    ''' overwrites CommandText, parameters and connection, so two queries must never run at the same
    ''' time on this form.
    ''' </summary>
    Dim sqlcmd As New SqlCommand
    Dim SQLSDAAsalaid As New SqlDataAdapter
    ''' <summary>
    ''' Holds one table per query, keyed by a fixed table name. LoadCoursesFromFile replaces the
    ''' whole DataSet with the decrypted file, which discards any tables loaded earlier.
    ''' </summary>
    Dim ds As New DataSet
    Dim Sqlparam As New SqlParameter
    Dim SQLDR As SqlDataReader
    Dim questionno As New QuestionNumber
    ''' <summary>
    ''' Owns the SqlConnection (sqlcon) that every query attaches to. Reads use OpenConnection; the
    ''' stored procedures in UpdateEncryptedScript, CheckAnswerScripitRequest and CheckStatus use
    ''' OpenWriterConnection.
    ''' </summary>
    Dim ClsValuationuser As New Valuation
    ''' <summary>
    ''' Set in Btnstart_Click to the trimmed value of the chosen answer script and passed on to the
    ''' valuation screen.
    ''' </summary>
    Public strASALID As String
    ''' <summary>
    ''' Copied from Frmlogin.authorid when the form is constructed, so a later change to
    ''' Frmlogin.authorid does not reach the queries that use this field.
    ''' </summary>
    Dim strauthorid As String = Frmlogin.authorid
    ''' <summary>
    ''' Both session fields are cleared and refilled by CheckStatus. Btnstart_Click compares them to
    ''' choose which valuation screen to open.
    ''' </summary>
    Dim strEnableSessionTime As String
    Dim strsessiontime As String
    ''' <summary>
    ''' Reads the encrypted XML files used offline (course and script list, and the two exclusion
    ''' lists) straight into DataSets.
    ''' </summary>
    Dim xmlDEncrypter As New CryptoXML.XMLEncryptor(StringTable.ReadTextAt202Len6(), StringTable.ReadTextAt202Len6())
    ''' <summary>
    ''' Used only by PartialEvaluationDetails, to turn a saved encrypted partial-evaluation file
    ''' into a temporary plain XML file.
    ''' </summary>
    Dim fileDecryptor As New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt()

    ''' <summary>
    ''' Runs for every message in the application's queue while the form is registered (from Load
    ''' until FormClosed). Any mouse move, button press, wheel turn or key press resets
    ''' NetworkStatus.intEventcount to zero. Returning False lets the message reach its control as
    ''' usual.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = WM_MOUSEMOVE OrElse m.Msg = WM_KEYDOWN OrElse m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_RBUTTONDOWN OrElse m.Msg = WM_MBUTTONDOWN OrElse m.Msg = WM_XBUTTONDOWN OrElse m.Msg = WM_MOUSEWHEEL Then
            NetworkStatus.intEventcount = 0
        End If
        Return False
    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Panel1 exists only after InitializeComponent, so the border change has to come after
        ' that call.
        Me.Panel1.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Runs the course stored procedure with this author's ID and role, then binds the result to
    ''' ddlCourse. Errors are logged and swallowed, so the combo can stay empty. The Finally block
    ''' closes the connection whether or not Fill succeeded.
    ''' </summary>
    Protected Sub LoadCoursesFromDatabase()
        Try
            Me.ClsValuationuser.OpenConnection() 'Opens connection

            Me.sqlcmd.Parameters.Clear() 'Clear the parameters
            Me.sqlcmd.CommandType = CommandType.StoredProcedure 'set the command type as stored procedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt33494Length82() 'Set the stored procedure Name
            Me.sqlcmd.Parameters.AddWithValue(StringTable.DecodeStringAt35682Length10(), strauthorid)
            Me.sqlcmd.Parameters.AddWithValue(StringTable.DecodeStringAt36454Length14(), Valuation.strroleid)
            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd 'passes value to SQLSDAquestion adapter
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            ' Without clearing first, Fill would add these rows to the ones left by an earlier
            ' call on the same table name.
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt31526Length20()) Then Me.ds.Tables(StringTable.DecodeStringAt31526Length20()).Clear()
            Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt31526Length20()) 'Fills the dataadapter with value

            ' The other handlers treat SelectedIndex 0 as "nothing chosen", so the first row bound
            ' here is never acted on as a course.
            If Me.ds.Tables(StringTable.DecodeStringAt31526Length20()).Rows.Count > 0 Then 'checks number of result from dataadapter

                Me.ddlCourse.DataSource = Me.ds.Tables(StringTable.DecodeStringAt31526Length20()) 'bind records into Course dropdownlist
                Me.ddlCourse.DisplayMember = StringTable.DecodeStringAt55570Length20() ' sets datamember to Course dropdownlist
                Me.ddlCourse.ValueMember = StringTable.DecodeStringAt49228Length20()

            Else

                ' A data-bound ComboBox does not allow its Items to be changed, so the binding is
                ' removed before the single placeholder item is added.
                Me.ddlCourse.DataSource = Nothing  'sets datasource to Course dropdown
                Me.ddlCourse.Items.Clear()
                Me.ddlCourse.Items.Add(StringTable.ReadTextAt35216Len24()) 'adds default value to Course dropdown

            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt48968Length36() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the colour/black option from Valuation.intBitonal (0 means colour, anything else means
    ''' black). When offline, the course-type value from the offline table overrides this and
    ''' disables the other option, so the user cannot change it. It must run after the courses are
    ''' loaded, because it reads ds.
    ''' </summary>
    Private Sub SetColourOrBitonalOption()
        If Valuation.intBitonal = 0 Then
            rbColor.Checked = True
            rbBlack.Checked = False
        Else
            rbBlack.Checked = True
            rbColor.Checked = False
        End If
        ' The offline override is applied only if the offline table exists and has rows. Otherwise
        ' the Valuation.intBitonal default stays.
        If Frmlogin.isOffline Then
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt38914Length32()) Then
                If Me.ds.Tables(StringTable.DecodeStringAt38914Length32()).Rows.Count > 0 Then
                    Dim intCourseType As Integer = Me.ds.Tables(StringTable.DecodeStringAt38914Length32()).Rows(1)(StringTable.DecodeStringAt16262Length18())
                    If intCourseType = 0 Then
                        rbColor.Checked = True
                        rbBlack.Checked = False
                        rbBlack.Enabled = False
                    Else
                        rbBlack.Checked = True
                        rbColor.Checked = False
                        rbColor.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Offline counterpart of LoadCoursesFromDatabase. It decrypts the course file under the
    ''' application folder and binds its course table to ddlCourse. If the file is missing, nothing
    ''' is bound and the combo stays as the designer left it.
    ''' </summary>
    Protected Sub LoadCoursesFromFile()
        Try
            Dim strpath As String = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
            If IO.File.Exists(strpath) Then
                If Me.ds.Tables.Contains(StringTable.DecodeStringAt31526Length20()) Then Me.ds.Tables(StringTable.DecodeStringAt31526Length20()).Clear()
                ' Replaces ds as a whole. The script table that FillAnswerScriptQuestionOffline
                ' reads later comes from this same file.
                Me.ds = xmlDEncrypter.ReadEncryptedXML(strpath)

                If Me.ds.Tables(StringTable.DecodeStringAt31526Length20()).Rows.Count > 0 Then 'checks number of result from dataadapter
                    ' The binding is dropped and the items cleared before rebinding, so a repeat
                    ' load does not mix old items with the new table.
                    Me.ddlCourse.DataSource = Nothing
                    Me.ddlCourse.Items.Clear()
                    Me.ddlCourse.DataSource = Me.ds.Tables(StringTable.DecodeStringAt31526Length20()) 'bind records into Course dropdownlist
                    Me.ddlCourse.DisplayMember = StringTable.DecodeStringAt55570Length20() ' sets datamember to Course dropdownlist
                    Me.ddlCourse.ValueMember = StringTable.DecodeStringAt49228Length20()

                Else

                    Me.ddlCourse.DataSource = Nothing  'sets datasource to Course dropdown
                    Me.ddlCourse.Items.Clear()
                    Me.ddlCourse.Items.Add(StringTable.ReadTextAt35216Len24()) 'adds default value to Course dropdown

                End If
            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt54270Length70() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills ddlAnswerScript offline for course strCID. It takes the script rows for that course
    ''' from the decrypted file and drops any row whose script ID appears in the answer-script list
    ''' file or the partial-evaluation list file. Rows are visited from last to first, so the list
    ''' comes out in reverse: if the filter returns A, B, C and B is listed, the combo shows C then
    ''' A.
    ''' </summary>
    Private Sub FillAnswerScriptQuestionOffline(ByVal strCID As String)
        Try
            Dim strpath As String = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()

            ' Index 0 is the placeholder course, so nothing is loaded for it.
            If ddlCourse.SelectedIndex > 0 Then

                If IO.File.Exists(strpath) Then

                    ' The file is decrypted again only if ds lacks the script table, for example
                    ' when ds was last filled some other way.
                    If Not Me.ds.Tables.Contains(StringTable.DecodeStringAt27970Length26()) Then
                        Me.ds = xmlDEncrypter.ReadEncryptedXML(strpath)
                    End If

                    ' A missing list file leaves an empty DataSet. The Contains checks below then
                    ' fail, and every script is kept.
                    Dim dsEncryptedAnswerscriptList As New DataSet
                    If IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt28188Length48()) Then
                        dsEncryptedAnswerscriptList = xmlDEncrypter.ReadEncryptedXML(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt28188Length48())
                    End If

                    Dim dsEncryptedPartialevalList As New DataSet
                    If IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt26638Length54()) Then
                        dsEncryptedPartialevalList = xmlDEncrypter.ReadEncryptedXML(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt26638Length54())
                    End If

                    If Me.ds.Tables(StringTable.DecodeStringAt27970Length26()).Rows.Count > 0 Then 'checks number of result from dataadapter
                        ' Selects only the script rows whose course matches strCID; the filter
                        ' text is built by joining two fixed pieces around the ID.
                        Dim rowdt As DataRow() = Me.ds.Tables(StringTable.DecodeStringAt27970Length26()).Select(StringTable.DecodeStringAt55656Length58() & strCID & StringTable.DecodeStringAt31546Length8())
                        Dim dtcourse As New DataTable

                        ' ImportRow copies values only into columns whose names match the source
                        ' table. These three names therefore decide which fields reach the combo.
                        dtcourse.Columns.Add(StringTable.ReadTextAt27176Len8())
                        dtcourse.Columns.Add(StringTable.ReadTextAt36396Len12())
                        dtcourse.Columns.Add(StringTable.DecodeStringAt34280Length16())

                        Dim rowclickedindex As Integer
                        ' Walks backwards, which reverses the display order compared with the
                        ' Select result.
                        For rowclickedindex = rowdt.Length - 1 To 0 Step -1
                            Dim isencryptioncomplete As Boolean = False
                            If dsEncryptedAnswerscriptList.Tables.Contains(StringTable.DecodeStringAt28196Length32()) Then
                                If dsEncryptedAnswerscriptList.Tables(StringTable.DecodeStringAt28196Length32()).Rows.Count > 0 Then
                                    Dim j As Int32
                                    ' Compares column 1 of each answer-script list entry with
                                    ' column 1 of the script row. The loop does not stop at the
                                    ' first match; a match only sets the flag.
                                    For j = 0 To dsEncryptedAnswerscriptList.Tables(StringTable.DecodeStringAt28196Length32()).Rows.Count - 1
                                        Dim tempentry As String = dsEncryptedAnswerscriptList.Tables(StringTable.DecodeStringAt28196Length32()).Rows(j).ItemArray(1).ToString()
                                        Dim tempCase As String = rowdt(rowclickedindex).ItemArray(1)
                                        If tempentry = tempCase Then
                                            isencryptioncomplete = True
                                        End If
                                    Next
                                End If
                            End If


                            If dsEncryptedPartialevalList.Tables.Contains(StringTable.DecodeStringAt2474Length18()) Then
                                If dsEncryptedPartialevalList.Tables(StringTable.DecodeStringAt2474Length18()).Rows.Count > 0 Then
                                    Dim j As Int32
                                    For j = 0 To dsEncryptedPartialevalList.Tables(StringTable.DecodeStringAt2474Length18()).Rows.Count - 1
                                        ' In the partial-evaluation list the script ID is in
                                        ' column 3, not column 1.
                                        Dim tempentry As String = dsEncryptedPartialevalList.Tables(StringTable.DecodeStringAt2474Length18()).Rows(j).ItemArray(3).ToString()
                                        Dim tempCase As String = rowdt(rowclickedindex).ItemArray(1)
                                        If tempentry = tempCase Then
                                            isencryptioncomplete = True
                                        End If
                                    Next
                                End If
                            End If


                            If Not isencryptioncomplete Then
                                dtcourse.ImportRow(rowdt(rowclickedindex))
                            End If
                        Next
                        ' The filtered table is copied into a new DataSet before binding, so the
                        ' combo does not depend on dtcourse.
                        Dim ds1 As New DataSet
                        ds1.Tables.Add(dtcourse.Copy())
                        Me.ddlAnswerScript.DataSource = ds1.Tables(0) 'bind records into Course dropdownlist
                        Me.ddlAnswerScript.DisplayMember = StringTable.ReadTextAt27176Len8() ' sets datamember to Course dropdownlist
                        Me.ddlAnswerScript.ValueMember = StringTable.ReadTextAt36396Len12() 'sets values to Course dropdownlist

                        ' If the course code remembered in Frmlogin.strCourseCode is a known
                        ' course and no scripts remain after filtering, the course selection goes
                        ' back to the placeholder. That raises ddlCourse_SelectedIndexChanged
                        ' again, which loads nothing for index 0.
                        Dim rowdr As DataRow() = Me.ds.Tables(StringTable.DecodeStringAt31526Length20()).Select(StringTable.DecodeStringAt49228Length24() & Frmlogin.strCourseCode & StringTable.ReadTextAt784Len2())

                        If rowdr.Length > 0 Then
                            If ds1.Tables(0).Rows.Count = 0 Then
                                Me.ddlCourse.SelectedIndex = 0
                            End If
                        End If
                    Else

                        ' Reached only when the course file has no script rows at all. Filtering
                        ' that leaves nothing still binds an empty table above.
                        Me.ddlAnswerScript.DataSource = Nothing  'sets datasource to Course dropdown
                        Me.ddlAnswerScript.Items.Clear()
                        Me.ddlAnswerScript.Items.Add(StringTable.ReadTextAt35216Len24()) 'adds default value to Course dropdown

                    End If
                End If
            Else
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt54270Length70() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When the course changes online, it queries the scripts for author, course and role, applies
    ''' the same exclusion as the offline path (in the original order), then looks for saved partial
    ''' work. Offline, the work is handed to FillAnswerScriptQuestionOffline.
    ''' </summary>
    Private Sub ddlCourse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlCourse.SelectedIndexChanged

        Try
            ' The failure dialog is modal, but execution carries on after it closes, whatever the
            ' connection state.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                My.Forms.frmConnectionFailure.ShowDialog()
            End If

            If Not Frmlogin.isOffline Then

                If ddlCourse.SelectedIndex > 0 Then

                    Me.ClsValuationuser.OpenConnection() 'Opens connection

                    Me.sqlcmd.Parameters.Clear() 'Clear the parameters
                    Me.sqlcmd.CommandType = CommandType.StoredProcedure 'set the command type as stored procedure
                    Me.sqlcmd.CommandText = StringTable.DecodeStringAt52350Length90() 'Set the stored procedure Name
                    Me.sqlcmd.Parameters.AddWithValue(StringTable.DecodeStringAt28264Length10(), strauthorid)
                    Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), Me.ddlCourse.SelectedValue.ToString.Trim)
                    Me.sqlcmd.Parameters.AddWithValue(StringTable.DecodeStringAt36454Length14(), Valuation.strroleid)
                    Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd 'passes value to SQLSDAquestion adapter
                    Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
                    ' Clears the script table so that Fill replaces the previous course's scripts
                    ' instead of adding to them.
                    If Me.ds.Tables.Contains(StringTable.DecodeStringAt27970Length26()) Then Me.ds.Tables(StringTable.DecodeStringAt27970Length26()).Clear()
                    Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt27970Length26())

                    Dim dsEncryptedAnswerscriptList As New DataSet
                    If IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt28188Length48()) Then
                        dsEncryptedAnswerscriptList = xmlDEncrypter.ReadEncryptedXML(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt28188Length48())
                    End If

                    Dim dsEncryptedPartialevalList As New DataSet
                    If IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt26638Length54()) Then
                        dsEncryptedPartialevalList = xmlDEncrypter.ReadEncryptedXML(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt26638Length54())
                    End If

                    If Me.ds.Tables(StringTable.DecodeStringAt27970Length26()).Rows.Count > 0 Then 'checks number of result from dataadapter
                        ' Select with no filter returns every row, since the procedure already
                        ' limited them to this course.
                        Dim rowdt As DataRow() = Me.ds.Tables(StringTable.DecodeStringAt27970Length26()).Select()
                        Dim dtcourse As New DataTable

                        ' Only two columns here, unlike the three columns on the offline path.
                        dtcourse.Columns.Add(StringTable.ReadTextAt27176Len8())
                        dtcourse.Columns.Add(StringTable.ReadTextAt36396Len12())

                        Dim rowclickedindex As Integer
                        ' A forward loop, so the online list keeps the procedure's order.
                        For rowclickedindex = 0 To rowdt.Length - 1
                            Dim isencryptioncomplete As Boolean = False
                            If dsEncryptedAnswerscriptList.Tables.Contains(StringTable.DecodeStringAt28196Length32()) Then
                                If dsEncryptedAnswerscriptList.Tables(StringTable.DecodeStringAt28196Length32()).Rows.Count > 0 Then
                                    Dim j As Int32
                                    For j = 0 To dsEncryptedAnswerscriptList.Tables(StringTable.DecodeStringAt28196Length32()).Rows.Count - 1
                                        Dim tempentry As String = dsEncryptedAnswerscriptList.Tables(StringTable.DecodeStringAt28196Length32()).Rows(j).ItemArray(1).ToString()
                                        Dim tempCase As String = rowdt(rowclickedindex).ItemArray(1)
                                        If tempentry = tempCase Then
                                            isencryptioncomplete = True
                                        End If
                                    Next
                                End If
                            End If


                            If dsEncryptedPartialevalList.Tables.Contains(StringTable.DecodeStringAt2474Length18()) Then
                                If dsEncryptedPartialevalList.Tables(StringTable.DecodeStringAt2474Length18()).Rows.Count > 0 Then
                                    Dim j As Int32
                                    For j = 0 To dsEncryptedPartialevalList.Tables(StringTable.DecodeStringAt2474Length18()).Rows.Count - 1
                                        Dim tempentry As String = dsEncryptedPartialevalList.Tables(StringTable.DecodeStringAt2474Length18()).Rows(j).ItemArray(3).ToString()
                                        Dim tempCase As String = rowdt(rowclickedindex).ItemArray(1)
                                        If tempentry = tempCase Then
                                            isencryptioncomplete = True
                                        End If
                                    Next
                                End If
                            End If


                            If Not isencryptioncomplete Then
                                dtcourse.ImportRow(rowdt(rowclickedindex))
                            End If
                        Next
                        Dim ds1 As New DataSet
                        ds1.Tables.Add(dtcourse.Copy())
                        ' The count is checked after filtering, so a course whose scripts are all
                        ' excluded shows the placeholder instead of an empty list.
                        If ds1.Tables(0).Rows.Count > 0 Then
                            Me.ddlAnswerScript.DataSource = ds1.Tables(0) 'bind records into Course dropdownlist
                            Me.ddlAnswerScript.DisplayMember = StringTable.ReadTextAt27176Len8() ' sets datamember to Course dropdownlist
                            Me.ddlAnswerScript.ValueMember = StringTable.ReadTextAt36396Len12() 'sets values to Course dropdownlist
                        Else

                            Me.ddlAnswerScript.DataSource = Nothing  'sets datasource to Course dropdown
                            Me.ddlAnswerScript.Items.Clear()
                            Me.ddlAnswerScript.Items.Add(StringTable.ReadTextAt35216Len24()) 'adds default value to Course dropdown
                        End If

                    End If
                    ' Looks first for a saved partial-evaluation file for this author and course.
                    ' Only if that finds nothing does it scan the folder for matching file names.
                    If Not PartialEvaluationDetails() Then
                        CheckSetPartialEvaluation()
                    End If
                Else
                    ' The placeholder course was chosen: hide the instruction panel and reset the
                    ' script list to its single placeholder item.
                    Me.Panel5.Visible = False
                    Me.ddlAnswerScript.DataSource = Nothing  'sets datasource to Course dropdown
                    Me.ddlAnswerScript.Items.Clear()
                    Me.ddlAnswerScript.Items.Add(StringTable.ReadTextAt35216Len24()) 'adds default value to Course dropdown

                End If
            Else
                FillAnswerScriptQuestionOffline(Me.ddlCourse.SelectedValue.ToString.Trim)
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt69246Length64() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Scans a folder under the application directory for files that match a pattern and carry a
    ''' marker in their name. Each matching name, with the folder, marker and extension removed and
    ''' trimmed, then two characters removed at index 20, is looked up as a prefix in
    ''' ddlAnswerScript. Every match updates the selection, so the last matching file wins. One
    ''' message then names the selected script.
    ''' </summary>
    Private Sub CheckSetPartialEvaluation()
        Try

            Dim isfoundpartialeval As Boolean = False
            Dim fpath As String = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt63192Len10()
            ' GetFiles throws if the folder does not exist. The Catch below logs it and no script
            ' is selected.
            Dim files As String() = IO.Directory.GetFiles(fpath, StringTable.ReadTextAt62916Len10())
            For Each Files1 As String In files
                If Files1.Contains(StringTable.ReadTextAt35020Len34()) Then
                    ' FindString returns the index of the first item starting with the text,
                    ' ignoring case, or -1. Remove(20, 2) needs at least 22 characters: a
                    ' 24-character stripped name keeps characters 0–19 and 22–23, while a shorter
                    ' name throws.
                    If ddlAnswerScript.FindString(Files1.Substring(Files1.LastIndexOf(StringTable.ReadTextAt5074Len2()) + 1).Replace(StringTable.ReadTextAt35020Len34(), "").Replace(StringTable.ReadTextAt62092Len8(), "").ToString.Trim.Remove(20, 2)) >= 0 Then

                        ' Setting SelectedIndex raises ddlAnswerScript_SelectedIndexChanged, which
                        ' shows the panel and loads details for that script.
                        ddlAnswerScript.SelectedIndex = ddlAnswerScript.FindString(Files1.Substring(Files1.LastIndexOf(StringTable.ReadTextAt5074Len2()) + 1).Replace(StringTable.ReadTextAt35020Len34(), "").Replace(StringTable.ReadTextAt62092Len8(), "").ToString.Trim.Remove(20, 2))
                        isfoundpartialeval = True
                    End If
                End If
            Next
            If isfoundpartialeval Then MsgBox(StringTable.DecodeStringAt61892Length34() & ddlAnswerScript.Text.ToString & StringTable.DecodeStringAt48518Length180(), MsgBoxStyle.Information, StringTable.ReadTextAt25814Len18())

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.ReadTextAt56870Len50() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs a stored procedure for one script and author over the writer connection. It returns
    ''' True when the procedure gives back at least one row, and False on no rows or any error. The
    ''' result is stored in a table named the same as the procedure.
    ''' </summary>
    Private Function UpdateEncryptedScript(ByVal strAnswerScriptID As String) As Boolean
        Dim isupdated As Boolean = False
        Try
            Me.ClsValuationuser.OpenWriterConnection()
            ' Set on the shared command, so every later query from this form also gets the
            ' 300-second timeout.
            Me.sqlcmd.CommandTimeout = 300
            Me.sqlcmd.Parameters.Clear()
            Me.sqlcmd.CommandType = CommandType.StoredProcedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt47402Length36()
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt36394Len14(), strAnswerScriptID)
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt45766Len18(), Frmlogin.authorid)
            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt47402Length36()) Then Me.ds.Tables(StringTable.DecodeStringAt47402Length36()).Clear()
            Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt47402Length36())
            If Not Me.ds.Tables(StringTable.DecodeStringAt47402Length36()).Rows.Count = 0 Then
                isupdated = True
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.ReadTextAt46522Len46() & ex.Message)
        End Try
        Return isupdated
    End Function
    ''' <summary>
    ''' Looks for this author's saved encrypted file for the selected course, builds a path from the
    ''' application folder, author ID and course ID, then decrypts it to a plain file, reads it and
    ''' deletes the plain copy. It returns True only when it selected a saved script and showed the
    ''' resume message. That tells the course handler to skip the folder scan.
    ''' </summary>
    Public Function PartialEvaluationDetails() As Boolean
        Dim isfileexists As Boolean = False
        Try

            Dim dsencryptedxml As New DataSet
            Dim filepath As String = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt52556Len36() & Frmlogin.authorid & StringTable.ReadTextAt1512Len2() & Me.ddlCourse.SelectedValue.ToString.Trim
            If IO.File.Exists(filepath & StringTable.ReadTextAt62092Len8()) Then
                Try
                    ' Decrypts to a second file next to the original. That file is read and then
                    ' deleted right away.
                    fileDecryptor.DecryptFile(filepath & StringTable.ReadTextAt62092Len8(), filepath & StringTable.ReadTextAt26684Len8(), StringTable.ReadTextAt202Len6())
                    dsencryptedxml.ReadXml(filepath & StringTable.ReadTextAt26684Len8())
                    IO.File.Delete(filepath & StringTable.ReadTextAt26684Len8())
                    If dsencryptedxml.Tables.Count > 0 Then

                        If dsencryptedxml.Tables(0).Rows.Count > 0 Then
                            ' The saved script ID is column 11 of the first row.
                            Dim strAnswerScriptID As String = dsencryptedxml.Tables(0).Rows(0).ItemArray(11)
                            Dim ifexists As Boolean = False
                            With Me.ddlAnswerScript
                                ' Same prefix rule as CheckSetPartialEvaluation: the ID needs at
                                ' least 22 characters for Remove(20, 2).
                                If .FindString(strAnswerScriptID.ToString.Trim.Remove(20, 2)) >= 0 Then
                                    .SelectedIndex = .FindString(strAnswerScriptID.ToString.Trim.Remove(20, 2))
                                    ifexists = True
                                End If
                            End With

                            ' And, unlike AndAlso, evaluates both sides, so UpdateEncryptedScript
                            ' runs even when the script was not found. If found and the procedure
                            ' returns no rows, the message is shown and True is returned. If it
                            ' returns a row, the selection goes back to the placeholder.
                            If Me.UpdateEncryptedScript(strAnswerScriptID) = False And ifexists = True Then
                                isfileexists = True
                                MsgBox(StringTable.DecodeStringAt61892Length34() & dsencryptedxml.Tables(0).Rows(0).ItemArray(0).ToString & StringTable.DecodeStringAt48518Length180(), MsgBoxStyle.Information, StringTable.ReadTextAt25814Len18())
                            Else
                                Me.ddlAnswerScript.SelectedIndex = 0
                            End If

                        End If

                    End If


                Catch ex As Exception
                    log.Error(Frmlogin.authorid & StringTable.DecodeStringAt51186Length114() & ex.Message)
                End Try
            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt48466Length52() & ex.Message)
        End Try
        Return isfileexists
    End Function
    ''' <summary>
    ''' Runs a scalar stored procedure for this author and course and returns its result. The
    ''' function has no declared return type, so it returns Object. status starts as the string form
    ''' of True and keeps that value if the query throws.
    ''' </summary>
    Public Function CheckAnswerScripitRequest(ByVal CourseID As String)
        Dim status As String = True
        Try
            Me.ClsValuationuser.OpenWriterConnection()
            Me.sqlcmd.Parameters.Clear()
            Me.sqlcmd.CommandType = CommandType.StoredProcedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt26844Length88()
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt86440Len18(), strauthorid)
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), CourseID)
            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            status = Me.sqlcmd.ExecuteScalar

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt24864Length58() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If
        End Try
        Return status
    End Function
    ''' <summary>
    ''' Reads two session settings from a parameterless stored procedure into strEnableSessionTime
    ''' and strsessiontime (first column of the first and second rows). If the query fails, both
    ''' stay empty and Btnstart_Click matches none of its branches.
    ''' </summary>
    Private Sub CheckStatus()
        Try
            strEnableSessionTime = String.Empty
            strsessiontime = String.Empty

            ' Clears any earlier result so that Fill does not add to stale rows.
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt64580Length32()) Then Me.ds.Tables(StringTable.DecodeStringAt64580Length32()).Clear()

            Me.ClsValuationuser.OpenWriterConnection()
            Me.sqlcmd.Parameters.Clear() 'Clears the parameter value
            Me.sqlcmd.CommandType = CommandType.StoredProcedure 'Sets the commandtype to stored procedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt66630Length86() 'Stored procedure name

            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt64580Length32())
            If Not Me.ds.Tables(StringTable.DecodeStringAt64580Length32()).Rows.Count = 0 Then
                strEnableSessionTime = Me.ds.Tables(StringTable.DecodeStringAt64580Length32()).Rows(0).ItemArray(0).ToString.Trim
                strsessiontime = Me.ds.Tables(StringTable.DecodeStringAt64580Length32()).Rows(1).ItemArray(0).ToString.Trim
            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt64578Length56() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the connection, chooses colour by default, registers the input filter, shows the
    ''' university name and loads courses from the database or from the file.
    ''' SetColourOrBitonalOption is called last because its offline branch reads the tables just
    ''' loaded.
    ''' </summary>
    Private Sub FrmValuation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        rbColor.Checked = True

        ' Paired with RemoveMessageFilter in FormClosed. Until then every input message in the
        ' application passes through PreFilterMessage.
        Application.AddMessageFilter(Me)
        Try
            lblUniversityName.Text = Valuation.strUniversityname
            PBMain.Visible = True

            If Not Frmlogin.isOffline Then
                Me.LoadCoursesFromDatabase()
            Else
                Me.LoadCoursesFromFile()

            End If
            SetColourOrBitonalOption()
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt89204Length38() & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Once both a real course and a real script are chosen, it shows the instruction panel, the
    ''' course name and the valuation time labels. Online it also loads the program, exam and author
    ''' details. Choosing either placeholder hides the panel again.
    ''' </summary>
    Private Sub ddlAnswerScript_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlAnswerScript.SelectedIndexChanged
        Try
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                My.Forms.frmConnectionFailure.ShowDialog()
            End If
            If Me.ddlCourse.SelectedIndex > 0 And Me.ddlAnswerScript.SelectedIndex > 0 Then
                Panel5.Visible = True
                lblUniversityName.Visible = True
                Btnstart.Visible = True
                lblcoursename.Text = Me.ddlCourse.Text.Trim()
                lblminvaluationtime.Text = StringTable.DecodeStringAt44416Length50() & Valuation.intMinValuationtime.ToString()
                lblmaxvaluationtime.Text = StringTable.DecodeStringAt43100Length68()
                If Not Frmlogin.isOffline Then
                    ' These three run one after another on the shared command. Each opens the
                    ' connection and closes it in its Finally block before the next one starts.
                    Me.LoadProgramDetails()
                    Me.LoadProgramName()
                    Me.LoadAuthorDetails()
                End If


            Else
                ' general instruction panel enable false
                Panel5.Visible = False
                PBMain.Visible = True
            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt41692Length76() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a name by script ID and course and shows the first column of the first row in
    ''' lblexamname. With no rows the label keeps its previous text.
    ''' </summary>
    Protected Sub LoadProgramName()

        Try
            Me.ClsValuationuser.OpenConnection()
            Me.sqlcmd.Parameters.Clear()
            Me.sqlcmd.CommandType = CommandType.StoredProcedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt40204Length60()
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), Me.ddlAnswerScript.SelectedValue.ToString.Trim)
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), Me.ddlCourse.SelectedValue.ToString.Trim)
            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt38678Length16()) Then Me.ds.Tables(StringTable.DecodeStringAt38678Length16()).Clear()
            Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt38678Length16())
            If Not Me.ds.Tables(StringTable.DecodeStringAt38678Length16()).Rows.Count = 0 Then
                Me.lblexamname.Text = Me.ds.Tables(StringTable.DecodeStringAt38678Length16()).Rows(0).ItemArray(0).ToString.Trim
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt82572Length32() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Looks up the author's name and contact number for the course and adds a fixed prefix to
    ''' each. With no rows, both labels get fixed fallback texts instead.
    ''' </summary>
    Protected Sub LoadAuthorDetails()

        Try
            Me.ClsValuationuser.OpenConnection()
            Me.sqlcmd.Parameters.Clear()
            Me.sqlcmd.CommandType = CommandType.StoredProcedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt37016Length102()
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), Me.ddlCourse.SelectedValue.ToString.Trim)
            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt612Length14()) Then Me.ds.Tables(StringTable.DecodeStringAt612Length14()).Clear()
            Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt612Length14())
            If Not Me.ds.Tables(StringTable.DecodeStringAt612Length14()).Rows.Count = 0 Then
                Me.lblauthorname.Text = StringTable.DecodeStringAt77456Length28() & Me.ds.Tables(StringTable.DecodeStringAt612Length14()).Rows(0).ItemArray(0).ToString.Trim
                Me.lblcontactnumber.Text = StringTable.DecodeStringAt32092Length32() & Me.ds.Tables(StringTable.DecodeStringAt612Length14()).Rows(0).ItemArray(1).ToString.Trim
            Else
                Me.lblauthorname.Text = StringTable.DecodeStringAt77456Length34()
                Me.lblcontactnumber.Text = StringTable.DecodeStringAt32092Length38()

            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt31310Length60() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Looks up by script ID alone and shows the first column of the first row in lblprogramname.
    ''' With no rows the label keeps its previous text.
    ''' </summary>
    Protected Sub LoadProgramDetails()

        Try
            Me.ClsValuationuser.OpenConnection()
            Me.sqlcmd.Parameters.Clear()
            Me.sqlcmd.CommandType = CommandType.StoredProcedure
            Me.sqlcmd.CommandText = StringTable.DecodeStringAt74706Length66()
            Me.sqlcmd.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), Me.ddlAnswerScript.SelectedValue.ToString.Trim)
            Me.SQLSDAAsalaid.SelectCommand = Me.sqlcmd
            Me.sqlcmd.Connection = Me.ClsValuationuser.sqlcon
            If Me.ds.Tables.Contains(StringTable.DecodeStringAt73242Length16()) Then Me.ds.Tables(StringTable.DecodeStringAt73242Length16()).Clear()
            Me.SQLSDAAsalaid.Fill(Me.ds, StringTable.DecodeStringAt73242Length16())
            If Not Me.ds.Tables(StringTable.DecodeStringAt73242Length16()).Rows.Count = 0 Then
                Me.lblprogramname.Text = Me.ds.Tables(StringTable.DecodeStringAt73242Length16()).Rows(0).ItemArray(0).ToString.Trim
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt28060Length38() & ex.Message)
        Finally

            ' Closes the connection. 
            If Me.ClsValuationuser.sqlcon.State = ConnectionState.Open Then
                Me.ClsValuationuser.CloseConnection()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Starts valuation of the chosen script. It records whether this is the last script, checks
    ''' the connection, checks the script against a local XML file when offline, and then opens the
    ''' valuation screen chosen by CheckStatus, hiding the parent form.
    ''' </summary>
    Private Sub Btnstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnstart.Click

        Try
            Dim answerScriptCount As Integer = ddlAnswerScript.Items.Count
            ' The list holds the placeholder plus the scripts, so a count of 2 means exactly one
            ' script is left.
            If answerScriptCount = 2 Then
                Frmlogin.isLastAScript = StringTable.ReadTextAt1378Len2()
            Else
                Frmlogin.isLastAScript = StringTable.ReadTextAt10Len2()
            End If
            ' If online with no network, a new FrmValuation is opened inside the parent page and
            ' this click stops. This form is not closed.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                My.Forms.frmConnectionFailure.ShowDialog()
                Dim objFrmvaluation As New FrmValuation
                objFrmvaluation.MdiParent = My.Forms.FrmDVSParentPage
                objFrmvaluation.WindowState = Windows.Forms.FormWindowState.Maximized
                My.Forms.FrmDVSParentPage.PBfrm.Controls.Add(objFrmvaluation)
                objFrmvaluation.Show()
                Exit Sub
            End If

            If Frmlogin.isOffline Then
                ' The script ID is the first 20 characters of the selected value. A shorter value
                ' throws, and the exception is logged by the outer Catch.
                Dim strencscriptID As String = Me.ddlAnswerScript.SelectedValue.ToString.Substring(0, 20)
                Dim fpath As String = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt47764Length56()

                If (IO.File.Exists(fpath)) Then
                    Dim dsvalid As New DataSet
                    dsvalid.ReadXml(fpath)
                    If dsvalid.Tables.Contains(StringTable.DecodeStringAt85856Length38()) Then
                        ' The selected script must have a row in this file whose column 1 equals
                        ' the ReadTextAt1378Len2 text; otherwise the message is shown and nothing
                        ' opens. If the file or the table is missing, this check is skipped.
                        Dim rowdrADetils As DataRow() = dsvalid.Tables(StringTable.DecodeStringAt85856Length38()).Select(StringTable.DecodeStringAt68580Length12() & strencscriptID & StringTable.ReadTextAt784Len2())
                        If Not rowdrADetils.Length = 0 Then
                            If Not rowdrADetils(0).ItemArray(1).ToString = StringTable.ReadTextAt1378Len2() Then
                                MessageBox.Show(StringTable.DecodeStringAt23458Length112(), StringTable.ReadTextAt25814Len18())
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show(StringTable.DecodeStringAt23458Length112(), StringTable.ReadTextAt25814Len18())
                            Exit Sub
                        End If
                    End If
                End If

            End If

            ' Only the setting is upper-cased before it is compared with the fixed text.
            If UCase(Valuation.strLoadAnswerScripts) = StringTable.ReadTextAt1378Len2() Then
                strASALID = Me.ddlAnswerScript.SelectedValue.ToString.Trim
                Dim IStrEncryptedAnswerScriptID As String = strASALID.Substring(0, 20)
                Frmlogin.strCourseCode = Me.ddlCourse.SelectedValue.ToString.Trim()
                My.Forms.FrmDVSParentPage.TSessionTime.Enabled = False
                My.Forms.FrmDVSParentPage.BtnAllocation.Enabled = False
                My.Forms.FrmDVSParentPage.BtnProfile.Enabled = False
                My.Forms.FrmDVSParentPage.BtnStartValuation.Enabled = False
                My.Forms.FrmDVSParentPage.BtnSummary.Enabled = False
                My.Forms.FrmDVSParentPage.PBHome.Enabled = False
                ' 0 for colour and 1 for black, passed on to the valuation screen. It stays 0 if
                ' neither option is checked.
                Dim intcolor As Integer
                If rbColor.Checked Then
                    intcolor = 0
                ElseIf rbBlack.Checked Then
                    intcolor = 1
                End If
                ' Must run before the branches below, because it refills the two session fields
                ' they compare.
                Me.CheckStatus()
                ' Enable setting ReadTextAt1378Len2 opens FrmValuationNavigation, whatever the
                ' session value. Setting ReadTextAt10Len2 with session ReadTextAt10Len2 opens
                ' FrmValuationScreen. Setting ReadTextAt10Len2 with session ReadTextAt1378Len2
                ' opens FrmValuationScreenThread and also sets Frmlogin.strEnableSession. Any
                ' other pair opens no screen.
                If strEnableSessionTime = StringTable.ReadTextAt1378Len2() Then
                    Dim FVN As New FrmValuationNavigation(IStrEncryptedAnswerScriptID, Me.ddlCourse.SelectedValue.ToString.Trim, Me.ddlCourse.Text.Trim, StringTable.ReadTextAt78Len2(), strASALID, intcolor) 'ValuationScreen
                    FVN.WindowState = FormWindowState.Maximized
                    FVN.Show()
                    My.Forms.FrmDVSParentPage.Hide()
                ElseIf strEnableSessionTime = StringTable.ReadTextAt10Len2() And strsessiontime = StringTable.ReadTextAt10Len2() Then
                    Dim FVS As New FrmValuationScreen(IStrEncryptedAnswerScriptID, Me.ddlCourse.SelectedValue.ToString.Trim, Me.ddlCourse.Text.Trim, StringTable.ReadTextAt78Len2(), strASALID, intcolor) 'ValuationScreen
                    FVS.WindowState = FormWindowState.Maximized
                    FVS.Show()
                    My.Forms.FrmDVSParentPage.Hide()
                ElseIf strEnableSessionTime = StringTable.ReadTextAt10Len2() And strsessiontime = StringTable.ReadTextAt1378Len2() Then
                    Frmlogin.strEnableSession = StringTable.ReadTextAt10Len2()
                    Dim FVS As New FrmValuationScreenThread(IStrEncryptedAnswerScriptID, Me.ddlCourse.SelectedValue.ToString.Trim, Me.ddlCourse.Text.Trim, StringTable.ReadTextAt78Len2(), strASALID, intcolor) 'ValuationScreen
                    FVS.WindowState = FormWindowState.Maximized
                    FVS.Show()
                    My.Forms.FrmDVSParentPage.Hide()
                End If

            Else
                MessageBox.Show(StringTable.DecodeStringAt65282Length140(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid & StringTable.DecodeStringAt17590Length36() & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When the form opens with a remembered course code that is in the course table, it selects
    ''' that course and then the first real script. Setting SelectedValue raises the course handler,
    ''' which fills the script list before index 1 is set. If there is no script or no course table,
    ''' the exception is ignored.
    ''' </summary>
    Private Sub FrmValuation_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Dim rowdt As DataRow() = Me.ds.Tables(StringTable.DecodeStringAt31526Length20()).Select(StringTable.DecodeStringAt49228Length24() & Frmlogin.strCourseCode & StringTable.ReadTextAt784Len2())

            If rowdt.Length > 0 Then
                Me.ddlCourse.SelectedValue = Frmlogin.strCourseCode
                Me.ddlAnswerScript.SelectedIndex = 1
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Unregisters the input filter added in Load, so the closed form no longer sees the
    ''' application's messages.
    ''' </summary>
    Private Sub FrmValuation_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Application.RemoveMessageFilter(Me)
    End Sub

End Class
