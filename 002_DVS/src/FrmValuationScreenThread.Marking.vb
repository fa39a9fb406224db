' Implements the marking side of the valuation screen: logging out while saving the examiner's
' mark rows to an encrypted file, showing answer-key and question-paper documents when tabs
' change, a running clock kept in three labels, recording an answer-script download through a
' stored procedure, and the continue step that turns the mark boxes into rows. On continue,
' ValidateAndContinue checks the page count and the GraphTable, has validatetxtmark check each
' filled box, and then calls BuildValuationRows. BuildValuationRows restarts the clock, makes sure
' the tables have columns, clears them, and then fills ImportedTable, _rulesTable and
' _markDetailsTable from the text boxes in PBmarkdetails. It finally totals the marks into
' lblObtainedmark. The shared _command, the three tables and ResultTable are state that these
' methods share with the rest of the form.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Security.AccessControl
Imports System.Threading
Imports System.ComponentModel
Imports log4net
Imports System.Security.Cryptography
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits Form

    ''' <summary>
    ''' Shared by every instance of the form; SaveAnswerScriptDownload passes it as one of the
    ''' stored procedure's parameters.
    ''' </summary>
    Private Shared _elapsedText As Object

#Region "toolkit remove confirmation"
    ''' <summary>
    ''' Only the OK answer acts. Online, the lock entry and connection are released; offline, the
    ''' application is told to exit. In both branches execution then goes on to save the mark rows
    ''' and remove a second file.
    ''' </summary>
    Private Sub LogOut()
        _closeResult = MessageBox.Show(StringTable.ReadTextAt82156Len118(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        ' DialogResult.OK has the value 1, so Cancel or closing the box leaves the session
        ' untouched.
        If _closeResult = 1 Then
            PBPage.Controls.Clear()
            Try
                If Not Frmlogin.isOffline Then
                    ' The lock row and file cleanup go through the open connection, so
                    ' CloseConnection comes after them and the login form is closed last.
                    Database.DeleteEntryFromLockingTable(Frmlogin.authorid)
                    Database.deletefiles("")
                    Database.CloseConnection()
                    CloseLoginForm()
                Else
                    Application.Exit()
                End If
                Dim p As String
                ' p is a stem made of the base directory, a fixed folder part, the author id, a
                ' separator and the course id; one suffix names the plain XML and another the
                ' encrypted file.
                If ImportedTable.Rows.Count > 0 Then
                    p = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt52556Len36() & Frmlogin.authorid & StringTable.ReadTextAt1512Len2() & strcourseid

                    ImportedTable.WriteXml(p & StringTable.ReadTextAt26684Len8())
                    ' Keeps the bytes of the previous encrypted file in memory so they can be
                    ' written back if encryption fails.
                    Dim prevEncrypted As Byte() = Nothing
                    Try
                        ' The old encrypted file is removed first so that EncryptFile writes a
                        ' fresh one in its place. It is written back if encryption fails.
                        If File.Exists(p & StringTable.ReadTextAt62092Len8()) Then
                            prevEncrypted = File.ReadAllBytes(p & StringTable.ReadTextAt62092Len8())
                            File.Delete(p & StringTable.ReadTextAt62092Len8())
                        End If
                    Catch ex As Exception
                        ' If reading or deleting the old file fails, prevEncrypted may stay
                        ' Nothing, but encryption is still attempted.
                        _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt61630Len68() & ex.Message)
                    End Try

                    Try
                        ' The plain XML is deleted whether or not encryption succeeds, so no
                        ' unencrypted copy is left on disk. If encryption fails, the marks from
                        ' this session are not kept, and the previous encrypted file is restored.
                        EncDecFIles.CryptoHelp.EncryptFile(p & StringTable.ReadTextAt26684Len8(), p & StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
                        File.Delete(p & StringTable.ReadTextAt26684Len8())
                    Catch ex As Exception
                        _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt27348Len98() & ex.Message)
                        Try
                            ' The old file is restored only when one existed before; otherwise a
                            ' failed encryption leaves no encrypted file for this author and
                            ' course.
                            If prevEncrypted IsNot Nothing Then File.WriteAllBytes(p & StringTable.ReadTextAt62092Len8(), prevEncrypted)
                            File.Delete(p & StringTable.ReadTextAt26684Len8())
                        Catch ex1 As Exception
                            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt27348Len98() & ex.Message)
                        End Try
                    End Try

                End If
                ' This step has its own Try, so a failure to delete this second file is logged
                ' without reaching the outer handler. It runs even when there were no mark rows to
                ' save.
                Try
                    Dim age As String
                    age = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt86784Len44() & Frmlogin.authorid & StringTable.ReadTextAt1512Len2() & strcourseid
                    If File.Exists(age & StringTable.ReadTextAt62092Len8()) Then
                        File.Delete(age & StringTable.ReadTextAt62092Len8())
                    End If
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt60064Len110() & ex.Message)
                End Try

            Catch ex As Exception
                ' A failure in the database calls or in WriteXml lands here and skips every file
                ' step after it.
                _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt65716Len34() & ex.Message)
            End Try
        End If
    End Sub

    Private Sub OnLogOutClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LogOut()
    End Sub
#End Region

#Region "CLOSE EVENT"

    Private Sub CloseLoginForm()
        Frmlogin.Close()
    End Sub


#End Region

#Region "Click Event"

    ''' <summary>
    ''' Moves keyboard focus back to the page box.
    ''' </summary>
    Private Sub FocusPage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PBPage.Focus()
    End Sub
#End Region

#Region "Marks calculation"

    ''' <summary>
    ''' A new answer-key form is built on each call, but it is shown only when no open form has the
    ''' fixed title. Otherwise the open one is activated and restored if it is minimised.
    ''' </summary>
    Private Sub OpenTotalAnswerKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmAddAnswerKey As FrmTotalAnswerKey
        frmAddAnswerKey = New FrmTotalAnswerKey(strQPID, strcoursename)
        Dim answerkeyform As Boolean
        answerkeyform = False
        For Each frm As Form In My.Application.OpenForms
            If frm.Text = StringTable.ReadTextAt88076Len20() Then
                frm.Activate()
                If (frm.WindowState = FormWindowState.Minimized) Then
                    frm.WindowState = FormWindowState.Normal
                End If
                answerkeyform = True
                Exit For
            Else
                ' Resetting the flag here does no harm, because Exit For ends the loop as soon as
                ' a match is found.
                answerkeyform = False
            End If
        Next
        If answerkeyform = False Then
            frmAddAnswerKey.Show()
        End If
    End Sub

#End Region

#Region "Tab control handling for moving to the next tab"

    ''' <summary>
    ''' Tab 1 shows the answer key in AxAcroPDF1. Tab 2 shows the question paper in AxAcroPDF2, or
    ''' hands another file to OpenFile. Tab 3 is refused when the drawing-sheet setting matches a
    ''' fixed value.
    ''' </summary>
    Private Sub OnTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim file As System.IO.FileInfo
        Dim fileSize As Long
        If TBQuesAns.SelectedIndex = 1 Then
            strflag = StringTable.ReadTextAt90Len2()
            Try
                If Not Frmlogin.isOffline Then
                    ' Online, the path comes through AnswerFile after getAnswerFile. Offline, it
                    ' is built from the base directory, the course folder and the question paper
                    ' id.
                    getAnswerFile()
                Else
                    AnswerFile = AppDomain.CurrentDomain.BaseDirectory & _courseFolder & StringTable.ReadTextAt79318Len8() & strQPID & StringTable.ReadTextAt79092Len8()
                End If
                If IO.File.Exists(AnswerFile) Then
                    file = New System.IO.FileInfo(AnswerFile)
                    fileSize = file.Length
                    ' A file of 0 or 1 byte falls through with no message, and the label and
                    ' viewer stay as they were.
                    If fileSize > 1 Then
                        lblcoursename.Text = StringTable.ReadTextAt33116Len14()
                        AxAcroPDF1.Visible = True
                        ' src is set only the first time, so later visits to the tab keep the
                        ' document already loaded.
                        If AxAcroPDF1.src Is Nothing Then
                            AxAcroPDF1.src = AnswerFile
                        End If
                        AxAcroPDF1.setShowToolbar(False)
                    End If
                Else
                    lblcoursename.Text = ""
                    MessageBox.Show(StringTable.ReadTextAt87620Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    AxAcroPDF1.Visible = False
                End If
            Catch ex As Exception
                ' On an exception the label is hidden rather than cleared, so it stays hidden
                ' until other code shows it again.
                lblcoursename.Visible = False
                MessageBox.Show(StringTable.ReadTextAt87620Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                AxAcroPDF1.Visible = False
            End Try
        ElseIf TBQuesAns.SelectedIndex = 2 Then
            If Not Frmlogin.isOffline Then
                getQuestionpaper()
            Else
                outfile = AppDomain.CurrentDomain.BaseDirectory & _courseFolder & StringTable.ReadTextAt78788Len20() & strQPID
            End If
            ' Dir with FileAttribute.Hidden also matches hidden files and returns an empty string
            ' when none match. Two suffixes are tried in turn.
            If Dir(outfile & StringTable.ReadTextAt79560Len8(), FileAttribute.Hidden) <> "" Then
                If Not outfile Is Nothing Then

                    lblcoursename.Text = StringTable.ReadTextAt33116Len14()
                    AxAcroPDF2.Visible = True
                    AxAcroPDF2.src = outfile & StringTable.ReadTextAt79560Len8()
                    AxAcroPDF2.setShowToolbar(False)
                Else
                    lblcoursename.Text = ""
                    MessageBox.Show(StringTable.ReadTextAt82692Len54(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    AxAcroPDF2.Visible = False
                End If
            ElseIf Dir(outfile & StringTable.ReadTextAt72302Len8(), FileAttribute.Hidden) <> "" Then
                AxAcroPDF1.Visible = False
                OpenFile(outfile & StringTable.ReadTextAt72302Len8())

                ' Switching back to the first tab leaves the screen there; if this handler runs
                ' again for index 0, none of its branches act.
                TBQuesAns.SelectedIndex = 0
            Else
                AxAcroPDF1.Visible = False
                MessageBox.Show(StringTable.ReadTextAt82692Len54(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf TBQuesAns.SelectedIndex = 3 And UCase(Valuation.strDrawingsheetsAllowed) = StringTable.ReadTextAt10Len2() Then
            TBQuesAns.SelectedIndex = 0
            MsgBox(StringTable.ReadTextAt78472Len82(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
        End If
    End Sub

#End Region

#Region "download the imges"

    ''' <summary>
    ''' The image connection is opened only to read its DataSource (server name) and is closed
    ''' again. The record is then written over the writer connection, and the scalar result becomes
    ''' Frmlogin.intAnswerscriptDownloadId. On failure the error is logged and that id keeps its old
    ''' value.
    ''' </summary>
    Private Sub SaveAnswerScriptDownload()
        Try
            _imageValuation.OpenImageConnectionThread(PaperName)
            Dim dataSource As String = _imageValuation.sqlconImage.DataSource
            _imageValuation.CloseImageConnection()
            Database.OpenWriterConnection()
            ' _command is shared and reused, so parameters left by an earlier call must be cleared
            ' before this one's eight are added.
            _command.Parameters.Clear()
            ' CommandTimeout is in seconds, so the procedure gets five minutes.
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt75374Len86()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt36394Len14(), QuestionId)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt7948Len14(), Frmlogin.authorid)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt14180Len30(), _elapsedText)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt73046Len42(), PageCount)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt72052Len18(), dataSource)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt71822Len28(), NetworkStatus.strIPAdress)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt71164Len20(), VersionInfo.VersionNo)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt85506Len12(), Frmlogin.strMACID)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            Frmlogin.intAnswerscriptDownloadId = _command.ExecuteScalar
            Database.CloseConnection()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt70470Len68() & ex.Message)
        End Try

    End Sub

#End Region

#Region "Timer "

    ''' <summary>
    ''' Adds one second to a clock held as text in three labels, with carries. A value that becomes
    ''' one digit gets the fixed prefix: "04" gives Ticcount 5 and becomes prefix plus "5". A
    ''' two-digit value is written plainly: "09" becomes "10". When the label already equals the
    ''' fixed rollover value, minutes are carried.
    ''' </summary>
    Private Sub OnClockTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i, Ticcount As Integer
        Ticcount = CInt(lblseconds.Text.Trim()) + 1
        ' Single-digit results are handled first, so the rollover comparison below is only reached
        ' once the next value has two digits.
        If Ticcount.ToString().Length = 1 Then
            lblseconds.Text = StringTable.ReadTextAt2000Len2() & (CInt(lblseconds.Text.Trim()) + 1).ToString()
        ElseIf lblseconds.Text = StringTable.ReadTextAt14516Len4() Then

            i = CInt(lblminutes.Text.Trim()) + 1
            If i.ToString().Length = 1 Then
                lblminutes.Text = StringTable.ReadTextAt2000Len2() & (CInt(lblminutes.Text.Trim()) + 1).ToString()
            ElseIf lblminutes.Text = StringTable.ReadTextAt14516Len4() Then
                ' Hours have no rollover: "09" becomes "10", and values of three digits or more
                ' are written as they are.
                i = CInt(lblhours.Text.Trim()) + 1
                If i.ToString().Length = 1 Then
                    lblhours.Text = StringTable.ReadTextAt2000Len2() & (CInt(lblhours.Text.Trim()) + 1).ToString()
                Else
                    lblhours.Text = i.ToString()
                End If
                ' The reset value is parsed and written back with ToString("00"), so the label
                ' always ends with two digits.
                lblminutes.Text = StringTable.ReadTextAt2000Len2()
                lblminutes.Text = CInt(lblminutes.Text.Trim()).ToString("00")
            Else
                lblminutes.Text = (CInt(lblminutes.Text.Trim()) + 1).ToString()
            End If
            lblseconds.Text = StringTable.ReadTextAt2000Len2()
            lblseconds.Text = CInt(lblseconds.Text.Trim()).ToString("00")

        Else
            lblseconds.Text = (CInt(lblseconds.Text.Trim()) + 1).ToString
        End If
    End Sub

#End Region

#Region "Continue button code for marking "
    ''' <summary>
    ''' Continue is blocked in three cases: a long script (75 or more pages) whose second page has
    ''' not been shown, GraphTable rows that match a fixed filter, and failing annotation checks.
    ''' After that, the number of mark rows must match the question count before the rows are built.
    ''' </summary>
    Private Sub ValidateAndContinue(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As DataRow()
        If PageCount >= 75 Then
            If Not _isSecondPageShown Then
                MsgBox(StringTable.ReadTextAt68818Len68() & PageCount.ToString() & StringTable.ReadTextAt67276Len44(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                Exit Sub
            End If

        End If

        If GraphTable.Rows.Count > 0 Then
            Dim questionsfilter As String
            questionsfilter = String.Empty
            result = GraphTable.Select(StringTable.ReadTextAt66196Len24())
            If result.Length <> 0 Then
                For i = 0 To result.Length - 1
                    ' Each matching row's value is followed by a fixed separator; Substring then
                    ' cuts only the final character of the list before it is shown.
                    questionsfilter += result(i)(StringTable.ReadTextAt73860Len20()) + StringTable.ReadTextAt230Len4()
                Next
                MsgBox(StringTable.ReadTextAt65458Len68() & questionsfilter.Substring(0, questionsfilter.Length - 1), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                Exit Sub
            End If
        End If
        ' Runs before the annotation check, so boxes that fail validatetxtmark are already cleared
        ' when the rows are counted and built.
        Call ValidateMarkTextBoxes()
        If CheckforAnnotationRequiredinAllPages() Then

            ' The connection dialog is modal and only for online sessions; the code then continues
            ' whatever the outcome.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                frmConnectionFailure.ShowDialog()
            End If
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim noofquestioninserted As Integer
                noofquestioninserted = 0
                noofquestioninserted = ImportedTable.Rows.Count
                ' The label's count must equal the rows already in ImportedTable.
                ' BuildValuationRows, which clears and refills that table, runs only after this
                ' check passes.
                If CInt(Lbtntotalquestioncount.Text.Trim()) = noofquestioninserted Then
                    If UCase(Valuation.strCheckforNAMandatory) = StringTable.ReadTextAt1378Len2() Then
                        ' The confirmation flags and counter are reset before each check, so an
                        ' answer given on an earlier attempt does not carry over.
                        _naConfirmed = False
                        If Not CheckMandatoryNaQuestions() Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                    If UCase(Valuation.strCheckAllQuestionMarkedNA) = StringTable.ReadTextAt1378Len2() Then
                        _allNaConfirmed = False
                        _naCount = 0
                        If Not CheckAllQuestionsMarkedNa() Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                    BuildValuationRows()
                    TBValaution.SelectedIndex = 1

                Else
                    ' A count mismatch restarts the valuation clock and warns the user instead of
                    ' building rows.
                    TValuationtime.Enabled = True
                    MessageBox.Show(StringTable.ReadTextAt44834Len200(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch ex As Exception
                _logger.Error(Frmlogin.authorid & StringTable.ReadBlobText_74378_34() & ex.Message)
            End Try
            ' These steps also run after a mismatch or a logged exception; the early exits above
            ' reset the cursor themselves.
            LoadTreeIndex()
            PBmarkdetails.Focus()
            Me.Cursor = Cursors.Default
        End If

    End Sub

#End Region

#Region "Method to Crete the infation of Examiner Details Table"

    ''' <summary>
    ''' Replaces _markDetailsTable with a new, empty table on each call. It has eleven columns: all
    ''' hold text by default except the last, whose type comes from Type.GetType on a stored name.
    ''' The second column is the primary key, so adding two rows with the same answer key throws a
    ''' ConstraintException.
    ''' </summary>
    Protected Sub BuildMarkTableSchema()
        _markDetailsTable = New DataTable(StringTable.ReadTextAt2650Len10())

        _column = New DataColumn


        _column.ColumnName = StringTable.ReadTextAt27176Len8()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt8464Len6()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt47274Len14()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt47152Len24()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt19266Len20()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt1352Len22()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt30532Len16()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt18750Len30()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt18184Len20()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt7150Len12()
        _markDetailsTable.Columns.Add(_column)

        _column = New DataColumn
        _column.ColumnName = StringTable.ReadTextAt43668Len22()
        _column.DataType = System.Type.GetType(StringTable.ReadTextAt19424Len30())
        _markDetailsTable.Columns.Add(_column)


        ' The single-element key array makes the answer-key column alone the primary key.
        Dim key(0) As DataColumn
        key(0) = _markDetailsTable.Columns(StringTable.ReadTextAt8464Len6())
        _markDetailsTable.PrimaryKey = key

    End Sub

#End Region

#Region " Method to check the Data Validation For Mark Textboxes"

    ''' <summary>
    ''' The second control of PBmarkdetails must be a TableLayoutPanel; otherwise the cast throws
    ''' and only a log entry is made. Only children whose runtime type name equals the fixed name
    ''' are treated as mark boxes, and empty boxes are not checked.
    ''' </summary>
    Private Sub ValidateMarkTextBoxes()
        Dim tlMarkallocationpanel As TableLayoutPanel
        Dim i As Integer
        Try
            tlMarkallocationpanel = CType(PBmarkdetails.Controls(1), TableLayoutPanel)
            For i = 0 To tlMarkallocationpanel.Controls.Count - 1
                Dim txtbox As TextBox
                If tlMarkallocationpanel.Controls.Item(i).GetType().Name = StringTable.ReadTextAt4244Len14() Then
                    txtbox = tlMarkallocationpanel.Controls.Item(i)
                    If Not txtbox.Text = "" Then
                        validatetxtmark(txtbox)
                    End If
                End If
            Next

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt39964Len50() & ex.Message)
        End Try
    End Sub

#End Region

#Region " Marks calculation"

    ''' <summary>
    ''' Order matters: the clock is restarted, the columns are ensured and the old tables are
    ''' rebuilt or cleared before any box is read. The build then fills the tables from the boxes
    ''' and finishes with the total. Any exception, such as a malformed AccessibleName or a
    ''' duplicate key, stops the build at that box; rows added so far stay, and the total is not
    ''' updated.
    ''' </summary>
    Private Sub BuildValuationRows()
        Dim intColumncount As Integer
        Dim tlMarkallocationpanel As TableLayoutPanel
        Dim answerkeys As String()
        Dim marks As String()
        Try
            Call ValuationtimerStopwatchRestart()
            Call dtExaminerMarkDetailsinflation()
            Call BuildMarkTableSchema()
            ImportedTable.Rows.Clear()
            _rulesTable.Rows.Clear()
            _markDetailsTable.Rows.Clear()
            tlMarkallocationpanel = CType(PBmarkdetails.Controls(1), TableLayoutPanel)
            For intColumncount = 0 To tlMarkallocationpanel.Controls.Count - 1
                Dim txtbox As TextBox
                If tlMarkallocationpanel.Controls.Item(intColumncount).GetType().Name = StringTable.ReadTextAt4244Len14() Then
                    txtbox = CType(tlMarkallocationpanel.Controls.Item(intColumncount), TextBox)
                    If Not txtbox.Text = "" Then

                        ' AccessibleName has the form key*a@b@c. For "Q1*x@y@z", answerkeys is
                        ' {"Q1","x@y@z"} and marks is {"x","y","z"}. A name without '*' or with
                        ' fewer than three '@' parts throws IndexOutOfRangeException.
                        answerkeys = txtbox.AccessibleName.Split("*"c)
                        marks = answerkeys(1).Split("@"c)
                        ' ImportedTable was just cleared, so ResultTable is emptied at the first
                        ' filled box; the check at 505 also repeats it for every box until then.
                        If ImportedTable.Rows.Count = 0 Then
                            Deleterowsfromtable()
                        End If
                        _answerRow = ImportedTable.NewRow
                        _answerRow.Item(StringTable.ReadTextAt27176Len8()) = strasid
                        _answerRow.Item(StringTable.ReadTextAt8464Len6()) = answerkeys(0).Trim()
                        _answerRow.Item(StringTable.ReadTextAt47274Len14()) = txtbox.Name.TrimStart()
                        _answerRow.Item(StringTable.ReadTextAt47152Len24()) = txtbox.Text
                        _answerRow.Item(StringTable.ReadTextAt19266Len20()) = marks(1).Trim()
                        _answerRow.Item(StringTable.ReadTextAt1352Len22()) = StringTable.ReadTextAt18Len2()
                        _answerRow.Item(StringTable.ReadTextAt30532Len16()) = Frmlogin.authorid
                        ' The fixed not-attempted entry is stored as 0.0 in the mark column, while
                        ' the column above keeps the box's raw text.
                        If Not UCase(txtbox.Text.Trim()) = StringTable.ReadTextAt810Len4() Then
                            _answerRow.Item(StringTable.ReadTextAt18750Len30()) = txtbox.Text.Trim()
                        Else
                            _answerRow.Item(StringTable.ReadTextAt18750Len30()) = 0.0
                        End If

                        _answerRow.Item(StringTable.ReadTextAt18184Len20()) = marks(0).Trim()
                        _answerRow.Item(StringTable.ReadTextAt7150Len12()) = marks(2).Trim()
                        _answerRow.Item(StringTable.ReadTextAt43668Len22()) = txtbox.Tag
                        _answerRow.Item(StringTable.ReadTextAt36396Len12()) = QuestionId
                        ImportedTable.Rows.Add(_answerRow)
                        Dim blnrcontainsTAGS1 As Boolean = UCase(Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2()
                        ' And evaluates both sides, so QuestionId needs at least 22 characters
                        ' even when rechecking is off. When it is on and the two characters at
                        ' position 20 appear in the comma-separated list, the box stays enabled
                        ' only if a matching row exists for this question and tag.
                        If (blnrcontainsTAGS1 And Array.IndexOf(Valuation.strEditLevelofRecheckingQuestionMarks.Split(","c), QuestionId.Substring(20, 2)) >= 0) Then
                            Dim resultes As DataRow()
                            resultes = _dataSet.Tables(StringTable.ReadTextAt8400Len50()).Select(StringTable.ReadTextAt78102Len16() + QuestionId + StringTable.ReadTextAt89080Len22() + txtbox.Tag + StringTable.ReadTextAt784Len2())
                            If resultes.Length > 0 Then
                                txtbox.Enabled = True
                            Else
                                txtbox.Enabled = False
                            End If

                        End If
                        ' A rule row is added only when the rules table in _dataSet has rows and
                        ' one of them matches this answer key; values are taken from the first
                        ' match's columns 0, 1, 2 and 6.
                        Dim dtAnswerprocessing As DataTable = _dataSet.Tables(StringTable.ReadTextAt22224Len30())
                        If Not _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Rows.Count = 0 Then
                            Dim strResult As String
                            strResult = StringTable.ReadTextAt66428Len32() & answerkeys(0).Trim() & StringTable.ReadTextAt784Len2()
                            Dim result As DataRow()
                            result = dtAnswerprocessing.Select(strResult)
                            If Not result.Length = 0 Then
                                _valuationRow = _rulesTable.NewRow
                                _valuationRow.Item(StringTable.ReadTextAt11634Len8()) = strQPID
                                _valuationRow.Item(StringTable.ReadTextAt11120Len22()) = result(0)(0).ToString().Trim()
                                _valuationRow.Item(StringTable.ReadTextAt41686Len6()) = result(0)(1).ToString().Trim()
                                _valuationRow.Item(StringTable.ReadTextAt10458Len8()) = result(0)(2).ToString().Trim()
                                _valuationRow.Item(StringTable.ReadTextAt10140Len36()) = marks(1).Trim()
                                _valuationRow.Item(StringTable.ReadTextAt40464Len32()) = marks(2).Trim()
                                _valuationRow.Item(StringTable.ReadTextAt8140Len20()) = marks(0).Trim()
                                _valuationRow.Item(StringTable.ReadTextAt7708Len12()) = result(0)(6).ToString().Trim()
                                _valuationRow.Item(StringTable.ReadTextAt7440Len18()) = txtbox.AccessibleDescription.Trim()
                                Dim AwardedMarks As Double = 0.0
                                If UCase(txtbox.Text) = StringTable.ReadTextAt810Len4() Then
                                    AwardedMarks = 0.0
                                Else
                                    ' CDbl throws on text that is not a number; validatetxtmark
                                    ' has already cleared boxes that fail its check.
                                    AwardedMarks = CDbl(txtbox.Text)
                                End If
                                _valuationRow.Item(StringTable.ReadTextAt6808Len28()) = CDbl(AwardedMarks)
                                _valuationRow.Item(StringTable.ReadTextAt5688Len28()) = StringTable.ReadTextAt10Len2()
                                _rulesTable.Rows.Add(_valuationRow)
                            End If
                        End If
                    End If
                    ' This part is outside the empty-text test, so every mark box, filled or not,
                    ' gets a row in _markDetailsTable, with its raw text and the same key parts.
                    answerkeys = txtbox.AccessibleName.Split("*"c)
                    marks = answerkeys(1).Split("@"c)
                    If ImportedTable.Rows.Count = 0 Then
                        Deleterowsfromtable()
                    End If
                    _markRow = _markDetailsTable.NewRow
                    _markRow.Item(StringTable.ReadTextAt27176Len8()) = strasid
                    _markRow.Item(StringTable.ReadTextAt8464Len6()) = answerkeys(0).Trim()
                    _markRow.Item(StringTable.ReadTextAt47274Len14()) = txtbox.Name.TrimStart()
                    _markRow.Item(StringTable.ReadTextAt47152Len24()) = txtbox.Text
                    _markRow.Item(StringTable.ReadTextAt19266Len20()) = marks(1).Trim
                    _markRow.Item(StringTable.ReadTextAt1352Len22()) = StringTable.ReadTextAt18Len2()
                    _markRow.Item(StringTable.ReadTextAt30532Len16()) = Frmlogin.authorid
                    If Not UCase(txtbox.Text.Trim()) = StringTable.ReadTextAt810Len4() Then
                        _markRow.Item(StringTable.ReadTextAt18750Len30()) = txtbox.Text.Trim()
                    Else
                        _markRow.Item(StringTable.ReadTextAt18750Len30()) = 0.0
                    End If
                    _markRow.Item(StringTable.ReadTextAt18184Len20()) = marks(0).Trim()
                    _markRow.Item(StringTable.ReadTextAt7150Len12()) = marks(2).Trim()
                    _markRow.Item(StringTable.ReadTextAt43668Len22()) = txtbox.Tag
                    _markDetailsTable.Rows.Add(_markRow)
                End If
            Next
            ' Runs only when every box was read without an exception.
            Call ValidateExaminerMarksheetSelectedControlsData()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt65686Len30() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks one typed mark; a fault clears the box (ScreenHelper.ValidateMarkTextBox).
    ''' </summary>
    Friend Sub validatetxtmark(ByVal markTextBox As TextBox)
        ScreenHelper.ValidateMarkTextBox(Me, markTextBox)
    End Sub

    ''' <summary>
    ''' Entering marks runs the valuation clock again after a submit attempt stopped it.
    ''' </summary>
    Private Sub ValuationtimerStopwatchRestart()
        TValuationtime.Enabled = True
    End Sub

    ''' <summary>
    ''' Gives the examiner's mark table (ImportedTable) and the rule table their columns when they
    ''' have none yet. A marks file read from disk brings its own columns. The mark table has the
    ''' columns of _markDetailsTable plus the allocation id; the awarded mark of a rule row is a
    ''' number.
    ''' </summary>
    Private Sub dtExaminerMarkDetailsinflation()
        If ImportedTable.Columns.Count = 0 Then
            ImportedTable.TableName = StringTable.ReadTextAt2650Len10()
            For Each columnName As String In New String() {StringTable.ReadTextAt27176Len8(), StringTable.ReadTextAt8464Len6(), StringTable.ReadTextAt47274Len14(), StringTable.ReadTextAt47152Len24(), StringTable.ReadTextAt19266Len20(), StringTable.ReadTextAt1352Len22(), StringTable.ReadTextAt30532Len16(), StringTable.ReadTextAt18750Len30(), StringTable.ReadTextAt18184Len20(), StringTable.ReadTextAt7150Len12(), StringTable.ReadTextAt43668Len22(), StringTable.ReadTextAt36396Len12()}
                ImportedTable.Columns.Add(columnName)
            Next
        End If
        If _rulesTable.Columns.Count = 0 Then
            For Each columnName As String In New String() {StringTable.ReadTextAt11634Len8(), StringTable.ReadTextAt11120Len22(), StringTable.ReadTextAt41686Len6(), StringTable.ReadTextAt10458Len8(), StringTable.ReadTextAt10140Len36(), StringTable.ReadTextAt40464Len32(), StringTable.ReadTextAt8140Len20(), StringTable.ReadTextAt7708Len12(), StringTable.ReadTextAt7440Len18(), StringTable.ReadTextAt5688Len28()}
                _rulesTable.Columns.Add(columnName)
            Next
            _rulesTable.Columns.Add(StringTable.ReadTextAt6808Len28(), GetType(Double))
        End If
    End Sub

    ''' <summary>
    ''' At the start of each build the rows of the result table in _dataSet, the marks that
    ''' ScreenHelper.SyncMarkTable compares with the mark rows, are dropped with the old rows.
    ''' </summary>
    Private Sub Deleterowsfromtable()
        ResultTable.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Once every mark box has its row, the obtained mark is their total; the not-attempted entry
    ''' counts as 0, as stored in the mark column.
    ''' </summary>
    Private Sub ValidateExaminerMarksheetSelectedControlsData()
        ' Empty boxes store "" and are skipped by IsNumeric. For boxes holding "4", "" and the
        ' not-attempted entry, the stored values are "4", "" and 0.0, so the total is 4.
        Dim total As Double = 0
        For Each markRow As DataRow In _markDetailsTable.Rows
            If IsNumeric(markRow(StringTable.ReadTextAt18750Len30())) Then
                total = total + CDbl(markRow(StringTable.ReadTextAt18750Len30()))
            End If
        Next
        ' Convert.ToString uses the current culture, so a fractional total such as 4.5 may show a
        ' comma as its decimal separator.
        lblObtainedmark.Text = Convert.ToString(total)
    End Sub

#End Region

End Class
