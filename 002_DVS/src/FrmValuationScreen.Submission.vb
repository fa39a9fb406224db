' Ends a valuation: it checks that the work may be submitted, confirms the marks, uploads the
' annotations and then hands the results to the status and summary forms. ValidateSubmission runs
' the checks and calls ConfirmSubmission. The shared isNonSME flag, set by LoadNonSmeFlag, picks
' the marks to use: for "Yes", ComputeFilteredMarks applies the filtration rule and
' BuildScoredRows builds ResultTable; otherwise AnswerTable is used unchanged.
' SaveAnnotationArchive, with ReadFileBytes, zips and stores the annotations before the status
' form runs. All database steps share _command, _dataAdapter and the _valuation2 connection. The
' TValuationtime timer is stopped during the checks and started again on each path that refuses
' submission.
Imports DVS
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Drawing2D
Imports AxAcroPDFLib
Imports DVSComponents
Imports log4net
Imports System.Xml
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds "Yes" or "No" from LoadNonSmeFlag and is read by ConfirmSubmission. It is Shared, so
    ''' one value serves every instance of the form. Until it is set it is Nothing, which does not
    ''' equal "Yes", so the unfiltered path is taken.
    ''' </summary>
    Public Shared isNonSME As String

    ''' <summary>
    ''' Runs the submission checks in a fixed order: page-count limit, paragraph grace marks, mark
    ''' validation, annotation check, every question attempted, then minimum time. Only when all of
    ''' them pass does ConfirmSubmission run. Each check that blocks submission shows a message,
    ''' restarts the timer and returns. Any exception is logged, and the timer then stays stopped.
    ''' </summary>
    Private Sub ValidateSubmission(sender As Object, e As EventArgs)
        Try
            ' The timer stays stopped while the dialogs are open, so time spent on them is not
            ' counted.
            TValuationtime.Enabled = False
            ' By VB operator order this reads (TotalPageCount >= 75) = True. Submission is
            ' blocked here only when IsIncomplete is False.
            If TotalPageCount >= 75 = True Then
                If IsIncomplete = False Then
                    MsgBox("Total time taken by you is  " + TotalPageCount.ToString + " minutes , Please End the Valuation.", (MsgBoxStyle.OkOnly), "IEValuation")
                    TValuationtime.Enabled = True
                    Exit Sub
                End If
            End If
            ' Any annotation row of type PARAGRAPH GRACE blocks submission. Its narratives are
            ' joined into the message.
            If AnnotationTable.Rows.Count > 0 Then
                Dim filterString As String
                filterString = String.Empty
                Dim ParagraphWiseGrace() As DataRow = AnnotationTable.Select("[Grace Mark Type]='PARAGRAPH GRACE'")
                If ParagraphWiseGrace.Length <> 0 Then
                    For i As Integer = 0 To ParagraphWiseGrace.Length - 1
                        filterString += ParagraphWiseGrace(i)("Narrative") + ",  "
                    Next
                    ' The trailing separator is cut, so for narratives A and B the text "A,  B,
                    ' " is shown as "A,  B".
                    MsgBox("Grace mark has awarded to the paragraph " + filterString.Substring(0, filterString.Length - 3), (MsgBoxStyle.OkOnly), "IEValuation")
                    TValuationtime.Enabled = True
                    Exit Sub
                End If
            End If
            ValidateAllMarks()
            ' Everything below runs only when this returns True. When it returns False, the method
            ' ends without starting the timer again.
            If CheckforAnnotationRequiredinAllPages() Then
                ' The connection-failure dialog is modal. When it closes, the code goes on whether
                ' or not the network has come back.
                If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then frmConnectionFailure.ShowDialog()
                If AnswerTable.Rows.Count <> 0 Then
                    ' The shown obtained mark is rounded up to a whole number, so 37.2 becomes 38.
                    ' A label that is not numeric throws, and the exception is logged.
                    lblObtainedmark.Text = Math.Ceiling(CDbl(lblObtainedmark.Text.Trim())).ToString()
                    Dim Attemptedquestion As Integer = AnswerTable.Rows.Count
                    ' The number of answer rows must equal the total question count on the label.
                    ' For example, 9 answers against a count of 10 gives the "Please Attempt all
                    ' Question" warning.
                    If CInt(Lbtntotalquestioncount.Text.Trim()) = Attemptedquestion Then
                        'To show the Total Time Taken for whole valuation
                        If CInt(lblminutes.Text.Trim()) < Valuation.intMinValuationtime Then
                            If Valuation.strMandatoryTimeEvaluation.ToUpper() = "YES" Then
                                MessageBox.Show("Please complete the valuation for  " + Valuation.intMinValuationtime.ToString() + " minutes", "IEValuation")
                                TValuationtime.Enabled = True
                                Exit Sub
                            Else
                                MessageBox.Show("Please complete the valuation for  " + Valuation.intMinValuationtime.ToString() + " minutes", "IEValuation")
                                ' The completion dialog must set flag to "Yes" for submission to
                                ' go ahead. Any other value restarts the timer.
                                Dim frmcompletion As New FrmValuationCompletion(strasid)
                                frmcompletion.ShowDialog()
                                If frmcompletion.flag = "Yes" Then
                                    ConfirmSubmission()
                                Else
                                    TValuationtime.Enabled = True
                                    Exit Sub
                                End If
                                ' Returning here keeps ConfirmSubmission below from running a
                                ' second time after the dialog path.
                                Exit Sub
                            End If
                        End If
                        ConfirmSubmission()
                    Else
                        MessageBox.Show("Please Attempt all Question", "IEValuation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        TValuationtime.Enabled = True
                    End If
                Else
                    MessageBox.Show("Please Attempt all Question", "IEValuation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    TValuationtime.Enabled = True
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + " EndValuationToolStripButton_Click()" & " - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the marks table, asks the user to confirm, stores the annotation archive and shows the
    ''' status form. When the server update succeeds online, it returns to the parent page and opens
    ''' the end summary. The timer is restarted on every path where the valuation stays open.
    ''' </summary>
    Private Sub ConfirmSubmission()
        Try

            Dim statusindication As FrmStatusIndication
            Dim frmendsumy As FrmEndSummary
            ' For non-SME, ComputeFilteredMarks sets grandfilteredmarks and, through
            ' BuildScoredRows, ResultTable. Otherwise ResultTable points to AnswerTable itself,
            ' and grandfilteredmarks keeps whatever value it had.
            If isNonSME = "Yes" Then
                ComputeFilteredMarks()
            Else
                ResultTable = AnswerTable
            End If

            ' TotalMarks is rounded up, so 41.5 becomes 42.
            TotalMarks = Math.Ceiling(TotalMarks)
            If isNonSME = "Yes" Then
                ConfirmResult = MessageBox.Show("Total Marks  " + lblMaxmark.Text + " / " + CStr(grandfilteredmarks) + "; " + "As per your First attempts ; Do you want to confirm the Final marks?", "IEValuation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            Else
                ConfirmResult = MessageBox.Show("Do you want to confirm the final marks?", "IEValuation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            End If
            ' Cancel turns the timer back on.
            If ConfirmResult = DialogResult.OK Then
                If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then frmConnectionFailure.ShowDialog()
                ' A False result stops submission here. That covers a failed upload, an exception
                ' and offline mode whenever there are annotation tables.
                If SaveAnnotationArchive() = False Then
                    MessageBox.Show("Server down, Please Click End Valuation Again", "IEValuation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    TValuationtime.Enabled = True
                    Exit Sub
                Else
                    ' The status form gets the chosen result table and marks and reports back
                    ' through strserverupdation.
                    statusindication = New FrmStatusIndication(ResultTable, strasid, grandfilteredmarks, TxtFeedback.Text.Trim(), CStr(ValuationDate), strcourseid, ValuationKey, strTemplateID)
                    statusindication.ShowDialog()
                    ' This branch runs only online. When offline, the else branch runs whatever
                    ' the status form reports.
                    If statusindication.strserverupdation = "Yes" And Frmlogin.isOffline = False Then

                        ' The connection is disposed before the parent page becomes active again.
                        _connection.Dispose()
                        FrmDVSParentPage.BtnAllocation.Enabled = True
                        FrmDVSParentPage.BtnProfile.Enabled = True
                        FrmDVSParentPage.BtnStartValuation.Enabled = True
                        FrmDVSParentPage.BtnSummary.Enabled = True
                        FrmDVSParentPage.PBHome.Enabled = True
                        FrmDVSParentPage.Show()
                        Me.Hide()
                        ' The summary opens as a maximized MDI child inside the parent's PBfrm
                        ' panel, while this form is hidden.
                        frmendsumy = New FrmEndSummary(strcoursename, strasid, strcourseid, ResultTable, grandfilteredmarks, ValuationKey, strQPID, strTemplateID, lblMaxmark.Text)
                        frmendsumy.MdiParent = FrmDVSParentPage
                        frmendsumy.WindowState = FormWindowState.Maximized
                        FrmDVSParentPage.PBfrm.Controls.Add(frmendsumy)
                        frmendsumy.Show()
                    Else
                        MessageBox.Show("Server down, Please Click End Valuation Again", "IEValuation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        TValuationtime.Enabled = True
                    End If
                    ' The status form is disposed after either branch, once strserverupdation has
                    ' been read.
                    statusindication.Dispose()

                End If
            Else
                TValuationtime.Enabled = True
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + " EndValuation()" & " - " & ex.Message())
        End Try
    End Sub

    ''Purpose: to check if the asid belong to Grace based Dept(Non SME).
    Private Sub LoadNonSmeFlag(ByVal asid As String)
        ' Asks the ChkValuationType_IsNonSME stored procedure whether the asid belongs to a
        ' grace-based department, and sets the shared isNonSME flag from the answer.
        Dim IsNonSmevalue As Boolean
        Try
            _valuation2.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = "ChkValuationType_IsNonSME"
            _command.Parameters.AddWithValue("@Asid", asid)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            ' The scalar is converted to Boolean here. If the call or the conversion throws,
            ' isNonSME keeps its earlier value and the error is logged.
            IsNonSmevalue = _command.ExecuteScalar()
            If IsNonSmevalue = True Then
                isNonSME = "Yes"
            Else
                isNonSME = "No"
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + " CheckNonSME()" & " -" & ex.Message())
        Finally


            ' The connection is closed only if it is open, both on success and after an error.
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the archive was uploaded or when the annotation dataset has no tables. It
    ''' returns False on any exception, when the XML was not written, and when offline with tables
    ''' present. Files are named stream_&lt;ValuationKey&gt;.xml and .zip under the Annotation
    ''' folder of the application base directory.
    ''' </summary>
    Private Function SaveAnnotationArchive()
        Dim Annotation_ds_ret As Boolean = False
        Dim bytes() As Byte
        Dim isuploadsucceed As Boolean
        Try
            ZipPath = AppDomain.CurrentDomain.BaseDirectory() + "Annotation/" + "stream_" + ValuationKey + ".xml"             'Getting the Annotation xml final file path
            ' Files left from an earlier attempt are removed first, so the XML and the zip are
            ' written again from the current annotations.
            If System.IO.File.Exists(ZipPath) Then System.IO.File.Delete(ZipPath)
            If System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory() + "Annotation/" + "stream_" + ValuationKey + ".zip") Then System.IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory() + "Annotation/" + "stream_" + ValuationKey + ".zip")
            ' The XML is always written here, because the delete just above means the file cannot
            ' exist at this point.
            If System.IO.File.Exists(ZipPath) = False Then
                isuploadsucceed = AnnotationControl.Graphics_WriteXML(ZipPath)
            End If
            ' Both zipping and upload depend on the XML file existing. If Graphics_WriteXML did
            ' not create it, the result stays False.
            If AnnotationControl.getAnnotationDataset().Tables.Count > 0 Then
                If System.IO.File.Exists(ZipPath) = True Then
                    If System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory() + "Annotation/" + "stream_" + ValuationKey + ".zip") = False Then
                        Annotation.Annotation_V_7.ZipFiles(ZipPath, AppDomain.CurrentDomain.BaseDirectory() + "Annotation/" + "stream_" + ValuationKey + ".zip", ValuationKey)
                    End If
                    ' Offline, the zip is still written, but nothing is uploaded and the result
                    ' stays False.
                    If Frmlogin.isOffline = False Then
                        bytes = ReadFileBytes((AppDomain.CurrentDomain.BaseDirectory() + "Annotation/" + "stream_" + ValuationKey + ".zip"))
                        _valuation2.OpenWriterConnection()
                        ' SqlCommand timeouts are in seconds, so 1000000 is about 11.6 days. The
                        ' value stays on the shared _command for later calls that reuse it.
                        _command.CommandTimeout = 1000000
                        _command.Parameters.Clear()
                        _command.CommandType = CommandType.StoredProcedure
                        _command.CommandText = "Store_Annotation_Stream_byte"
                        _command.Parameters.AddWithValue("@stranswerid", ValuationKey)
                        _command.Parameters.AddWithValue("@IMG", bytes)
                        _command.Parameters.AddWithValue("@authorid", Frmlogin.authorid)
                        _command.Connection = _valuation2.sqlcon
                        _command.ExecuteNonQuery()
                        Annotation_ds_ret = True
                    End If
                End If
            Else
                ' With no annotation tables, nothing is zipped or uploaded, and the save counts as
                ' a success.
                Annotation_ds_ret = True
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + " save_Annotation_Details()" & " - " & ex.Message)
        Finally
            ' The open connection is closed on every path, including after an exception.
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
        Return Annotation_ds_ret
    End Function

    ''' <summary>
    ''' Reads a whole file into a byte array. It returns Nothing, and logs the error, if the file
    ''' can't be read.
    ''' </summary>
    Private Function ReadFileBytes(ByVal _FileName As String) As Byte()
        Try
            ' Declare variables 
            Dim _Buffer() As Byte = Nothing
            Dim _FileInfo As New FileInfo(_FileName)

            ' The size is taken from FileInfo and narrowed with CInt. A file larger than
            ' Integer.MaxValue bytes throws, and Nothing is returned.
            Dim _Length As Long = _FileInfo.Length

            ' Open file for reading using FileStream 
            Dim _FileStream As New System.IO.FileStream(_FileName, System.IO.FileMode.Open,
            System.IO.FileAccess.Read)
            Dim _BinaryReader As New System.IO.BinaryReader(_FileStream)

            ' ReadBytes returns the specified number of bytes from the stream, starting 
            ' from byte 0  

            _Buffer = _BinaryReader.ReadBytes(CInt(_Length))

            _BinaryReader.Close()
            _FileStream.Close()

            Return _Buffer

        Catch e As Exception

            _logger.Error(Frmlogin.authorid + " FileToByteArray()" & " -" & e.Message)

        End Try
        ' Reached only after an exception, because the success path returns earlier.
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the template's flat question list into the DMD_DB_ASQ table of _dataSet and applies
    ''' the filtration rule with RuleTable. It then sums the filtered FreshMark values into
    ''' grandfilteredmarks, keeps the filtered table in dtFiltered and calls BuildScoredRows to
    ''' build ResultTable.
    ''' </summary>
    Private Sub ComputeFilteredMarks()
        Dim dtable_Filteration As DataTable
        Dim dtTemp_table As DataTable
        Dim obj As mDVSFilterationRuleDLL.clsmDVSFilterationRule
        Try
            ' Reset first, so an empty question list or an error leaves a total of zero.
            grandfilteredmarks = 0.0
            If Frmlogin.isOffline = False Then

                _valuation2.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.Text
                _command.CommandText = "select Sequencenumber [QuestionNumber],Narrative,max_freshmark [Max_Mark] from Generateflatstrctureoftemplate where TemplateStructID=@TemplateStructID"
                _command.Parameters.AddWithValue("@TemplateStructID", strTemplateID)
                _dataAdapter.SelectCommand = _command
                _command.Connection = _valuation2.sqlcon
                ' Closing the connection before Fill is allowed, because a DataAdapter opens a
                ' closed connection for Fill and closes it again afterwards.
                _valuation2.CloseConnection()
                If _dataSet.Tables.Contains("DMD_DB_ASQ") Then
                    _dataSet.Tables("DMD_DB_ASQ").Clear()
                End If
                _dataAdapter.Fill(_dataSet, "DMD_DB_ASQ")
            End If

            ' Offline, no query runs, and whatever DMD_DB_ASQ table _dataSet already holds is
            ' used.
            If Not _dataSet.Tables("DMD_DB_ASQ").Rows.Count = 0 Then
                dtTemp_table = _dataSet.Tables("DMD_DB_ASQ")

                obj = New mDVSFilterationRuleDLL.clsmDVSFilterationRule(dtTemp_table, RuleTable)
                dtable_Filteration = obj.GetFilteredMarks()

                ' Compute adds the FreshMark column across all filtered rows. For rows of 3, 4.5
                ' and 2, grandfilteredmarks is 9.5.
                grandfilteredmarks = CDbl(dtable_Filteration.Compute("SUM([FreshMark])", ""))

                dtFiltered = dtable_Filteration


            End If
            BuildScoredRows()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + " findfilterationmarks()" & " - " & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ScoredTable from AnswerTable using dtFiltered. Each answer row is kept only when a
    ''' FRESH MARK row in dtFiltered has a Schememarkid equal to that answer's QuestionNumber. Its
    ''' Mark is replaced with that row's Grace Mark, and the result becomes ResultTable.
    ''' </summary>
    Private Sub BuildScoredRows()
        Dim pagenodrow() As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim attemptpage() As DataRow
        Try

            If FilteredMarksTable.Rows.Count > 0 Then
                FilteredMarksTable.Rows.Clear()
            End If

            ' If AnswerTable, dtFiltered or the FRESH MARK selection is empty, ScoredTable is not
            ' cloned again, and ResultTable takes whatever ScoredTable already holds.
            If Not AnswerTable.Rows.Count = 0 And Not dtFiltered.Rows.Count = 0 Then
                pagenodrow = dtFiltered.Select("[Marking Type]='FRESH MARK'")
                If Not pagenodrow.Length = 0 Then

                    InitializeScoredTable()


                    i = 0
                    j = 0
                    For i = 0 To pagenodrow.Length - 1
                        ' The match is on AnswerTable's QuestionNumber column against the filtered
                        ' row's Schememarkid. The first match must also carry the same
                        ' Schememarkid.
                        attemptpage = AnswerTable.Select("QuestionNumber='" & pagenodrow(i)("Schememarkid").ToString().Trim + "'")
                        If Not attemptpage.Length = 0 Then
                            If pagenodrow(i)("Schememarkid").ToString().Trim = attemptpage(0)("Schememarkid").ToString().Trim() Then
                                For j = 0 To attemptpage.Length - 1
                                    ScoredRow = ScoredTable.NewRow()

                                    ScoredRow("Asmid") = attemptpage(j)("Asmid").ToString().Trim()
                                    ScoredRow("QuestionNumber") = attemptpage(j)("QuestionNumber").ToString().Trim()
                                    ScoredRow("Pagedisplayid") = attemptpage(j)("Pagedisplayid").ToString().Trim()
                                    ScoredRow("pagearrangenumber") = attemptpage(j)("pagearrangenumber").ToString().Trim()
                                    ScoredRow("PageNumber") = attemptpage(j)("PageNumber").ToString().Trim()
                                    ' Only the mark comes from the filtered row. For Schememarkid
                                    ' Q3 with Grace Mark 4 and two answer rows on pages 2 and 5,
                                    ' two rows are added, each with Mark 4.
                                    ScoredRow("Mark") = pagenodrow(i)("Grace Mark").ToString().Trim()
                                    ScoredRow("Parentmark") = attemptpage(j)("Parentmark").ToString().Trim()
                                    ScoredRow("Parentschememarkid") = attemptpage(j)("Parentschememarkid").ToString().Trim()
                                    ScoredRow("Schememarkid") = attemptpage(j)("Schememarkid").ToString().Trim()
                                    ScoredRow("Annotated") = attemptpage(j)("Annotated").ToString().Trim()
                                    ScoredRow("AttemptType") = attemptpage(j)("AttemptType").ToString().Trim()
                                    ScoredRow("asid") = ValuationKey

                                    ScoredTable.Rows.Add(ScoredRow)

                                Next


                            End If
                        End If

                    Next
                End If

            End If
            ' Runs even when no rows were added, so ResultTable always points to ScoredTable after
            ' this method.
            ResultTable = ScoredTable

        Catch ex As Exception

            _logger.Error(Frmlogin.authorid + " Reconstruct_dtgridmainquestion()" & " - " & ex.Message())

        End Try
    End Sub

    ''' <summary>
    ''' Deletes every subfolder under the valuation folder, with all its contents. Files directly in
    ''' that folder are kept.
    ''' </summary>
    Protected Sub ClearValuationFolders()
        Dim no_folder As Integer = Directory.GetDirectories(getfolderpathforvaluation()).Length()
        Dim arr_file() As String = Directory.GetDirectories(getfolderpathforvaluation())
        Dim i As Integer
        If no_folder <> 0 Then
            For i = 0 To no_folder - 1
                Try
                    ' Each folder has its own Try, so one failed delete is logged and the rest are
                    ' still removed.
                    Directory.Delete(arr_file(i), True)
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid + " remove_tempstoragefile()" + " - " + ex.Message())
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills SummaryTable from a copy of AnswerTable sorted by AttemptType. Rows are read by
    ''' position: 0 Asmid, 1 QuestionNumber, 2 Pagedisplayid, 3 pagearrangenumber, 4 PageNumber, 5
    ''' Mark, 6 Parentmark, 7 Parentschememarkid, 8 Schememarkid, 9 Annotated, 10 AttemptType.
    ''' Grouped rows are merged into one summary row carrying running sums, and k is moved past the
    ''' rows consumed.
    ''' </summary>
    Protected Sub BuildSummaryRows()
        Dim k As Integer
        Try
            k = 0
            If Not SummaryTable.Rows.Count = 0 Then
                SummaryTable.Rows.Clear()
            End If

            Dim dv As DataView = New DataView(AnswerTable)
            dv.Sort = "AttemptType"

            ' DataView.Table is AnswerTable itself, so this commits AnswerTable's pending changes.
            dv.Table.AcceptChanges()

            Dim ds As DataTable = dv.ToTable

            For k = 0 To ds.Rows.Count - 1

                If ds.Rows(k)(1).ToString().Trim().Length > 2 Then
                    ' For a question number longer than two characters, rows are grouped by
                    ' pagearrangenumber equal to its first two characters. For example, Q1a groups
                    ' on Q1.
                    Dim _select() As DataRow = ds.Select("pagearrangenumber='" & ds.Rows(k)(1).ToString().Trim().Substring(0, 2) & "'")
                    ' A single match is copied as it is, with no summing.
                    If _select.Length = 1 Then

                        SummaryRow = SummaryTable.NewRow()

                        SummaryRow("Asmid") = _select(0)(0).ToString().Trim()
                        SummaryRow("QuestionNumber") = _select(0)(1).ToString().Trim()
                        SummaryRow("Pagedisplayid") = _select(0)(2).ToString().Trim()
                        SummaryRow("pagearrangenumber") = _select(0)(3).ToString().Trim()
                        SummaryRow("PageNumber") = _select(0)(4).ToString().Trim()
                        SummaryRow("Mark") = _select(0)(5).ToString().Trim()
                        SummaryRow("Parentmark") = _select(0)(6).ToString().Trim()
                        SummaryRow("Parentschememarkid") = _select(0)(7).ToString().Trim()
                        SummaryRow("Schememarkid") = _select(0)(8).ToString().Trim()
                        SummaryRow("Annotated") = _select(0)(9).ToString().Trim()
                        SummaryRow("AttemptType") = _select(0)(10).ToString().Trim()

                        SummaryTable.Rows.Add(SummaryRow)

                    Else
                        ' When the first match's Annotated value equals the string-table value,
                        ' the whole group is merged into one row.
                        If _select(0)(9).ToString().Trim() = CStr(StringTable.ReadTextAt13946Len2()) Then

                            Dim summark As Integer = 0
                            Dim j As Integer = 0

                            For j = 0 To _select.Length - 1

                                SummaryRow = SummaryTable.NewRow()
                                ' Each column-7 value is converted from text to a number and
                                ' added. For values 2, 3 and 4 the sum is 9, and it is written
                                ' into both pagearrangenumber and Parentschememarkid.
                                summark += _select(j)(7).ToString().Trim()
                                SummaryRow("Asmid") = _select(j)(0).ToString().Trim()
                                SummaryRow("QuestionNumber") = _select(j)(1).ToString().Trim().Substring(0, 2)
                                SummaryRow("Pagedisplayid") = _select(j)(2).ToString().Trim()
                                SummaryRow("pagearrangenumber") = summark
                                SummaryRow("PageNumber") = _select(j)(4).ToString().Trim()
                                SummaryRow("Mark") = _select(j)(5).ToString().Trim()
                                SummaryRow("Parentmark") = _select(j)(6).ToString().Trim()
                                SummaryRow("Parentschememarkid") = summark
                                SummaryRow("Schememarkid") = _select(j)(8).ToString().Trim()
                                SummaryRow("Annotated") = _select(j)(9).ToString().Trim()
                                SummaryRow("AttemptType") = _select(j)(10).ToString().Trim()

                                k = k + 1
                            Next

                            ' Only the last row built in the loop is added. It carries the full
                            ' sum, the question number cut to two characters and the last match's
                            ' other fields.
                            SummaryTable.Rows.Add(SummaryRow)
                        Else
                            Dim p As Integer = 0

                            For p = 0 To _select.Length - 1
                                ' Otherwise, each match starts a sub-group selected with the
                                ' string-table filter plus the first three characters of its
                                ' question number. Each sub-group is merged the same way as above.
                                Dim _subselect() As DataRow = ds.Select(CStr(StringTable.ReadTextAt29910Len40()) & _select(p)(1).ToString().Trim().Substring(0, 3) & "'")
                                Dim subsummark As Integer = 0
                                Dim s As Integer = 0

                                For s = 0 To _subselect.Length - 1

                                    SummaryRow = SummaryTable.NewRow()
                                    subsummark += _subselect(s)(7).ToString().Trim()
                                    SummaryRow("Asmid") = _subselect(s)(0).ToString().Trim()
                                    SummaryRow("QuestionNumber") = _subselect(s)(1).ToString().Trim().Substring(0, 3)
                                    SummaryRow("Pagedisplayid") = _subselect(s)(2).ToString().Trim()
                                    SummaryRow("pagearrangenumber") = subsummark
                                    SummaryRow("PageNumber") = _subselect(s)(4).ToString().Trim()
                                    SummaryRow("Mark") = _subselect(s)(5).ToString().Trim()
                                    SummaryRow("Parentmark") = _subselect(s)(6).ToString().Trim()
                                    SummaryRow("Parentschememarkid") = subsummark
                                    SummaryRow("Schememarkid") = _subselect(s)(8).ToString().Trim()
                                    SummaryRow("Annotated") = _subselect(s)(9).ToString().Trim()
                                    SummaryRow("AttemptType") = _subselect(s)(10).ToString().Trim()

                                    k = k + 1
                                Next

                                SummaryTable.Rows.Add(SummaryRow)
                                ' When the sub-group held more than one row, p is advanced past
                                ' its other rows, so none of them is used to start a
                                ' sub-group.
                                If _subselect.Length > 1 Then p = p + _subselect.Length - 1
                            Next
                        End If

                        ' k grew by one per merged row, and this offsets the Next step. After
                        ' three merged rows, the loop resumes three rows further on.
                        k = k - 1
                    End If
                Else
                    ' A question number of two characters or fewer is matched whole, and only the
                    ' first match is copied.
                    Dim _select() As DataRow = ds.Select("pagearrangenumber='" & ds.Rows(k)(1).ToString().Trim() & "'")
                    SummaryRow = SummaryTable.NewRow()

                    SummaryRow("Asmid") = _select(0)(0).ToString().Trim()
                    SummaryRow("QuestionNumber") = _select(0)(1).ToString().Trim()
                    SummaryRow("Pagedisplayid") = _select(0)(2).ToString().Trim()
                    SummaryRow("pagearrangenumber") = _select(0)(3).ToString().Trim()
                    SummaryRow("PageNumber") = _select(0)(4).ToString().Trim()
                    SummaryRow("Mark") = _select(0)(5).ToString().Trim()
                    SummaryRow("Parentmark") = _select(0)(6).ToString().Trim()
                    SummaryRow("Parentschememarkid") = _select(0)(7).ToString().Trim()
                    SummaryRow("Schememarkid") = _select(0)(8).ToString().Trim()
                    SummaryRow("Annotated") = _select(0)(9).ToString().Trim()
                    SummaryRow("AttemptType") = _select(0)(10).ToString().Trim()

                    SummaryTable.Rows.Add(SummaryRow)
                End If

            Next


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + " Reconstruct_dtgrid_Structure()" & " - " & ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' A new, empty ScoredTable shaped like AnswerTable, whose rows BuildScoredRows copies into it.
    ''' </summary>
    Protected Sub InitializeScoredTable()
        ScoredTable = AnswerTable.Clone()
    End Sub

    ''' <summary>
    ''' Creates MarksTable with a QuestionNumber column of the default String type and a mark column
    ''' whose name and type come from the string table. Errors are logged.
    ''' </summary>
    Protected Sub CreateMarksTable()
        Try
            Dim markColumn As DataColumn
            MarksTable = New DataTable(CStr(StringTable.ReadTextAt26990Len22()))
            markColumn = New DataColumn()
            markColumn.ColumnName = "QuestionNumber"
            MarksTable.Columns.Add(markColumn)
            markColumn = New DataColumn()
            markColumn.ColumnName = CStr(StringTable.ReadTextAt9972Len30())
            ' Type.GetType resolves the column type from its type-name text.
            markColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt6170Len28()))
            MarksTable.Columns.Add(markColumn)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt25612Len42()) + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one question's mark to MarksTable unless the select built from the question number
    ''' already finds a row. The first mark kept for a question wins, and later calls for it are
    ''' ignored.
    ''' </summary>
    Protected Sub AddMarkRow(ByVal questionNumber As String, ByVal mark As Decimal)
        Dim markRow As DataRow = MarksTable.NewRow()
        markRow("QuestionNumber") = questionNumber
        markRow(CStr(StringTable.ReadTextAt9972Len30())) = mark
        ' Select runs outside the Try, so an invalid filter expression reaches the caller instead
        ' of being logged.
        Dim existingRows() As DataRow = MarksTable.Select(CStr(StringTable.ReadTextAt41408Len10()) + questionNumber + "'")
        Try
            If existingRows.Length = 0 Then MarksTable.Rows.Add(markRow)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt24732Len28()) + ex.Message)
        End Try
    End Sub
End Class
