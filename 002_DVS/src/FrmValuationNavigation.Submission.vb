' Submits a completed valuation from the navigation form and carries the marks through filtering,
' confirmation, server update and cleanup. OnSubmitClicked runs a chain of guards: score limit,
' flagged export rows, annotation on all pages, question count and minimum valuation time. Any
' failing guard stops the submission. It then uses CheckValuationExists to decide whether
' ApplyFilteredMarks, MergeFilteredRows and FindValuationdtFormat rebuild SectionTable and
' grandfilteredmarks from filtration rules, or whether SectionTable is simply MarksTable. After
' the user confirms and the status dialog reports success, it deletes local files, restores the
' parent page, opens an end summary and uploads the zipped annotation bundle. On cancel or failed
' update it restarts the timer and rewrites the mark and page rows instead.
Imports System.Data.SqlClient
Imports log4net
Imports System.IO
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter


    ''' <summary>
    ''' Forms part of the zip file name under the application base directory. It is also passed to
    ''' the status and summary forms, sent as a stored procedure parameter and copied into every
    ''' merged mark row.
    ''' </summary>
    Dim bundletype As String


    ''' <summary>
    ''' Each guard below ends the handler early with a message. Exceptions from any step are logged
    ''' with the author id and swallowed, so the form stays open and the user can try again.
    ''' </summary>
    Private Sub OnSubmitClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A score of 75 or more blocks submission unless a refresh is in progress. For
            ' example, MaxScore 80 with IsRefreshing False shows the score and exits, while
            ' MaxScore 74 continues.
            If MaxScore >= 75 Then


                If IsRefreshing = False Then
                    MsgBox(CStr(StringTable.ReadTextAt68818Len68()) & MaxScore.ToString() & CStr(StringTable.ReadTextAt67276Len44()), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                    Exit Sub
                End If

            End If

            Dim drExcludedQnos As DataRow()
            If ExportTable.Rows.Count > 0 Then
                Dim strExcludedQnos As String = String.Empty


                ' Every export row matched by the fixed filter expression blocks submission. The
                ' values of one column from those rows are joined into a single message.
                drExcludedQnos = ExportTable.Select(CStr(StringTable.ReadTextAt66196Len24()))
                If drExcludedQnos.Length <> 0 Then
                    Dim j As Integer = 0
                    While j <= drExcludedQnos.Length - 1

                        ' Each value is followed by a separator, so the joined string always ends
                        ' with one extra separator.
                        strExcludedQnos += drExcludedQnos(j)(CStr(StringTable.ReadTextAt73860Len20())) + StringTable.ReadTextAt230Len4()

                        j = j + 1
                    End While
                    ' Substring drops the last character of the joined list before it is shown.
                    MsgBox(CStr(StringTable.ReadTextAt65458Len68()) & strExcludedQnos.Substring(0, strExcludedQnos.Length - 1), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                    Exit Sub
                End If
            End If

            ValidateMarkTextBoxes()

            ' With no Else branch, nothing happens at all when this check returns False.
            If isAnnotationRequiredinAllPages() = True Then
                Try

                    ' Check whether the connection to the server is active
                    If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
                        ' The dialog only informs the user; when it closes, submission carries on.
                        frmConnectionFailure.ShowDialog()
                    End If

                    ' The timer stays stopped while dialogs run. The branches that abandon
                    ' submission because of the time rule, a cancel or a count mismatch switch it
                    ' back on.
                    TValuationtime.Enabled = False

                    If MarksTable.Rows.Count <> 0 Then
                        ' Rounds the obtained mark up, so "37.2" becomes "38". A non-numeric label
                        ' throws, and the inner Catch logs it.
                        lblObtainedmark.Text = Math.Ceiling(CDbl(lblObtainedmark.Text.Trim())).ToString()


                        Dim intActualcount As Integer = 0

                        intActualcount = MarksTable.Rows.Count

                        ' The number of mark rows must equal the total question count shown. For
                        ' example, a label of 10 with 9 rows goes to the mismatch warning and
                        ' restarts the timer.
                        If CInt(Lbtntotalquestioncount.Text.Trim()) = intActualcount Then
                            ' Under the minimum time, a mandatory setting (compared in upper case)
                            ' blocks submission outright. Otherwise the warning is shown and
                            ' FrmValuationCompletion decides: its flag must equal the same fixed
                            ' value to continue.
                            If CInt(lblminutes.Text.Trim()) < Valuation.intMinValuationtime Then
                                If (Valuation.strMandatoryTimeEvaluation.ToUpper() = CStr(StringTable.ReadTextAt1378Len2())) Then
                                    MessageBox.Show(CStr(StringTable.ReadTextAt63572Len254()) & Valuation.intMinValuationtime.ToString() & CStr(StringTable.ReadTextAt3018Len18()), CStr(StringTable.ReadTextAt25814Len18()))
                                    TValuationtime.Enabled = True
                                    Exit Sub
                                Else

                                    MessageBox.Show(CStr(StringTable.ReadTextAt63572Len254()) & Valuation.intMinValuationtime.ToString() & CStr(StringTable.ReadTextAt3018Len18()), CStr(StringTable.ReadTextAt25814Len18()))
                                    Dim objcmp As New FrmValuationCompletion(strasid)
                                    objcmp.ShowDialog()
                                    If objcmp.flag = CStr(StringTable.ReadTextAt1378Len2()) Then


                                    Else


                                        TValuationtime.Enabled = True
                                        Exit Sub

                                    End If


                                End If
                            End If

                            Dim isSucess As Boolean = False

                            ' When a valuation count matches, the filtered rows and their total
                            ' replace the raw marks. Otherwise SectionTable is set to the
                            ' MarksTable object itself, so later changes to MarksTable also show
                            ' through SectionTable.
                            If (CheckValuationExists() = True) Then
                                ApplyFilteredMarks()
                                isSucess = True
                            Else
                                SectionTable = MarksTable
                            End If



                            ' Rounds up, so a ScaleFactor of 2.1 becomes 3.
                            ScaleFactor = Math.Ceiling(ScaleFactor)

                            If isSucess = True Then
                                ' The filtered confirmation shows the maximum mark and
                                ' grandfilteredmarks. The other branch shows a fixed question.
                                ' Only OK continues.
                                _dialogResult = MessageBox.Show(CStr(StringTable.ReadTextAt57328Len114()) & lblMaxmark.Text & CStr(StringTable.ReadTextAt1210Len8()) & CStr(grandfilteredmarks) & CStr(StringTable.ReadTextAt54488Len98()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                            Else

                                _dialogResult = MessageBox.Show(CStr(StringTable.ReadTextAt51852Len276()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                            End If

                            If _dialogResult = DialogResult.OK Then


                                ' Check whether the connection to the server is active
                                If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
                                    frmConnectionFailure.ShowDialog()
                                End If

                                ' The status dialog receives SectionTable, the filtered total and
                                ' the trimmed feedback text, and it performs the server update.
                                Dim frmstatus As New FrmStatusIndication(SectionTable, strasid, grandfilteredmarks, TxtFeedback.Text.Trim, LastSaved, strcourseid, bundletype, strTemplateID)
                                frmstatus.ShowDialog()
                                ' Only its result field is read after the dialog closes, so it is
                                ' disposed here, before the branch below may jump away.
                                frmstatus.Dispose()
                                ' Cleanup continues only when the status dialog reports the fixed
                                ' success value or the client is offline. Any other result jumps
                                ' to label, which gives the same outcome as pressing Cancel.
                                If frmstatus.strserverupdation = CStr(StringTable.ReadTextAt1378Len2()) Or Frmlogin.isOffline = True Then

                                Else
                                    GoTo label
                                End If
                                Try
                                    ' A failure while deleting the local files is ignored so that
                                    ' the parent page is still restored.
                                    _valuation.deletefiles(strasid)
                                Catch ex As Exception

                                End Try
                                Connection.Dispose()


                                ' Re-enables the parent page's navigation before it is shown and
                                ' this form is hidden.
                                FrmDVSParentPage.BtnAllocation.Enabled = True
                                FrmDVSParentPage.BtnProfile.Enabled = True
                                FrmDVSParentPage.BtnStartValuation.Enabled = True
                                FrmDVSParentPage.BtnSummary.Enabled = True
                                FrmDVSParentPage.PBHome.Enabled = True
                                FrmDVSParentPage.Show()
                                Me.Hide()
                                ' The summary form is built before the upload, and an upload error
                                ' is logged without stopping it from being shown.
                                Dim summary As New FrmEndSummary(strcoursename, strasid, strcourseid, SectionTable, grandfilteredmarks, bundletype, strQPID, strTemplateID, lblMaxmark.Text)
                                Try
                                    UploadValuationFiles()
                                Catch exp As Exception
                                    _logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt79392Length52()) & exp.Message)

                                End Try


                                ' The summary is hosted as a maximised MDI child inside the
                                ' parent's PBfrm container.
                                summary.MdiParent = FrmDVSParentPage
                                summary.WindowState = FormWindowState.Maximized
                                FrmDVSParentPage.PBfrm.Controls.Add(summary)
                                summary.Show()
                                Try
                                    ' A failure here is logged only, because the summary is
                                    ' already on screen.
                                    ValuationRecord.deletefiles("")
                                Catch ex As Exception
                                    _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt73354Len34()) & ex.Message)

                                End Try

                            Else
' Reached both by Cancel and by the GoTo after an unsuccessful server update.
label:

                                TValuationtime.Enabled = True
                                Dim i As Integer = 0
                                For i = 0 To MarksTable.Rows.Count - 1
                                    ' Rebuilds each row from columns 0 to 4 and 7 to 10 of the
                                    ' existing row. Column 5 is forced to a fixed value and column
                                    ' 6 to the current author id.
                                    Dim lRow As String() = New String(10) {}
                                    lRow(0) = MarksTable.Rows(i)(0).ToString().Trim()
                                    lRow(1) = MarksTable.Rows(i)(1).ToString().Trim()
                                    lRow(2) = MarksTable.Rows(i)(2).ToString().Trim()
                                    lRow(3) = MarksTable.Rows(i)(3).ToString().Trim()
                                    lRow(4) = MarksTable.Rows(i)(4).ToString().Trim()
                                    lRow(5) = CStr(StringTable.ReadTextAt18Len2())
                                    lRow(6) = Frmlogin.authorid
                                    lRow(7) = MarksTable.Rows(i)(7).ToString().Trim()
                                    lRow(8) = MarksTable.Rows(i)(8).ToString().Trim()
                                    lRow(9) = MarksTable.Rows(i)(9).ToString().Trim()
                                    lRow(10) = MarksTable.Rows(i)(10).ToString().Trim()

                                    ' LoadDataRow with True updates a row whose primary key
                                    ' matches and otherwise appends one; either way the row is
                                    ' marked unchanged. The For bound is evaluated once, so
                                    ' appended rows are not revisited.
                                    MarksTable.LoadDataRow(lRow, True)
                                    MarksTable.AcceptChanges()
                                Next
                                Dim j As Integer = 0
                                ' Applies the same rewrite of columns 5 and 6 to every page row.
                                For j = 0 To PagesTable.Rows.Count - 1
                                    Dim lRow As String() = New String(10) {}
                                    lRow(0) = PagesTable.Rows(j)(0).ToString().Trim()
                                    lRow(1) = PagesTable.Rows(j)(1).ToString().Trim()
                                    lRow(2) = PagesTable.Rows(j)(2).ToString().Trim()
                                    lRow(3) = PagesTable.Rows(j)(3).ToString().Trim()
                                    lRow(4) = PagesTable.Rows(j)(4).ToString().Trim()
                                    lRow(5) = CStr(StringTable.ReadTextAt18Len2())
                                    lRow(6) = Frmlogin.authorid
                                    lRow(7) = PagesTable.Rows(j)(7).ToString().Trim()
                                    lRow(8) = PagesTable.Rows(j)(8).ToString().Trim()
                                    lRow(9) = PagesTable.Rows(j)(9).ToString().Trim()
                                    lRow(10) = PagesTable.Rows(j)(10).ToString().Trim()

                                    PagesTable.LoadDataRow(lRow, True)
                                    PagesTable.AcceptChanges()
                                Next

                            End If
                        Else

                            TValuationtime.Enabled = True
                            ' Shown when the mark row count differs from the question count.
                            MessageBox.Show(CStr(StringTable.ReadTextAt44834Len200()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End If


                    Else
                        TValuationtime.Enabled = True
                        ' Shown when MarksTable has no rows.
                        MessageBox.Show(CStr(StringTable.ReadTextAt44834Len200()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt73354Len34()) & ex.Message)

                End Try


            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt73354Len34()) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a stored count equals PendingCount. Online, it runs a stored
    ''' procedure keyed by strQPID. Offline, it reads the second column of the first matching row in
    ''' a cached table. Any exception is logged and the result stays False.
    ''' </summary>
    Private Function CheckValuationExists() As Boolean
        Dim boolAnwsered As Boolean = False

        Try

            If Frmlogin.isOffline = False Then

                _valuation.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = CStr(StringTable.DecodeStringAt40624Length38())
                _command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt68886Length10()), strQPID)
                _command.Connection = _valuation.sqlcon
                Dim dvsCount As Integer

                ' If the procedure returns no rows, ExecuteScalar yields Nothing, which
                ' Convert.ToInt32 turns into 0. For example, a count of 5 with PendingCount 5
                ' returns True.
                dvsCount = Convert.ToInt32(_command.ExecuteScalar())

                If dvsCount = PendingCount Then
                    boolAnwsered = True
                End If
            Else
                ' The offline path relies on the cached table already being loaded into _dataSet.
                If _dataSet.Tables(CStr(StringTable.DecodeStringAt40068Length42())).Rows.Count > 0 Then
                    Dim drFiltered As DataRow()
                    drFiltered = _dataSet.Tables(CStr(StringTable.DecodeStringAt40068Length42())).Select(CStr(StringTable.ReadTextAt24674Len12()) & strQPID & CStr(StringTable.ReadTextAt784Len2()))
                    If drFiltered.Length <> 0 Then
                        Dim courseid As Integer
                        ' ItemArray(1) is converted implicitly to Integer. A non-numeric value
                        ' throws, and the Catch below logs it and returns False.
                        courseid = drFiltered(0).ItemArray(1)
                        If courseid = PendingCount Then
                            boolAnwsered = True
                        End If

                    End If


                End If

            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt38712Length34()) & ex.Message)

        End Try
        Return boolAnwsered

    End Function

    ''' <summary>
    ''' Builds the annotation zip if it is missing and, when online, stores its bytes through a
    ''' stored procedure. Exceptions are swallowed at both levels, so nothing reaches the Catch in
    ''' OnSubmitClicked.
    ''' </summary>
    Private Sub UploadValuationFiles()
        Dim boolret As Boolean
        Try
            ' When the lower-cased DocumentPath equals a fixed value, nothing is written or
            ' uploaded.
            If DocumentPath.ToLower() = CStr(StringTable.ReadTextAt10Len2()) Then
                Exit Sub
            End If
            ' The graphics XML is written to CurrentUser only if that file does not yet exist.
            If System.IO.File.Exists(CurrentUser) = False Then
                boolret = AnnotationEngine.Graphics_WriteXML(CurrentUser)

            End If

            ' The zip is created only when absent, so a zip left by an earlier attempt is uploaded
            ' unchanged.
            If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt19026Len24()) & bundletype & CStr(StringTable.ReadTextAt18284Len8())) = False Then
                Annotation.Annotation_V_7.ZipFiles(CurrentUser, System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt19026Len24()) & bundletype & CStr(StringTable.ReadTextAt18284Len8()), bundletype)
            End If


            Dim bitmappingfile As Byte()
            If Frmlogin.isOffline = False Then
                bitmappingfile = ReadFileBytes(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt19026Len24()) & bundletype & CStr(StringTable.ReadTextAt18284Len8()))

                Try

                    _valuation.OpenWriterConnection()
                    ' The timeout is in seconds and stays set on the shared _command for later
                    ' calls here that do not reset it.
                    _command.CommandTimeout = 1000000
                    _command.Parameters.Clear()
                    _command.CommandType = CommandType.StoredProcedure
                    _command.CommandText = CStr(StringTable.ReadTextAt35976Len50())
                    _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt36394Len14()), bundletype)
                    _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt35110Len20()), bitmappingfile)
                    _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
                    _command.Connection = _valuation.sqlcon
                    _command.ExecuteNonQuery()
                    ' Local files are deleted only after ExecuteNonQuery completes without an
                    ' exception.
                    _valuation.deletefiles("")

                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads a whole file into a byte array sized from FileInfo.Length. Closing the BinaryReader
    ''' also closes the FileStream. On any exception, such as a missing file, the function falls
    ''' through and returns Nothing.
    ''' </summary>
    Private Function ReadFileBytes(ByVal filename As String) As Byte()

        Try
            Dim bytBLOB As Byte() = Nothing
            Dim fs As FileInfo

            Dim fs2 As FileStream
            Dim FileSize As Long
            fs = New FileInfo(filename)
            FileSize = fs.Length
            fs2 = New FileStream(filename, FileMode.Open, FileAccess.Read)
            Dim br As New BinaryReader(fs2)
            ' ReadBytes takes an Integer, so the Long length is narrowed. A length beyond Integer
            ' range throws and leads to Nothing.
            bytBLOB = br.ReadBytes(FileSize)
            br.Close()
            Return bytBLOB
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Recomputes grandfilteredmarks and dtFiltered from the marks stored for strTemplateID, then
    ''' calls MergeFilteredRows to rebuild SectionTable. Offline, no query runs and the table
    ''' already in _dataSet is used as it stands.
    ''' </summary>
    Private Sub ApplyFilteredMarks()

        Try
            ' Reset first, so the total stays 0 when no input rows are found.
            grandfilteredmarks = 0.0

            If Frmlogin.isOffline = False Then

                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.Text
                ' Doubling single quotes keeps the ID inside the SQL literal; for example, A'B
                ' becomes A''B.
                _command.CommandText = CStr(StringTable.ReadTextAt55260Len116()) & Replace(strTemplateID, "'", "''") & CStr(StringTable.ReadTextAt784Len2())
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                ' Closing before Fill is harmless, because a DataAdapter opens a closed connection
                ' itself and closes it again afterwards.
                _valuation.CloseConnection()
                ' Cleared first, because Fill adds to an existing table and would otherwise keep
                ' rows from an earlier template.
                If _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt4512Len28())) Then
                    _dataSet.Tables(CStr(StringTable.ReadTextAt4512Len28())).Clear()
                End If
                _logger.Info(Frmlogin.authorid & CStr(StringTable.DecodeStringAt37666Length96()))
                _adapter.Fill(_dataSet, CStr(StringTable.ReadTextAt4512Len28()))
            Else


            End If

            If _dataSet.Tables(CStr(StringTable.ReadTextAt4512Len28())).Rows.Count <> 0 Then

                Dim inputmarks As DataTable = _dataSet.Tables(CStr(StringTable.ReadTextAt4512Len28()))
                ' The external rule object receives the raw marks and ImagesTable and returns the
                ' filtered mark table.
                Dim itemnvalues = New mDVSFilterationRuleDLL.clsmDVSFilterationRule(inputmarks, ImagesTable)
                Dim dtFilteredValues = itemnvalues.GetFilteredMarks()
                ' Compute applies a fixed aggregate and filter over the filtered rows to produce
                ' the grand total shown in the confirmation.
                grandfilteredmarks = dtFilteredValues.Compute(CStr(StringTable.ReadTextAt81582Len34()), CStr(StringTable.ReadTextAt81444Len36()))
                dtFiltered = dtFilteredValues
                _logger.Info(Frmlogin.authorid & CStr(StringTable.DecodeStringAt69072Length76()))
            End If

            ' Runs whether or not rows were found, using whatever dtFiltered currently holds.
            MergeFilteredRows()


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt33678Len36()) & ex.Message)
        Finally
            ' The Finally block closes the connection only if an exception left it open.
            If (_valuation.sqlcon.State = ConnectionState.Open) Then
                _valuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies into TempTable the mark rows whose key matches a filtered rule row. Each copy takes
    ''' one column from the rule row and bundletype for another. The result is published as
    ''' SectionTable. Errors are logged and leave SectionTable unchanged.
    ''' </summary>
    Private Sub MergeFilteredRows()
        Try
            Dim drRuleclone As DataRow()

            If ChoicesTable.Rows.Count > 0 Then
                ' ChoicesTable is emptied on every call, even when nothing is merged.
                ChoicesTable.Rows.Clear()
            End If

            ' VB's And evaluates both sides, so both tables must exist even when MarksTable is
            ' empty.
            If MarksTable.Rows.Count <> 0 And dtFiltered.Rows.Count <> 0 Then

                drRuleclone = dtFiltered.Select(CStr(StringTable.ReadTextAt75268Len24()))

                If drRuleclone.Length <> 0 Then

                    ' Resets TempTable to an empty copy of the MarksTable layout before any rows
                    ' are added. When no rule rows are selected this is skipped, and SectionTable
                    ' receives TempTable as an earlier call left it.
                    FindValuationdtFormat()

                    Dim i As Integer = 0
                    Dim j As Integer = 0

                    For i = 0 To drRuleclone.Length - 1

                        Dim drConts As DataRow()
                        drConts = MarksTable.Select(CStr(StringTable.ReadTextAt74946Len26()) & drRuleclone(i)(CStr(StringTable.ReadTextAt18184Len20())).ToString().Trim() & CStr(StringTable.ReadTextAt784Len2()))
                        If drConts.Length <> 0 Then
                            ' Only the first matched row is compared after trimming. When it
                            ' agrees, every matched mark row is copied.
                            If drRuleclone(i)(CStr(StringTable.ReadTextAt18184Len20())).ToString().Trim() = drConts(0)(CStr(StringTable.ReadTextAt18184Len20())).ToString().Trim() Then
                                For j = 0 To drConts.Length - 1
                                    AnswerRow = TempTable.NewRow()
                                    AnswerRow(CStr(StringTable.ReadTextAt27176Len8())) = drConts(j)(CStr(StringTable.ReadTextAt27176Len8())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt8464Len6())) = drConts(j)(CStr(StringTable.ReadTextAt8464Len6())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt47274Len14())) = drConts(j)(CStr(StringTable.ReadTextAt47274Len14())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt47152Len24())) = drConts(j)(CStr(StringTable.ReadTextAt47152Len24())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt19266Len20())) = drConts(j)(CStr(StringTable.ReadTextAt19266Len20())).ToString().Trim()
                                    ' This column comes from the rule row, not the mark row, so
                                    ' the copy carries the filtered value.
                                    AnswerRow(CStr(StringTable.ReadTextAt1352Len22())) = drRuleclone(i)(CStr(StringTable.ReadTextAt76674Len30())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt30532Len16())) = drConts(j)(CStr(StringTable.ReadTextAt30532Len16())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt18750Len30())) = drConts(j)(CStr(StringTable.ReadTextAt18750Len30())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt18184Len20())) = drConts(j)(CStr(StringTable.ReadTextAt18184Len20())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt7150Len12())) = drConts(j)(CStr(StringTable.ReadTextAt7150Len12())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt43668Len22())) = drConts(j)(CStr(StringTable.ReadTextAt43668Len22())).ToString().Trim()
                                    AnswerRow(CStr(StringTable.ReadTextAt36396Len12())) = bundletype
                                    TempTable.Rows.Add(AnswerRow)
                                Next

                            End If


                        End If

                    Next

                End If

            End If

            ' Assigns the same object rather than a copy, so later changes to TempTable are
            ' visible through SectionTable.
            SectionTable = TempTable

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt32972Len96()) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes each subfolder of the valuation folder recursively. A failure on one folder is
    ''' logged and the loop moves on to the next. Errors from GetDirectories itself are not caught
    ''' here.
    ''' </summary>
    Protected Sub DeleteValuationFolders()
        Dim intfoldercount As Integer = Directory.GetDirectories(getfolderpathforvaluation()).Length

        Dim stra() As String
        Dim i As Integer

        stra = Directory.GetDirectories(getfolderpathforvaluation())


        If intfoldercount <> 0 Then
            For i = 0 To intfoldercount - 1
                Try
                    Directory.Delete(stra(i), True)
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt29476Len34()) & ex.Message)
                End Try
            Next

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds PagesTable from MarksTable sorted by one column, collapsing rows that share an id
    ''' prefix into summed footer rows. It moves intRow forward by hand to skip the rows a group has
    ''' already consumed, which assumes each group's rows are contiguous in the sort and start at
    ''' the current row.
    ''' </summary>
    Protected Sub GroupMarkRows()
        Dim dtSorted As DataTable
        Dim dvMarks As DataView
        Dim intRow As Integer
        Dim drGroup As DataRow()
        Dim intTotal As Integer
        Dim intSub As Integer
        Dim intPart As Integer
        Dim drSubGroup As DataRow()
        Dim intSubTotal As Integer
        Dim intSubRow As Integer
        Dim drSingle As DataRow()
        Try
            intRow = 0

            If PagesTable.Rows.Count <> 0 Then
                PagesTable.Rows.Clear()
            End If

            dvMarks = New DataView(MarksTable)
            dvMarks.Sort = CStr(StringTable.ReadTextAt43668Len22())
            ' AcceptChanges also commits any pending edits in MarksTable itself. ToTable then
            ' copies the rows in sorted order.
            dvMarks.Table.AcceptChanges()
            dtSorted = dvMarks.ToTable()

            For intRow = 0 To dtSorted.Rows.Count - 1

                ' Ids longer than two characters are grouped by their first two characters;
                ' shorter ids are copied singly in the Else branch.
                If dtSorted.Rows(intRow)(1).ToString().Trim().Length > 2 Then
                    drGroup = dtSorted.Select(CStr(StringTable.ReadTextAt30646Len40()) & dtSorted.Rows(intRow)(1).ToString().Trim().Substring(0, 2) & CStr(StringTable.ReadTextAt784Len2()))
                    ' A group of exactly one row is copied unchanged, and the loop advances
                    ' normally.
                    If drGroup.Length = 1 Then
                        FooterRow = PagesTable.NewRow()
                        FooterRow(CStr(StringTable.ReadTextAt27176Len8())) = drGroup(0)(0).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt8464Len6())) = drGroup(0)(1).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt47274Len14())) = drGroup(0)(2).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt47152Len24())) = drGroup(0)(3).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt19266Len20())) = drGroup(0)(4).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt1352Len22())) = drGroup(0)(5).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt30532Len16())) = drGroup(0)(6).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt18750Len30())) = drGroup(0)(7).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt18184Len20())) = drGroup(0)(8).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt7150Len12())) = drGroup(0)(9).ToString().Trim()
                        FooterRow(CStr(StringTable.ReadTextAt43668Len22())) = drGroup(0)(10).ToString().Trim()
                        PagesTable.Rows.Add(FooterRow)
                    Else
                        ' Only the last FooterRow built in this loop is added, carrying the
                        ' two-character id and the running total in columns 3 and 7. For values 2,
                        ' 3.5 and 4, the total goes 2, then CInt(5.5) = 6 by banker's rounding,
                        ' then 10.
                        If drGroup(0)(9).ToString().Trim() = CStr(StringTable.ReadTextAt13946Len2()) Then
                            intSub = 0
                            intTotal = 0
                            For intSub = 0 To drGroup.Length - 1
                                FooterRow = PagesTable.NewRow()
                                intTotal = CInt(intTotal + CDbl(drGroup(intSub)(7).ToString().Trim()))
                                FooterRow(CStr(StringTable.ReadTextAt27176Len8())) = drGroup(intSub)(0).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt8464Len6())) = drGroup(intSub)(1).ToString().Trim().Substring(0, 2)
                                FooterRow(CStr(StringTable.ReadTextAt47274Len14())) = drGroup(intSub)(2).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt47152Len24())) = intTotal
                                FooterRow(CStr(StringTable.ReadTextAt19266Len20())) = drGroup(intSub)(4).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt1352Len22())) = drGroup(intSub)(5).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt30532Len16())) = drGroup(intSub)(6).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt18750Len30())) = intTotal
                                FooterRow(CStr(StringTable.ReadTextAt18184Len20())) = drGroup(intSub)(8).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt7150Len12())) = drGroup(intSub)(9).ToString().Trim()
                                FooterRow(CStr(StringTable.ReadTextAt43668Len22())) = drGroup(intSub)(10).ToString().Trim()
                                ' Together with the decrement after the branch and the For step,
                                ' this moves intRow past the whole group.
                                intRow = intRow + 1
                            Next
                            PagesTable.Rows.Add(FooterRow)
                        Else
                            intPart = 0
                            For intPart = 0 To drGroup.Length - 1
                                ' Sub-groups are keyed on the first three characters, and one
                                ' summed row is added per sub-group.
                                drSubGroup = dtSorted.Select(CStr(StringTable.ReadTextAt29910Len40()) & drGroup(intPart)(1).ToString().Trim().Substring(0, 3) & CStr(StringTable.ReadTextAt784Len2()))
                                intSubRow = 0
                                intSubTotal = 0
                                For intSubRow = 0 To drSubGroup.Length - 1
                                    FooterRow = PagesTable.NewRow()
                                    intSubTotal = CInt(intSubTotal + CDbl(drSubGroup(intSubRow)(7).ToString().Trim()))
                                    FooterRow(CStr(StringTable.ReadTextAt27176Len8())) = drSubGroup(intSubRow)(0).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt8464Len6())) = drSubGroup(intSubRow)(1).ToString().Trim().Substring(0, 3)
                                    FooterRow(CStr(StringTable.ReadTextAt47274Len14())) = drSubGroup(intSubRow)(2).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt47152Len24())) = intSubTotal
                                    FooterRow(CStr(StringTable.ReadTextAt19266Len20())) = drSubGroup(intSubRow)(4).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt1352Len22())) = drSubGroup(intSubRow)(5).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt30532Len16())) = drSubGroup(intSubRow)(6).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt18750Len30())) = intSubTotal
                                    FooterRow(CStr(StringTable.ReadTextAt18184Len20())) = drSubGroup(intSubRow)(8).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt7150Len12())) = drSubGroup(intSubRow)(9).ToString().Trim()
                                    FooterRow(CStr(StringTable.ReadTextAt43668Len22())) = drSubGroup(intSubRow)(10).ToString().Trim()
                                    intRow = intRow + 1
                                Next
                                PagesTable.Rows.Add(FooterRow)
                                ' Skips a single extra part when the sub-group had more than one
                                ' row.
                                If drSubGroup.Length > 1 Then
                                    intPart = intPart + 1
                                End If
                            Next
                        End If
                        ' Offsets the For loop's own increment so the net advance equals the rows
                        ' consumed.
                        intRow = intRow - 1
                    End If
                Else
                    ' Copies the first row whose id equals the current one. Repeated short ids
                    ' each copy that same first row again.
                    drSingle = dtSorted.Select(CStr(StringTable.ReadTextAt28866Len10()) & dtSorted.Rows(intRow)(1).ToString().Trim() & CStr(StringTable.ReadTextAt784Len2()))
                    FooterRow = PagesTable.NewRow()
                    FooterRow(CStr(StringTable.ReadTextAt27176Len8())) = drSingle(0)(0).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt8464Len6())) = drSingle(0)(1).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt47274Len14())) = drSingle(0)(2).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt47152Len24())) = drSingle(0)(3).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt19266Len20())) = drSingle(0)(4).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt1352Len22())) = drSingle(0)(5).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt30532Len16())) = drSingle(0)(6).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt18750Len30())) = drSingle(0)(7).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt18184Len20())) = drSingle(0)(8).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt7150Len12())) = drSingle(0)(9).ToString().Trim()
                    FooterRow(CStr(StringTable.ReadTextAt43668Len22())) = drSingle(0)(10).ToString().Trim()
                    PagesTable.Rows.Add(FooterRow)
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt28526Len56()) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each call replaces ResultTable. The first column has no DataType set and so defaults to
    ''' String.
    ''' </summary>
    Protected Sub CreateResultSchema()
        Try

            Dim resultColumn As DataColumn
            ' If an exception occurs after this line, ResultTable is left as a new table with only
            ' the columns added so far.
            ResultTable = New DataTable(CStr(StringTable.ReadTextAt26990Len22()))

            resultColumn = New DataColumn
            resultColumn.ColumnName = CStr(StringTable.ReadTextAt8464Len6())

            ResultTable.Columns.Add(resultColumn)

            resultColumn = New DataColumn
            resultColumn.ColumnName = CStr(StringTable.ReadTextAt9972Len30())
            ' The second column's type is resolved by name at run time through Type.GetType.
            resultColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt6170Len28()))

            ResultTable.Columns.Add(resultColumn)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt25612Len42()) & ex.Message)
        End Try



    End Sub


    ''' <summary>
    ''' TempTable takes the layout of MarksTable (the mark columns and the ASAL id), so that
    ''' MergeFilteredRows can copy the filtered mark rows into it.
    ''' </summary>
    Private Sub FindValuationdtFormat()
        ' Clone copies columns and constraints but no rows, so each call gives TempTable a new,
        ' empty table object.
        TempTable = MarksTable.Clone()
    End Sub

End Class
