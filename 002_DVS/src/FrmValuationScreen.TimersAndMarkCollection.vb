' Shows the answer or question document when the user switches tabs, loads answer-sheet pages one
' per timer tick, runs an elapsed-time clock on labels, and on Accept validates marks and gathers
' them into data tables. OnPageLoadTick advances the shared _currentPage through the page table
' and, after the last page, stores the elapsed time in _elapsedSeconds before RecordDownload reads
' it and writes the download record. OnAcceptClick runs its gates in a fixed order: page count,
' masked annotations, ValidateAllMarks, the annotation check, and then the question count. Only
' after these does CollectMarks rebuild AnswerTable, RuleTable and _detailTable from the mark
' TextBoxes.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.IO
Imports App.Resources

#End Region

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every instance of the form sees one value. OnPageLoadTick sets it to the
    ''' formatted elapsed seconds just before RecordDownload passes it as a parameter.
    ''' </summary>
    Private Shared _elapsedSeconds As Object


    ''' <summary>
    ''' Acts on the new TBQuesAns tab index. Index 1 shows the answer file in AxAcroPDF1. Index 2
    ''' shows the question paper in AxAcroPDF2 or hands another file to the default application.
    ''' Index 3 can be refused. Index 0 and any other value do nothing here.
    ''' </summary>
    Private Sub OnViewModeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (TBQuesAns.SelectedIndex = 1) Then
            strflag = StringTable.ReadTextAt90Len2()
            Try
                ' Online mode relies on getAnswerFile. Offline mode builds the path from the
                ' application base directory, the answer folder and strQPID. Either way, the
                ' existence check below reads _answerFilePath.
                If (Frmlogin.isOffline <> True) Then
                    Me.getAnswerFile()
                Else

                    Me._answerFilePath = AppDomain.CurrentDomain.BaseDirectory & Me._answerFolder & StringTable.ReadTextAt79318Len8() & Me.strQPID & StringTable.ReadTextAt79092Len8()
                End If

                If System.IO.File.Exists(Me._answerFilePath) Then
                    Dim BtnFileInfo As New System.IO.FileInfo(_answerFilePath)
                    Dim lngFileSize As Long
                    lngFileSize = BtnFileInfo.Length
                    ' A file that exists but is 0 or 1 byte long changes nothing: the viewer keeps
                    ' its state and no message is shown.
                    If (lngFileSize > 1) Then
                        lblcoursename.Text = StringTable.ReadTextAt33116Len14()

                        AxAcroPDF1.Visible = True
                        ' src is set only on the first visit, so later changes to _answerFilePath
                        ' do not reload the viewer.
                        If Me.AxAcroPDF1.src Is Nothing Then
                            Me.AxAcroPDF1.src = Me._answerFilePath
                        End If
                        Me.AxAcroPDF1.setShowToolbar(False)
                    End If
                Else
                    lblcoursename.Text = ""
                    MessageBox.Show(StringTable.ReadTextAt87620Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    AxAcroPDF1.Visible = False
                End If
            Catch ex As Exception
                ' Any exception, including one from getAnswerFile or the viewer, shows the same
                ' message as a missing file. This path hides the label instead of clearing its
                ' text.
                lblcoursename.Visible = False
                MessageBox.Show(StringTable.ReadTextAt87620Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                AxAcroPDF1.Visible = False
            End Try
        ElseIf (TBQuesAns.SelectedIndex = 2) Then
            If (Frmlogin.isOffline <> True) Then
                Me.getQuestionpaper()
            Else
                ' Offline, outfile has no extension, and the two suffixes below are tried in turn.
                outfile = AppDomain.CurrentDomain.BaseDirectory & Me._answerFolder & StringTable.ReadTextAt78788Len20() & Me.strQPID
            End If

            ' Dir with FileAttribute.Hidden also matches ordinary files, and a non-empty result
            ' means the file exists. A match for this first suffix is shown inside the form.
            If (Dir(outfile & StringTable.ReadTextAt79560Len8(), FileAttribute.Hidden) <> "") Then
                If (Not Me.outfile Is Nothing) Then
                    lblcoursename.Text = StringTable.ReadTextAt33116Len14()
                    AxAcroPDF2.Visible = True
                    AxAcroPDF2.src = outfile & StringTable.ReadTextAt79560Len8()
                    AxAcroPDF2.setShowToolbar(False)

                Else
                    lblcoursename.Text = ""
                    MessageBox.Show(StringTable.ReadTextAt82692Len54(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    AxAcroPDF2.Visible = False
                End If
            Else
                ' If only the second suffix exists, that file is opened in the default
                ' application. The tab is then set back to 0 so the viewer tab is not left empty.
                If (Dir(outfile & StringTable.ReadTextAt72302Len8(), FileAttribute.Hidden) <> "") Then
                    AxAcroPDF1.Visible = False
                    Call OpenInDefaultApp(outfile & StringTable.ReadTextAt72302Len8())
                    Me.TBQuesAns.SelectedIndex = 0
                Else
                    AxAcroPDF1.Visible = False
                    MessageBox.Show(StringTable.ReadTextAt82692Len54(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf (TBQuesAns.SelectedIndex = 3 And (UCase(Valuation.strDrawingsheetsAllowed) = StringTable.ReadTextAt10Len2())) Then
            Me.TBQuesAns.SelectedIndex = 0
            MsgBox(StringTable.ReadTextAt78472Len82(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
        End If
    End Sub


#Region "Timer"
    ''' <summary>
    ''' Opens the image connection only to read its DataSource, then switches to the writer
    ''' connection. It runs a stored procedure with the valuation key, author, elapsed seconds, page
    ''' count, image data source, IP address, version and MAC. The scalar result goes into
    ''' Frmlogin.intAnswerscriptDownloadId. Errors are only logged, and the connection is closed in
    ''' every case.
    ''' </summary>
    Private Sub RecordDownload()
        Try
            _valuation2.OpenImageConnection(_allocationStatus)
            ' The data source must be read before CloseConnection, because sqlcon is reused for
            ' the writer connection.
            Dim strImageDbDataSoure As String = _valuation2.sqlcon.DataSource
            _valuation2.CloseConnection()
            _valuation2.OpenWriterConnection()
            ' _command is a form member reused across calls, so old parameters are removed before
            ' these are added.
            Me._command.Parameters.Clear()
            Me._command.CommandType = CommandType.StoredProcedure
            Me._command.CommandText = StringTable.ReadTextAt75374Len86()
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt36394Len14(), ValuationKey)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt7948Len14(), Frmlogin.authorid)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt14180Len30(), _elapsedSeconds)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt73046Len42(), TotalPageCount)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt72052Len18(), strImageDbDataSoure)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt71822Len28(), NetworkStatus.strIPAdress)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt71164Len20(), VersionInfo.VersionNo)
            Me._command.Parameters.AddWithValue(StringTable.ReadTextAt85506Len12(), Frmlogin.strMACID)
            Me._dataAdapter.SelectCommand = Me._command
            Me._command.Connection = _valuation2.sqlcon
            ' ExecuteScalar returns the first column of the first row that the procedure produces.
            Frmlogin.intAnswerscriptDownloadId = Me._command.ExecuteScalar
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt70470Len68() & ex.Message)

        Finally
            _valuation2.CloseConnection()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each tick handles the row at _currentPage in the page table. A masked page gets the bytes of
    ''' a local file added to _fileTable under its page number. Any other page goes through
    ''' LoadStripImages. After TotalPageCount pages, the tick closes the progress form, records the
    ''' download and reveals the clock and page labels.
    ''' </summary>
    Private Sub OnPageLoadTick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A full bar is reset and hidden before this tick's work.
        If ProgressBar1.Value >= 100 Then
            ProgressBar1.Value = 0
            ProgressBar1.Visible = False
        End If
        Try
            ' intmaskedpagedetails is a comma-separated list of 1-based page numbers. Empty
            ' entries, such as one after a trailing comma, are skipped below.
            Dim Pages As String = DVS.Valuation.intmaskedpagedetails
            Dim arrPages() As String = Pages.Split(",")

            Dim j As Integer
            Dim IsMasked As Boolean = False
            For j = 0 To arrPages.Length - 1
                ' Compares each entry with the 1-based number of the current row. For example,
                ' with _currentPage 4 and the list "2,5,", the entry 5 matches and the page is
                ' treated as masked. The loop does not stop at the first match.
                If arrPages(j) <> "" AndAlso arrPages(j) = _currentPage + 1.ToString Then
                    IsMasked = True
                End If
            Next
            ' The value in the first column of the current row is used as the page number for both
            ' paths.
            Dim AsPageNumber = _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(_currentPage)(0)

            If IsMasked Then
                ' Masked pages are not fetched. The same file under the application base directory
                ' is read whole into memory for each of them.
                Dim strfilepath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt56840Len30() 'To fetch from the Lading the file from the client path
                Dim fi As New FileInfo(strfilepath)
                Dim length As Long = fi.Length
                Dim inputStream As New FileStream(strfilepath, FileMode.Open, FileAccess.Read)
                Dim reader As New BinaryReader(inputStream)
                Dim data() As Byte = reader.ReadBytes(length)
                reader.Close()
                inputStream.Close()
                Dim row As DataRow = _fileTable.NewRow()
                row(StringTable.ReadTextAt10366Len12()) = AsPageNumber
                row(StringTable.ReadTextAt72380Len18()) = data
                _fileTable.Rows.Add(row)

            ElseIf IsMasked = False Then
                Me.LoadStripImages(AsPageNumber)
            End If
            ' The index moves forward before the end checks, so it now counts the pages handled so
            ' far.
            _currentPage = _currentPage + 1
            ' Reaching the table's row count leaves the Try without touching the bar. The
            ' completion check below still runs.
            If _currentPage = _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count Then
                Exit Try
            ElseIf _currentPage < TotalPageCount Then
                ProgressBar1.Value = ProgressBar1.Value + 1
            End If

        Catch ex As Exception
            ' On failure, loading stops and ShowLoadedPages shows the pages fetched so far.
            TFetchingASPages.Enabled = False
            _progressForm.Close()
            _progressForm.Dispose()
            ProgressBar1.Visible = False
            ShowLoadedPages()
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt76718Len48() & ex.Message)
        End Try
        ' Completion requires _currentPage to equal TotalPageCount exactly. _elapsedSeconds must
        ' be assigned before RecordDownload, which sends it to the database.
        If _currentPage = TotalPageCount Then
            _progressForm.Close()
            _progressForm.Dispose()
            _endTime = Now
            _elapsedTime = _endTime.Subtract(_startTime)
            Dim strrtime As Double = _elapsedTime.TotalSeconds
            ' The elapsed seconds are stored as text formatted with a stored format string, not as
            ' a number.
            _elapsedSeconds = strrtime.ToString(StringTable.ReadTextAt75586Len16())
            Me.RecordDownload()
            ProgressBar1.Visible = False
            TFetchingASPages.Enabled = False
            lblLoaded.Visible = False
            lblstarttime.Visible = True
            lblst.Visible = True
            TimeLabel.Visible = True
            lblhours.Visible = True
            lblseperator2.Visible = True
            lblminutes.Visible = True
            lblseconds.Visible = True
            lblseperator1.Visible = True
            lblTotPages.Visible = True
            lblTotalPgs.Visible = True
            ShowLoadedPages()
            ' _canAccept decides whether marking can start. If it is false, the Finish and Reject
            ' buttons are hidden and the marks panel stays disabled.
            If _canAccept Then
                Btnaccept.Visible = True
                PBmarkdetails.Enabled = True
            Else
                BtnFinish.Enabled = False
                BtnFinish.Visible = False
                RejectButton.Visible = False
                PBmarkdetails.Enabled = False
            End If

        End If
    End Sub

#Region "Functions"
    ''' <summary>
    ''' Advances the displayed time by one second, working on the label text. A value that has one
    ''' digit after the increment gets the stored pad string in front of it. Rollover of seconds
    ''' into minutes, and of minutes into hours, happens only when the label equals the stored
    ''' rollover string.
    ''' </summary>
    Private Sub OnClockTick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Each label's text must parse as an integer, because CInt is applied to it before it is
        ' rewritten.
        Dim Seconds As Integer = CInt(lblseconds.Text.Trim()) + 1
        If Seconds.ToString().Length = 1 Then
            lblseconds.Text = StringTable.ReadTextAt2000Len2() & (CInt(lblseconds.Text.Trim()) + 1).ToString()
        ElseIf lblseconds.Text = StringTable.ReadTextAt14516Len4() Then
            Dim Minutes As Integer
            Minutes = CInt(lblminutes.Text.Trim()) + 1
            If Minutes.ToString().Length = 1 Then

                lblminutes.Text = StringTable.ReadTextAt2000Len2() & (CInt(lblminutes.Text.Trim()) + 1).ToString()
            ElseIf lblminutes.Text = StringTable.ReadTextAt14516Len4() Then
                Dim Hours As Integer
                Hours = CInt(lblhours.Text.Trim()) + 1
                If Hours.ToString().Length = 1 Then
                    lblhours.Text = StringTable.ReadTextAt2000Len2() & (CInt(lblhours.Text.Trim()) + 1).ToString()
                Else
                    lblhours.Text = (CInt(lblhours.Text.Trim()) + 1).ToString()
                End If

                ' The pad string is written and then read back through CInt and incremented. The
                ' label therefore ends as that number plus one, with no pad prefix.
                lblminutes.Text = StringTable.ReadTextAt2000Len2()
                lblminutes.Text = (CInt(lblminutes.Text.Trim()) + 1).ToString()
            Else
                lblminutes.Text = (CInt(lblminutes.Text.Trim()) + 1).ToString()
            End If
            ' Seconds restart the same way: the pad string's value plus one, without padding.
            lblseconds.Text = StringTable.ReadTextAt2000Len2()
            lblseconds.Text = (CInt(lblseconds.Text.Trim()) + 1).ToString()
        Else
            lblseconds.Text = (CInt(lblseconds.Text.Trim()) + 1).ToString()
        End If
    End Sub

    Private Sub OnAcceptClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' When TotalPageCount is at least 75 and IsIncomplete is not set, acceptance is refused
        ' with a message showing that count.
        If (Me.TotalPageCount >= 75) Then
            If (IsIncomplete <> True) Then
                MsgBox(String.Concat(StringTable.ReadTextAt68818Len68(), Me.TotalPageCount.ToString, StringTable.ReadTextAt67276Len44()), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                Return
            End If
        End If
        ' Accepting stops while any AnnotationTable rows match the stored filter. The message
        ' lists a column of those rows joined by the stored separator.
        If (Me.AnnotationTable.Rows.Count > 0) Then
            Dim strMaskedPages As String = String.Empty
            Dim rowMasked As DataRow() = Me.AnnotationTable.Select(StringTable.ReadTextAt66196Len24())
            If rowMasked.Length <> 0 Then
                Dim intR As Integer = 0
                Dim intS As Integer = rowMasked.Length - 1
                Dim intI As Integer = intR
                Do While intI <= intS
                    strMaskedPages += rowMasked(intI)(StringTable.ReadTextAt73860Len20()) + StringTable.ReadTextAt230Len4()
                    intI = intI + 1
                Loop
                ' Substring drops only the final character, the end of the last separator
                ' appended.
                MsgBox(StringTable.ReadTextAt65458Len68() & strMaskedPages.Substring(0, strMaskedPages.Length - 1), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                Return
            End If
        End If
        ' Validation runs before the annotation check, so that check sees the validated marks.
        Me.ValidateAllMarks()

        If CheckforAnnotationRequiredinAllPages() Then

            ' The failure dialog is modal and appears only in online mode with no network.
            ' Accepting continues after it closes.
            If (Not NetworkStatus.IsConnected() And Frmlogin.isOffline <> True) Then
                My.Forms.frmConnectionFailure.ShowDialog()
            End If
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim intQuestionscount As Integer = 0
                intQuestionscount = AnswerTable.Rows.Count

                ' The label's number must equal the AnswerTable row count. That count is read
                ' before CollectMarks rebuilds the table, so it reflects the rows from before this
                ' click. On a mismatch, the valuation timer is re-enabled and nothing is
                ' collected.
                If CInt(Lbtntotalquestioncount.Text.Trim()) = intQuestionscount Then
                    Me.CollectMarks()
                    Me.TBValaution.SelectedIndex = 1
                Else
                    TValuationtime.Enabled = True
                    MessageBox.Show(StringTable.ReadTextAt44834Len200(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch ex As Exception
                _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt68772Len46() & ex.Message)
            End Try
            ' The index tree is rebuilt and focus is moved even if the counts differed or an
            ' exception was logged.
            Me.BuildIndexTree()
            PBmarkdetails.Focus()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Replaces _detailTable with a new table of eleven columns. Only the last column gets an
    ''' explicit DataType; the others default to String. The second column is the primary key, so
    ''' CollectMarks cannot add two rows with the same question key.
    ''' </summary>
    Protected Sub CreateDetailTable()
        Me._detailTable = New DataTable(StringTable.ReadTextAt2650Len10())
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt27176Len8()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt8464Len6()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt47274Len14()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt47152Len24()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt19266Len20()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt1352Len22()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt30532Len16()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt18750Len30()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt18184Len20()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt7150Len12()
        Me._detailTable.Columns.Add(Me._column)
        Me._column = New DataColumn
        Me._column.ColumnName = StringTable.ReadTextAt43668Len22()
        Me._column.DataType = Type.GetType(StringTable.ReadTextAt19424Len30())
        Me._detailTable.Columns.Add(Me._column)
        Dim column(0) As DataColumn

        column(0) = Me._detailTable.Columns.Item(StringTable.ReadTextAt8464Len6())
        Me._detailTable.PrimaryKey = column
    End Sub

    ''' <summary>
    ''' Walks the controls of the second child of PBmarkdetails, which is cast to TableLayoutPanel.
    ''' It calls validatetxtmark on each non-empty control whose type name equals the stored name.
    ''' The first exception is logged and stops the walk.
    ''' </summary>
    Private Sub ValidateAllMarks()
        Try
            Dim tblQestion As TableLayoutPanel = CType(PBmarkdetails.Controls.Item(1), TableLayoutPanel)
            Dim intJ As Integer = 0
            Dim intTotalRows As Integer = tblQestion.Controls.Count - 1
            Dim intI As Integer = intJ
            Do While intI <= intTotalRows
                If tblQestion.Controls.Item(intI).GetType().[Name] = StringTable.ReadTextAt4244Len14() Then
                    Dim tblMark As TextBox = CType(tblQestion.Controls.Item(intI), TextBox)
                    If tblMark.Text <> "" Then
                        validatetxtmark(tblMark)
                    End If
                End If
                intI = intI + 1
            Loop
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt39964Len50() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restarts the valuation clock and recreates the three tables, then walks the same controls as
    ''' ValidateAllMarks. A non-empty TextBox adds an AnswerTable row and possibly a RuleTable row.
    ''' Every matching TextBox, empty or not, adds a _detailTable row. ShowMarksTotal runs only if
    ''' the whole walk finishes without an exception.
    ''' </summary>
    Private Sub CollectMarks()
        Try
            Me.RestartValuationClock()
            Me.CreateAnswerAndRuleTables()
            Me.CreateDetailTable()
            Me.AnswerTable.Rows.Clear()
            Me.RuleTable.Rows.Clear()
            Me._detailTable.Rows.Clear()
            Dim tblQestion As TableLayoutPanel = CType(PBmarkdetails.Controls.Item(1), TableLayoutPanel)
            Dim intJ As Integer = 0
            Dim intTotalRows As Integer = tblQestion.Controls.Count - 1

            Dim intI As Integer = intJ
            Do While intI <= intTotalRows
                If tblQestion.Controls.Item(intI).GetType().[Name] = StringTable.ReadTextAt4244Len14() Then
                    Dim tblMark As TextBox = CType(tblQestion.Controls.Item(intI), TextBox)
                    If tblMark.Text <> "" Then
                        ' AccessibleName must be "key*a@b@c". For example, "Q1*A@B@C" gives the
                        ' key Q1 and the location parts A, B and C. A missing '*' or fewer than
                        ' three '@' parts throws, which is logged and skips all remaining boxes.
                        Dim strsubLevel() As String = tblMark.AccessibleName.Split("*"c)
                        Dim strScoredImageLocation() As String = strsubLevel(1).Split("@"c)
                        ' ResetObtainedMark runs only while AnswerTable is still empty, before the
                        ' first answer row is added.
                        If (Me.AnswerTable.Rows.Count = 0) Then
                            Me.ResetObtainedMark()
                        End If
                        Me._currentImageRow = Me.AnswerTable.NewRow

                        Me._currentImageRow.Item(StringTable.ReadTextAt27176Len8()) = strasid
                        Me._currentImageRow.Item(StringTable.ReadTextAt8464Len6()) = strsubLevel(0).Trim()
                        ' TrimStart with an empty character array trims leading white space.
                        Me._currentImageRow.Item(StringTable.ReadTextAt47274Len14()) = tblMark.Name.TrimStart(New [Char]() {})
                        Me._currentImageRow.Item(StringTable.ReadTextAt47152Len24()) = tblMark.Text

                        Me._currentImageRow.Item(StringTable.ReadTextAt19266Len20()) = strScoredImageLocation(1).Trim()
                        Me._currentImageRow.Item(StringTable.ReadTextAt1352Len22()) = StringTable.ReadTextAt18Len2()
                        Me._currentImageRow.Item(StringTable.ReadTextAt30532Len16()) = Frmlogin.authorid
                        ' The stored special text, compared upper-cased, is recorded as mark 0.
                        ' Any other text is kept trimmed.
                        If UCase(tblMark.Text.Trim()) <> StringTable.ReadTextAt810Len4() Then
                            Me._currentImageRow.Item(StringTable.ReadTextAt18750Len30()) = tblMark.Text.Trim()

                        Else
                            Me._currentImageRow.Item(StringTable.ReadTextAt18750Len30()) = 0D
                        End If
                        Me._currentImageRow.Item(StringTable.ReadTextAt18184Len20()) = strScoredImageLocation(0).Trim()
                        Me._currentImageRow.Item(StringTable.ReadTextAt7150Len12()) = strScoredImageLocation(2).Trim()
                        Me._currentImageRow.Item(StringTable.ReadTextAt43668Len22()) = tblMark.Tag
                        Me._currentImageRow.Item(StringTable.ReadTextAt36396Len12()) = ValuationKey
                        Me.AnswerTable.Rows.Add(Me._currentImageRow)

                        ' With the moderation edit setting on and the reviewer role, only boxes
                        ' holding the special text stay editable.
                        If CBool(UCase(If(Valuation.strEditAllMarksAtModeration = StringTable.ReadTextAt10Len2(), True, False))) And UCase(Valuation.strroleid) = Valuation.strReviwerlogin Then
                            If UCase(tblMark.Text) = StringTable.ReadTextAt810Len4() Then
                                tblMark.Enabled = True
                            Else
                                tblMark.Enabled = False
                            End If
                        End If
                        ' Applies only when rechecking is enabled and characters 20–21 of
                        ' ValuationKey appear in the comma list, so ValuationKey must have at
                        ' least 22 characters. For example, with the list "A1,B2" and those
                        ' characters "B2", the box is enabled only if a row matches the key and
                        ' tblMark.Tag. Running after the moderation rule, it overrides that rule's
                        ' Enabled value.
                        If (CBool(UCase(If(UCase(Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2(), True, False))) And Array.IndexOf(Valuation.strEditLevelofRecheckingQuestionMarks.Split(","c), Me.ValuationKey.Substring(20, 2)) >= 0) Then
                            Dim rowSelect As DataRow() = Me._dataSet.Tables(StringTable.ReadTextAt8400Len50()).Select((((StringTable.ReadTextAt78102Len16() & Me.ValuationKey) & StringTable.ReadTextAt89080Len22()) + tblMark.Tag + StringTable.ReadTextAt784Len2()))
                            If rowSelect.Length > 0 Then
                                tblMark.Enabled = True
                            Else
                                tblMark.Enabled = False
                            End If
                        End If
                        Dim dtMaxMarks As DataTable = Me._dataSet.Tables.Item(StringTable.ReadTextAt22224Len30())
                        Dim strSelect As String
                        Dim rows1() As DataRow
                        ' A RuleTable row is added only when the max-marks table has rows and one
                        ' of them matches the question key. Columns 0, 1, 2 and 6 of the first
                        ' match are copied.
                        If (Me._dataSet.Tables(StringTable.ReadTextAt22224Len30()).Rows.Count <> 0) Then
                            strSelect = StringTable.ReadTextAt66428Len32() & strsubLevel(0).Trim & StringTable.ReadTextAt784Len2()

                            rows1 = dtMaxMarks.Select(strSelect)
                            If rows1.Length <> 0 Then
                                Me._currentGradeRow = Me.RuleTable.NewRow

                                Me._currentGradeRow.Item(StringTable.ReadTextAt11634Len8()) = strQPID
                                Me._currentGradeRow.Item(StringTable.ReadTextAt11120Len22()) = rows1(0)(0).ToString.Trim()
                                Me._currentGradeRow.Item(StringTable.ReadTextAt41686Len6()) = rows1(0)(1).ToString.Trim()
                                Me._currentGradeRow.Item(StringTable.ReadTextAt10458Len8()) = rows1(0)(2).ToString.Trim()
                                Me._currentGradeRow.Item(StringTable.ReadTextAt10140Len36()) = strScoredImageLocation(1).Trim
                                Me._currentGradeRow.Item(StringTable.ReadTextAt40464Len32()) = strScoredImageLocation(2).Trim
                                Me._currentGradeRow.Item(StringTable.ReadTextAt8140Len20()) = strScoredImageLocation(0).Trim
                                Me._currentGradeRow.Item(StringTable.ReadTextAt7708Len12()) = rows1(0)(6).ToString.Trim
                                Me._currentGradeRow.Item(StringTable.ReadTextAt7440Len18()) = tblMark.AccessibleDescription.Trim()
                                Dim dblAssignmark As Double = 0.0
                                If (UCase(tblMark.Text) = StringTable.ReadTextAt810Len4()) Then
                                    dblAssignmark = 0.0
                                Else
                                    ' Text other than the special value is converted implicitly to
                                    ' Double. Non-numeric text throws, and the exception is logged
                                    ' and ends collection.
                                    dblAssignmark = tblMark.Text
                                End If
                                Me._currentGradeRow.Item(StringTable.ReadTextAt6808Len28()) = dblAssignmark
                                Me._currentGradeRow.Item(StringTable.ReadTextAt5688Len28()) = StringTable.ReadTextAt10Len2()
                                Me.RuleTable.Rows.Add(Me._currentGradeRow)
                            End If
                        End If
                    End If
                    ' This runs for empty boxes too, so every mark box needs a well-formed
                    ' AccessibleName even when no mark is entered.
                    Dim strsubLeveltagAllPages() As String = tblMark.AccessibleName.Split("*"c)
                    Dim strScoredImageLocation1tagAllPages() As String = strsubLeveltagAllPages(1).Split("@"c)

                    ' While only empty boxes have been seen, AnswerTable stays empty, so
                    ' ResetObtainedMark can run once per such box.
                    If (Me.AnswerTable.Rows.Count = 0) Then
                        Me.ResetObtainedMark()
                    End If

                    Me._currentAnnotationRow = Me._detailTable.NewRow
                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt27176Len8()) = strasid

                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt8464Len6()) = strsubLeveltagAllPages(0).Trim()

                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt47274Len14()) = tblMark.Name.TrimStart(New [Char]() {})

                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt47152Len24()) = tblMark.Text

                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt19266Len20()) = strScoredImageLocation1tagAllPages(1).Trim()
                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt1352Len22()) = StringTable.ReadTextAt18Len2()
                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt30532Len16()) = Frmlogin.authorid
                    If UCase(tblMark.Text.Trim()) <> StringTable.ReadTextAt810Len4() Then
                        Me._currentAnnotationRow.Item(StringTable.ReadTextAt18750Len30()) = tblMark.Text.Trim()
                    Else
                        Me._currentAnnotationRow.Item(StringTable.ReadTextAt18750Len30()) = 0D
                    End If
                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt18184Len20()) = strScoredImageLocation1tagAllPages(0).Trim()
                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt7150Len12()) = strScoredImageLocation1tagAllPages(2).Trim()
                    Me._currentAnnotationRow.Item(StringTable.ReadTextAt43668Len22()) = tblMark.Tag
                    ' A repeated question key breaks the primary key and throws here, which is
                    ' logged and stops the walk before ShowMarksTotal.
                    Me._detailTable.Rows.Add(Me._currentAnnotationRow)
                End If
                intI = intI + 1
            Loop
            Me.ShowMarksTotal()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt65686Len30() & ex.Message)
        End Try
    End Sub

#End Region

End Class
