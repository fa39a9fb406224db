Imports System.IO
Imports EncDecFIles
Imports mDVSFilterationRuleDLL
Imports DVS_AWS_S3_DLL
Imports System.Drawing.Imaging
Imports App.Resources


Partial Public Class FrmValuationScreen
    Inherits Form
    Implements IMessageFilter
#Region "Fields"
#End Region

#Region "Events"

    Public Shared Total As Double
#End Region

#Region "Marks Calculation"

    ''' <summary>
    ''' Rebuilds the per-question mark tables from the summary rows and adds to the shared Total.
    ''' Total is only added to here and is not reset, so its value carries over from earlier calls.
    ''' TotalRecordsToBeFiltered1 and _resultList are reset at the start, and _resultList then
    ''' collects the marks that are left over after each template's fixed count.
    ''' </summary>
    Protected Sub RecalculateTotals()
        Dim questionMarks As Decimal
        _resultList.Clear()
        TotalRecordsToBeFiltered1 = 0
        BuildSummaryRows()
        TotalMarks = 0
        Dim pendingRows() As DataRow
        Dim summary As DataTable = SummaryTable
        _valuation2.OpenConnection()
        _command.Parameters.Clear()
        _command.CommandType = CommandType.Text
        _command.CommandText = CStr(StringTable.ReadTextAt56940Len200()) & strTemplateID & CStr(StringTable.ReadTextAt784Len2())
        _dataAdapter.SelectCommand = _command
        _command.Connection = _valuation2.sqlcon
        ' The connection is closed again before Fill, so the adapter opens and closes it around
        ' the query itself.
        _valuation2.CloseConnection()

        If _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt63392Len30())) Then _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Clear()
        ' This query must be filled before the loop, because LoadModeFlag reuses _command and
        ' _dataAdapter.SelectCommand and overwrites their text on each pass.
        _dataAdapter.Fill(_dataSet, CStr(StringTable.ReadTextAt63392Len30()))

        If _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Rows.Count <> 0 Then
            ' Each row of the filled table gives one page key in column 0, which becomes the
            ' filter for the summary rows of that page.
            For _templateRowIndex = 0 To _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Rows.Count - 1
                Dim pageFilter As String = CStr(StringTable.ReadTextAt19266Len24()) & _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Rows(_templateRowIndex)(0).ToString() & CStr(StringTable.ReadTextAt784Len2())
                Dim sortAscending As String = CStr(StringTable.ReadTextAt18750Len40())
                Dim sortDescending As String = CStr(StringTable.ReadTextAt18114Len14())
                ' The mode flag is queried again on every pass, and its value decides the sort
                ' order used further down.
                LoadModeFlag()
                CreateMarksTable()

                Dim questionRows() As DataRow = summary.Select(pageFilter)
                ' For each question row on the page, every summary row that matches the question
                ' number is summed into questionMarks. For example, sub-rows holding 2, 1.5 and 3
                ' give 6.5, which goes to both mark tables before questionMarks is set back to 0
                ' for the next question.
                For t As Integer = 0 To questionRows.Length - 1
                    Dim questionNo As String = questionRows(t)(CStr(StringTable.ReadTextAt1682Len20())).ToString()
                    Dim answerText As String = questionRows(t)(CStr(StringTable.ReadTextAt17756Len20())).ToString()
                    Dim subRows() As DataRow = summary.Select(CStr(StringTable.ReadTextAt1682Len24()) & questionNo & CStr(StringTable.ReadTextAt784Len2()))
                    For subRowIndex As Integer = 0 To subRows.Length - 1
                        questionMarks += Convert.ToDecimal(subRows(subRowIndex)(CStr(StringTable.ReadTextAt9972Len30())).ToString())
                    Next
                    AddMarkRow(questionNo, questionMarks)
                    AddAnswerRow(questionNo, questionMarks, answerText)
                    questionMarks = 0
                Next

                Dim sortedRows() As DataRow
                If CDbl(_modeFlag) = 1 Then
                    sortedRows = summary.Select(pageFilter, sortAscending)
                Else
                    sortedRows = summary.Select(pageFilter, sortDescending)
                End If

                ' answerRows is ordered by a fixed sort key, and the code from its first row in
                ' column 2 is then used twice. It is the key passed to the stored procedure, and
                ' its last two characters pick the category branch below. If _answerTable2 is
                ' empty, indexing row 0 throws.
                Dim answerRows() As DataRow = _answerTable2.Select("", CStr(StringTable.ReadTextAt16430Len42()))
                Dim categoryKey As String = answerRows(0)(2).ToString()
                Dim categoryData As New DataSet
                Dim categoryCommand As New SqlClient.SqlCommand
                Dim categoryAdapter As New SqlClient.SqlDataAdapter
                _valuation2.OpenConnection()
                categoryCommand.Parameters.Clear()
                categoryCommand.CommandType = CommandType.StoredProcedure
                categoryCommand.CommandText = CStr(StringTable.ReadTextAt15314Len54())
                ' Only row 0 of the result is read. Column 0 names the category, column 1 sets
                ' that category's count and column 2 is added to the number of records still to be
                ' filtered. A category field that no row matches keeps its value from an earlier
                ' pass.
                categoryCommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt14398Len20()), categoryKey)
                categoryAdapter.SelectCommand = categoryCommand
                categoryCommand.Connection = _valuation2.sqlcon
                _valuation2.CloseConnection()

                If categoryData.Tables.Contains(CStr(StringTable.ReadTextAt13990Len10())) Then categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Clear()
                categoryAdapter.Fill(categoryData, CStr(StringTable.ReadTextAt13990Len10()))

                If categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows.Count > 0 Then
                    If categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(0).ToString() = CStr(StringTable.ReadTextAt13716Len12()) Then
                        _categoryOneCount = CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(1))
                        TotalRecordsToBeFiltered1 += CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(2))
                    End If
                    If categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(0).ToString() = CStr(StringTable.ReadTextAt45894Len12()) Then
                        _categoryTwoCount = CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(1))
                        TotalRecordsToBeFiltered1 += CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(2))
                    End If
                    If categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(0).ToString() = CStr(StringTable.ReadTextAt12802Len12()) Then
                        _categoryThreeCount = CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(1))
                        TotalRecordsToBeFiltered1 += CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(2))
                    End If
                    If categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(0).ToString() = CStr(StringTable.ReadTextAt12652Len12()) Then
                        _categoryFourCount = CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(1))
                        TotalRecordsToBeFiltered1 += CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(2))
                    End If
                    If categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(0).ToString() = CStr(StringTable.ReadTextAt12468Len12()) Then
                        _categoryFiveCount = CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(1))
                        TotalRecordsToBeFiltered1 += CInt(categoryData.Tables(CStr(StringTable.ReadTextAt13990Len10())).Rows(0)(2))
                    End If
                End If

                Dim categoryCode As String = answerRows(0)(2).ToString()
                ' Substring needs a code of at least two characters; a shorter code throws here.
                Dim categorySuffix As String = categoryCode.Substring(categoryCode.Length - 2, 2)

                ' In each branch the first count rows of answerRows go straight into Total, and
                ' the remaining rows are held in _resultList. For example, with a count of 2 and
                ' marks 8, 6 and 5 in sorted order, Total gains 14 and _resultList receives 5.
                If categorySuffix = CStr(StringTable.ReadTextAt2000Len4()) Then
                    For s As Integer = 0 To _categoryOneCount - 1
                        Total += CDbl(answerRows(s)(1).ToString())
                    Next
                    For s As Integer = _categoryOneCount To answerRows.Length - 1
                        _resultList.Add(CDbl(answerRows(s)(1)))
                    Next
                End If
                If categorySuffix = CStr(StringTable.ReadTextAt35566Len4()) Then
                    For s As Integer = 0 To _categoryTwoCount - 1
                        Total += CDbl(answerRows(s)(1).ToString())
                    Next
                    For s As Integer = _categoryTwoCount To answerRows.Length - 1
                        _resultList.Add(CDbl(answerRows(s)(1)))
                    Next
                End If
                If categorySuffix = CStr(StringTable.ReadTextAt41194Len4()) Then
                    For s As Integer = 0 To _categoryThreeCount - 1
                        Total += CDbl(answerRows(s)(1).ToString())
                    Next
                    For s As Integer = _categoryThreeCount To answerRows.Length - 1
                        _resultList.Add(CDbl(answerRows(s)(1)))
                    Next
                End If
                If categorySuffix = CStr(StringTable.ReadTextAt62142Len4()) Then
                    For s As Integer = 0 To _categoryFourCount - 1
                        Total += CDbl(answerRows(s)(1).ToString())
                    Next
                    For s As Integer = _categoryFourCount To answerRows.Length - 1
                        _resultList.Add(CDbl(answerRows(s)(1)))
                    Next
                End If
                If categorySuffix = CStr(StringTable.ReadTextAt2018Len4()) Then
                    For s As Integer = 0 To _categoryFiveCount - 1
                        Total += CDbl(answerRows(s)(1).ToString())
                    Next
                    For s As Integer = _categoryFiveCount To answerRows.Length - 1
                        _resultList.Add(CDbl(answerRows(s)(1)))
                    Next
                End If

                ' markRows uses the same mode flag as sortedRows, so both follow one order: the
                ' first sort string when the flag is 1 and the second for any other value.
                Dim markRows() As DataRow
                If CDbl(_modeFlag) = 1 Then
                    markRows = MarksTable.Select("", CStr(StringTable.ReadTextAt12058Len40()))
                Else
                    markRows = MarksTable.Select("", CStr(StringTable.ReadTextAt11524Len14()))
                End If
            Next
        End If

        ' Each pending summary row carries a code in column 1, and its trimmed length decides how
        ' the rows of AnswerTable are matched. A two-character code matches on both characters, a
        ' longer code on its first three characters, and a code of one character or less matches
        ' as a whole. For example, "123A" matches on "123", "12" on "12" and "7" on "7".
        pendingRows = summary.Select(CStr(StringTable.ReadTextAt43298Len30()))
        For k As Integer = 0 To pendingRows.Length - 1
            If pendingRows(k)(1).ToString().Trim().Length > 1 Then
                If pendingRows(k)(1).ToString().Trim().Length = 2 Then
                    Dim twoDigitRows() As DataRow = AnswerTable.Select(CStr(StringTable.ReadTextAt30646Len40()) & pendingRows(k)(1).ToString().Trim().Substring(0, 2) & CStr(StringTable.ReadTextAt784Len2()))
                    For c As Integer = 0 To twoDigitRows.Length - 1
                        ' The copied row keeps columns 0 to 4 and 7 to 10 trimmed. Column 5 is set
                        ' to a fixed value and column 6 to the logged-in author id, which stamps
                        ' the row with who handled it.
                        Dim rowValues() As String = {twoDigitRows(c)(0).ToString().Trim(),
                                                     twoDigitRows(c)(1).ToString().Trim(),
                                                     twoDigitRows(c)(2).ToString().Trim(),
                                                     twoDigitRows(c)(3).ToString().Trim(),
                                                     twoDigitRows(c)(4).ToString().Trim(),
                                                     CStr(StringTable.ReadTextAt62Len2()),
                                                     Frmlogin.authorid,
                                                     twoDigitRows(c)(7).ToString().Trim(),
                                                     twoDigitRows(c)(8).ToString().Trim(),
                                                     twoDigitRows(c)(9).ToString().Trim(),
                                                     twoDigitRows(c)(10).ToString().Trim()}
                        AnswerTable.AcceptChanges()
                        ' LoadDataRow updates the row with the same primary key, or adds a new one
                        ' if there is no match. Passing True, and calling AcceptChanges on both
                        ' sides, leaves the table with no pending changes.
                        AnswerTable.LoadDataRow(rowValues, True)
                        AnswerTable.AcceptChanges()
                    Next
                Else
                    Dim threeDigitRows() As DataRow = AnswerTable.Select(CStr(StringTable.ReadTextAt29910Len40()) & pendingRows(k)(1).ToString().Trim().Substring(0, 3) & CStr(StringTable.ReadTextAt784Len2()))
                    For c As Integer = 0 To threeDigitRows.Length - 1
                        Dim rowValues() As String = {threeDigitRows(c)(0).ToString().Trim(),
                                                     threeDigitRows(c)(1).ToString().Trim(),
                                                     threeDigitRows(c)(2).ToString().Trim(),
                                                     threeDigitRows(c)(3).ToString().Trim(),
                                                     threeDigitRows(c)(4).ToString().Trim(),
                                                     CStr(StringTable.ReadTextAt62Len2()),
                                                     Frmlogin.authorid,
                                                     threeDigitRows(c)(7).ToString().Trim(),
                                                     threeDigitRows(c)(8).ToString().Trim(),
                                                     threeDigitRows(c)(9).ToString().Trim(),
                                                     threeDigitRows(c)(10).ToString().Trim()}
                        AnswerTable.AcceptChanges()
                        AnswerTable.LoadDataRow(rowValues, True)
                        AnswerTable.AcceptChanges()
                    Next
                End If
            Else
                ' This is the short-code branch: the trimmed code is used in full inside the
                ' filter, then rows are stamped the same way as in the longer-code branches.
                Dim singleRows() As DataRow = AnswerTable.Select(CStr(StringTable.ReadTextAt28866Len10()) & pendingRows(k)(1).ToString().Trim() & CStr(StringTable.ReadTextAt784Len2()))
                For c As Integer = 0 To singleRows.Length - 1
                    Dim rowValues() As String = {singleRows(c)(0).ToString().Trim(),
                                                 singleRows(c)(1).ToString().Trim(),
                                                 singleRows(c)(2).ToString().Trim(),
                                                 singleRows(c)(3).ToString().Trim(),
                                                 singleRows(c)(4).ToString().Trim(),
                                                 CStr(StringTable.ReadTextAt62Len2()),
                                                 Frmlogin.authorid,
                                                 singleRows(c)(7).ToString().Trim(),
                                                 singleRows(c)(8).ToString().Trim(),
                                                 singleRows(c)(9).ToString().Trim(),
                                                 singleRows(c)(10).ToString().Trim()}
                    AnswerTable.AcceptChanges()
                    AnswerTable.LoadDataRow(rowValues, True)
                    AnswerTable.AcceptChanges()
                Next
            End If
        Next

        ' remainingRecords is the number of records still to be filtered minus the five category
        ' counts. That many of the largest held-back marks are added to Total. For example, if 5
        ' records remain to be filtered and the counts add up to 3, the two highest values in
        ' _resultList are added.
        Dim remainingRecords As Integer = TotalRecordsToBeFiltered1 - (_categoryOneCount + _categoryTwoCount + _categoryThreeCount + _categoryFourCount + _categoryFiveCount)
        If remainingRecords > 0 Then
            For index As Integer = 0 To remainingRecords - 1
                ' Sort followed by Reverse puts _resultList in descending order, so index 0 is the
                ' largest mark. Repeating this on each pass does not change the order, because the
                ' list is not modified inside the loop.
                _resultList.Sort()
                _resultList.Reverse()
                Total += CDbl(_resultList(index).ToString())
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a question's total mark and answer text to _answerTable2 only when no row for that
    ''' question number exists yet. Any later mark for the same question is dropped, and a failing
    ''' Rows.Add is logged with the author id instead of being raised.
    ''' </summary>
    Protected Sub AddAnswerRow(ByVal questionNo As String, ByVal marks As Decimal, ByVal answerText As String)
        Dim newRow As DataRow = _answerTable2.NewRow()
        newRow(CStr(StringTable.ReadTextAt8464Len8())) = questionNo
        newRow(CStr(StringTable.ReadTextAt9972Len32())) = marks
        newRow(CStr(StringTable.ReadTextAt8814Len20())) = answerText
        ' The new row is built before the duplicate check, but it is only attached to the table
        ' when the check finds no match.
        Dim existingRows() As DataRow = _answerTable2.Select(CStr(StringTable.ReadTextAt8464Len12()) & questionNo & CStr(StringTable.ReadTextAt784Len2()))
        Try
            If existingRows.Length = 0 Then _answerTable2.Rows.Add(newRow)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt1636Len4()) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a single scalar with a fixed query into _modeFlag as text. RecalculateTotals converts
    ''' it to a number and compares it with 1 to choose ascending or descending ordering. Unlike the
    ''' adapter queries, ExecuteScalar needs the connection to be open, so the open and close calls
    ''' bracket it here.
    ''' </summary>
    Private Sub LoadModeFlag()
        _valuation2.OpenConnection()
        _command.Parameters.Clear()
        _command.CommandType = CommandType.Text
        _command.CommandText = CStr(StringTable.ReadTextAt88432Len134())
        _dataAdapter.SelectCommand = _command
        _command.Connection = _valuation2.sqlcon
        _modeFlag = CStr(_command.ExecuteScalar())
        _valuation2.CloseConnection()
    End Sub

#End Region

#Region "Icon Messages"

    ''' <summary>
    ''' This and the handlers below show or clear one hint text in lbliconmessage. Each Show handler
    ''' has a matching Clear handler that empties the label, so only one hint is visible at a time.
    ''' </summary>
    Private Sub ShowFirstIconMessage(sender As Object, e As EventArgs)
        lbliconmessage.Text = CStr(StringTable.ReadTextAt27540Len54())
    End Sub

    Private Sub ClearFirstIconMessage(sender As Object, e As EventArgs)
        lbliconmessage.Text = ""
    End Sub

    Private Sub ShowSecondIconMessage(sender As Object, e As EventArgs)
        lbliconmessage.Text = CStr(StringTable.ReadTextAt58416Len66())
    End Sub

    Private Sub ClearSecondIconMessage(sender As Object, e As EventArgs)
        lbliconmessage.Text = ""
    End Sub

    Private Sub ShowThirdIconMessage(sender As Object, e As EventArgs)
        lbliconmessage.Text = CStr(StringTable.ReadTextAt83518Len52())
    End Sub

    Private Sub ClearThirdIconMessage(sender As Object, e As EventArgs)
        lbliconmessage.Text = ""
    End Sub

#End Region

#Region "Keyboard Buttons actions for each level"

    ''' <summary>
    ''' Keyboard shortcuts only act while the first tab of TBValaution is selected; on any other
    ''' tab, key presses are ignored here.
    ''' </summary>
    Private Sub Group_KeyDown(sender As Object, e As KeyEventArgs)

        If TBValaution.SelectedIndex = 0 Then

            ' Alt+Z reads a property of the last clicked control by late binding and shows that
            ' page again. The control must expose a property with that name, or CallByName throws.
            If e.Alt And e.KeyCode = Keys.Z Then DisplayPage(CStr(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt10Len8()), CallType.Get)))

            If e.Alt And e.KeyCode = Keys.Q Then
                TBQuesAns.SelectedIndex = 0
                TBQuesAns.Focus()
            End If

            If e.Alt And e.KeyCode = Keys.A Then
                TBQuesAns.SelectedIndex = 1
                TBQuesAns.Focus()
            End If

            ' Down or Page Down moves forward and Up or Page Up moves back. Both do nothing when
            ' PBPage holds no controls, that is, when no page is loaded.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Next Then
                If PBPage.Controls.Count <> 0 Then MovePage(CStr(StringTable.ReadTextAt78Len2()))
            End If

            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Prior Then
                If PBPage.Controls.Count <> 0 Then MovePage(CStr(StringTable.ReadTextAt74Len2()))
            End If

            ' Alt+S moves focus to the accept button before collecting marks, so the control that
            ' had focus loses it first.
            If e.Alt And e.KeyCode = Keys.S Then
                Btnaccept.Focus()
                CollectMarks()
            End If

            If e.KeyCode = Keys.Snapshot Then My.Computer.Clipboard.Clear()
            ' The clipboard is cleared on every key press on this tab, not only for Print Screen.
            My.Computer.Clipboard.Clear()

        End If

    End Sub

#End Region

#Region "ValuationFormLOadEvents"

    ''' <summary>
    ''' The clipboard work itself is done by ScreenHelpers.ClearClipboard, which is given this form.
    ''' </summary>
    Public Sub ClearClipboard()
        ScreenHelpers.ClearClipboard(Me)
    End Sub


    ''' <summary>
    ''' Asks the user to confirm with OK or Cancel, then ends the session and saves the answers.
    ''' Only OK does anything. Online, it removes the author's lock entry and files, closes the
    ''' connection and closes the login form. Offline, it calls Application.Exit, which returns, so
    ''' the save steps below still run.
    ''' </summary>
    Private Sub ConfirmAndSave()

        _dialogResult = MessageBox.Show(CStr(StringTable.ReadTextAt82156Len118()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

        If _dialogResult = DialogResult.OK Then

            PBPage.Controls.Clear()

            Try

                If Not Frmlogin.isOffline Then

                    _valuation2.DeleteEntryFromLockingTable(Frmlogin.authorid)
                    _valuation2.deletefiles("")
                    _valuation2.CloseConnection()
                    _connection.Dispose()

                    CloseLoginForm()

                Else
                    Application.Exit()
                End If

                ' Saving happens only when AnswerTable has rows. The table is written as plain XML
                ' first, then encrypted into a file with the same base name, and the plain XML is
                ' deleted on success.
                If AnswerTable.Rows.Count > 0 Then

                    Dim savefilepath As String = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt52556Len36()) & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
                    AnswerTable.WriteXml(savefilepath & CStr(StringTable.ReadTextAt26684Len8()))
                    ' The old encrypted file is removed first and written back if encryption fails.
                    Dim prevEncrypted As Byte() = Nothing
                    Try
                        If IO.File.Exists(savefilepath & CStr(StringTable.ReadTextAt62092Len8())) Then
                            prevEncrypted = IO.File.ReadAllBytes(savefilepath & CStr(StringTable.ReadTextAt62092Len8()))
                            IO.File.Delete(savefilepath & CStr(StringTable.ReadTextAt62092Len8()))
                        End If

                    Catch ex As Exception
                        _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt61630Len68()) & ex.Message)
                    End Try

                    Try
                        EncDecFIles.CryptoHelp.EncryptFile(savefilepath & CStr(StringTable.ReadTextAt26684Len8()), savefilepath & CStr(StringTable.ReadTextAt62092Len8()), CStr(StringTable.ReadTextAt202Len6()))
                        IO.File.Delete(savefilepath & CStr(StringTable.ReadTextAt26684Len8()))
                    Catch ex1 As Exception
                        _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt27348Len98()) & ex1.Message)
                        Try
                            ' When encryption fails, the earlier encrypted content is restored if
                            ' there was one, and the plain XML file is removed either way.
                            If prevEncrypted IsNot Nothing Then IO.File.WriteAllBytes(savefilepath & CStr(StringTable.ReadTextAt62092Len8()), prevEncrypted)

                            IO.File.Delete(savefilepath & CStr(StringTable.ReadTextAt26684Len8()))
                        Catch ex0 As Exception

                            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt27348Len98()) & ex1.Message)
                        End Try
                    End Try
                End If

                ' A second encrypted file, built from a different base path for the same author
                ' and course, is deleted if it exists. Its failure is logged on its own, so it
                ' does not stop the method.
                Try
                    Dim savefilepath1 As String = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt86784Len44()) & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
                    If IO.File.Exists(savefilepath1 & CStr(StringTable.ReadTextAt62092Len8())) Then
                        IO.File.Delete(savefilepath1 & CStr(StringTable.ReadTextAt62092Len8()))
                    End If
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt60064Len110()) & ex.Message)
                End Try

            Catch ex As Exception
                _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt65716Len34()) & ex.Message)
            End Try

        End If


    End Sub

    ''' <summary>
    ''' The save flow is kept in ConfirmAndSave rather than in this button handler, so the handler
    ''' only forwards the click to it.
    ''' </summary>
    Private Sub OnConfirmClick(sender As Object, e As EventArgs)
        ConfirmAndSave()
    End Sub

    Private Sub CloseLoginForm()
        My.Forms.Frmlogin.Close()
    End Sub

    Private Sub FocusPage(sender As Object, e As EventArgs)
        PBPage.Focus()
    End Sub


    ''' <summary>
    ''' Opens the total answer key window unless one with the same title is already open, in which
    ''' case that window is activated and restored from minimized. The new form is constructed
    ''' before this check, but it is shown only when no match is found.
    ''' </summary>
    Private Sub OpenAnswerKey(sender As Object, e As EventArgs)
        Dim frmother As New FrmTotalAnswerKey(strQPID, strcoursename)
        Dim isopen As Boolean = False
        For Each form1 As Form In My.Application.OpenForms
            If form1.Text = CStr(StringTable.ReadTextAt88076Len20()) Then
                form1.Activate()
                If form1.WindowState = FormWindowState.Minimized Then form1.WindowState = FormWindowState.Normal
                isopen = True
                Exit For
            Else
                isopen = False
            End If
        Next
        If Not isopen Then frmother.Show()

    End Sub

#End Region

End Class
