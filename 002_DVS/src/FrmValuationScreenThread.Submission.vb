' Runs the submit step of a valuation. ValidateAndSubmit applies its checks in order: page count,
' flagged graph rows, annotations, question count, NA confirmations and minimum time. When all of
' them pass, it hands over to ConfirmSubmission. ConfirmSubmission builds the table to submit, in
' one of two ways chosen by IsNonSme. It then asks for confirmation, checks the totals, uploads
' the annotation archive and opens the status summary. The timer TValuationtime is stopped on
' entry, and most failures turn it back on before returning. The methods share state through
' fields such as _dataTableValuation, dtFiltered, grandfilteredmarks and the NA flags, and the
' database methods share one _command and connection, so the order of calls matters.
Imports log4net
Imports System.IO
Imports System.Data.SqlClient
Imports mDVSFilterationRuleDLL
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits Form
    Implements IMessageFilter

#Region "Declaration"
    ''' <summary>
    ''' Shared by every instance of the form. LoadNonSmeFlag sets it from the database.
    ''' ConfirmSubmission compares it against the value stored for a True result to choose the
    ''' filtered-marks path. A failed lookup leaves the previous value in place.
    ''' </summary>
    Public Shared IsNonSme As String
#End Region

#Region "Event Handler"

    ''' <summary>
    ''' Runs the submit checks in a fixed order and stops at the first one that fails, so only a
    ''' full pass reaches ConfirmSubmission. The timer is stopped first and stays stopped while the
    ''' dialogs below are open.
    ''' </summary>
    Private Sub ValidateAndSubmit(sender As Object, e As EventArgs)
        Try
            TValuationtime.Enabled = False
            ' With 75 or more pages, the submit is refused until _isSecondPageShown is set. The
            ' message quotes the actual count, e.g. 80.
            If PageCount >= 75 Then
                If _isSecondPageShown = False Then
                    MsgBox(StringTable.ReadTextAt68818Len68() & PageCount.ToString() & StringTable.ReadTextAt67276Len44(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                    TValuationtime.Enabled = True
                    Exit Sub
                End If
            End If
            Dim rowselect() As DataRow
            If GraphTable.Rows.Count > 0 Then
                Dim strQuestionNAMarked As String = String.Empty
                ' Any GraphTable rows that match this filter block the submit. One column from
                ' each of those rows is joined with a separator and listed in the message.
                rowselect = GraphTable.Select(StringTable.ReadTextAt66196Len24())
                If rowselect.Length <> 0 Then
                    For i As Integer = 0 To rowselect.Length - 1
                        strQuestionNAMarked += rowselect(i).Item(StringTable.ReadTextAt73860Len20()) + StringTable.ReadTextAt230Len4()
                    Next
                    ' Substring drops the last character left by the final separator. This line is
                    ' only reached with at least one row, so the string is never empty here.
                    MsgBox(StringTable.ReadTextAt65458Len68() & strQuestionNAMarked.Substring(0, strQuestionNAMarked.Length - 1), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                    TValuationtime.Enabled = True
                    Exit Sub
                End If

            End If
            ValidateMarkTextBoxes()
            If CheckforAnnotationRequiredinAllPages() = True Then
                ' A missing connection while not in offline mode only shows the failure dialog;
                ' the submit continues afterwards.
                If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
                    My.Forms.frmConnectionFailure.ShowDialog()
                End If
                If ImportedTable.Rows.Count = 0 Then
                    MessageBox.Show(StringTable.ReadTextAt44834Len200(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TValuationtime.Enabled = True
                Else
                    ' The label is rewritten rounded up, e.g. "37.2" becomes "38". Text that
                    ' cannot convert to a number throws and ends in the Catch.
                    lblObtainedmark.Text = Math.Ceiling(CDbl(lblObtainedmark.Text.Trim())).ToString()
                    Dim totalquestion As Integer = 0
                    totalquestion = ImportedTable.Rows.Count
                    ' The question count shown on screen must equal ImportedTable's row count. A
                    ' mismatch gives the same message as an empty table.
                    If CInt(Lbtntotalquestioncount.Text.Trim()) = totalquestion Then

                        ' These settings are compared with the same value LoadNonSmeFlag stores
                        ' for a True result. Once the user confirms the NA prompt, _naConfirmed
                        ' stays True, so later submits on this form skip it.
                        If UCase(Valuation.strCheckforNAMandatory) = StringTable.ReadTextAt1378Len2() Then

                            If _naConfirmed = False Then
                                If Me.CheckMandatoryNaQuestions = False Then
                                    TValuationtime.Enabled = True
                                    Exit Sub

                                End If
                            End If
                        End If
                        If UCase(Valuation.strCheckAllQuestionMarkedNA) = StringTable.ReadTextAt1378Len2() Then
                            If _allNaConfirmed = False Then
                                If Me.CheckAllQuestionsMarkedNa = False Then
                                    TValuationtime.Enabled = True
                                    Exit Sub
                                End If
                            End If

                            ' With the all-NA check on, a submit in which every question is NA
                            ' also needs feedback text. HasNonNaQuestions returns False only in
                            ' that all-NA case.
                            If TxtFeedback.Text.Trim() = "" And Not HasNonNaQuestions() Then
                                MessageBox.Show(StringTable.ReadBlobText_59356_130(), StringTable.ReadTextAt25814Len18())
                                TValuationtime.Enabled = True
                                Exit Sub
                            End If
                        End If

                        ' Compares whole minutes against the minimum, e.g. 4 against a minimum of
                        ' 5 enters this branch.
                        If CInt(lblminutes.Text.Trim()) < Valuation.intMinValuationtime Then

                            ' When the time rule is mandatory, the submit is refused outright.
                            ' Otherwise the warning is followed by FrmValuationCompletion, and
                            ' only a flag equal to the shared value lets the submit continue.
                            If Valuation.strMandatoryTimeEvaluation.ToUpper = StringTable.ReadTextAt1378Len2() Then
                                MessageBox.Show(StringTable.ReadTextAt63572Len254() & Valuation.intMinValuationtime.ToString() & StringTable.ReadTextAt3018Len18(), StringTable.ReadTextAt25814Len18())
                                TValuationtime.Enabled = True
                                Exit Sub
                            Else
                                MessageBox.Show(StringTable.ReadTextAt63572Len254() & Valuation.intMinValuationtime.ToString() & StringTable.ReadTextAt3018Len18(), StringTable.ReadTextAt25814Len18())
                                Dim objvalcmp As New FrmValuationCompletion(strasid)
                                objvalcmp.ShowDialog()
                                If objvalcmp.flag = StringTable.ReadTextAt1378Len2() Then

                                    Me.ConfirmSubmission()

                                Else
                                    TValuationtime.Enabled = True
                                    Exit Sub
                                End If
                            End If

                        Else
                            Me.ConfirmSubmission()
                            Exit Sub
                        End If
                    Else
                        MessageBox.Show(StringTable.ReadTextAt44834Len200(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TValuationtime.Enabled = True

                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception is logged with the author id and ends the submit.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt73354Len34() & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the table to submit, asks for a final confirmation, checks that the recomputed total
    ''' matches grandfilteredmarks, saves the annotation archive and opens the status summary. Each
    ''' refusal shows a message and re-enables the timer.
    ''' </summary>
    Private Sub ConfirmSubmission()
        Try
            ' On the filtered path, LoadFilteredMarks recomputes grandfilteredmarks and, through
            ' BuildMarksTable, replaces _dataTableValuation. Otherwise the imported table is
            ' submitted as it stands.
            If IsNonSme = StringTable.ReadTextAt1378Len2() Then
                LoadFilteredMarks()
            Else
                _dataTableValuation = ImportedTable
            End If


            _displayedMark = Math.Ceiling(_displayedMark)



            If IsNonSme = StringTable.ReadTextAt1378Len2() Then
                _messageResult = MessageBox.Show(StringTable.ReadTextAt57328Len114() & lblMaxmark.Text & StringTable.ReadTextAt1210Len8() & grandfilteredmarks & StringTable.ReadTextAt54488Len98(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

            Else
                _messageResult = MessageBox.Show(StringTable.ReadTextAt51852Len276(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

            End If



            ' 1 is DialogResult.OK. Cancel only resumes the timer.
            If _messageResult = 1 Then
                If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
                    My.Forms.frmConnectionFailure.ShowDialog()
                End If
                If _dataTableValuation.Rows.Count > 0 Then
                    ' The total starts at 0 and is recomputed only on the filtered path, so on the
                    ' other path the check passes only when grandfilteredmarks also reads as 0. On
                    ' the filtered path, a grandfilteredmarks of 42 against a recomputed 42
                    ' continues, while 42 against 40 is logged and refused.
                    Dim totalobtainedmarkget As Object = 0
                    If IsNonSme = StringTable.ReadTextAt1378Len2() Then
                        totalobtainedmarkget = _dataTableValuation.Compute(StringTable.ReadBlobText_29340_40(), StringTable.ReadBlobText_1352_30())
                    End If

                    If grandfilteredmarks = totalobtainedmarkget.ToString() Then
                        ' The archive is uploaded here, before the reviewer remark form opens. A
                        ' False result stops the submit with its own message.
                        If SaveAnnotationArchive() = False Then
                            MessageBox.Show(StringTable.ReadTextAt64090Len34(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TValuationtime.Enabled = True
                            Exit Sub

                        End If
                        ' Reviewers with remarks enabled go through the remark form. It reaches
                        ' StatusIndication via sp_RefreshApproverScreen, while everyone else
                        ' reaches StatusIndication directly.
                        If UCase(Valuation.strroleid) = Valuation.strReviwerlogin And Valuation.strEvaluatorReviewerRemarks.ToUpper() = StringTable.ReadTextAt1378Len2() Then

                            Me.OpenEvaluatorRemarkEntry()


                        Else


                            Me.StatusIndication()
                        End If
                    Else
                        ' A total mismatch and an empty valuation table log different texts but
                        ' show the user the same message.
                        _logger.Info(Frmlogin.authorid & StringTable.ReadBlobText_27594_56())
                        MessageBox.Show(StringTable.ReadBlobText_25868_126(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TValuationtime.Enabled = True
                        Exit Sub
                    End If
                Else
                    _logger.Info(Frmlogin.authorid & StringTable.ReadBlobText_23328_78())
                    MessageBox.Show(StringTable.ReadBlobText_25868_126(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TValuationtime.Enabled = True
                    Exit Sub

                End If

            Else
                TValuationtime.Enabled = True
                Exit Sub
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt62972Len30() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the remark form modally and passes it QuestionId and this form, so the form can call
    ''' back into it.
    ''' </summary>
    Private Function OpenEvaluatorRemarkEntry() As Boolean
        Dim frmevalremark As frmEvaluatorRemarkEntry
        Dim frmScreen As FrmValuationScreenThread
        Try
            frmScreen = New FrmValuationScreenThread()
            frmScreen = Me
            frmevalremark = New frmEvaluatorRemarkEntry(QuestionId, frmScreen)
            frmevalremark.ShowDialog()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadBlobText_21118_52() & ex.Message)
        End Try
    End Function

#End Region

#Region "Evaluation"

    ''' <summary>
    ''' Both the direct path and the reviewer-remark callback end here, and this hands the form to
    ''' ScreenHelper.ShowStatusAndOpenSummary.
    ''' </summary>
    Public Sub StatusIndication()
        ScreenHelper.ShowStatusAndOpenSummary(Me)
    End Sub

    ''' <summary>
    ''' Called late-bound by frmEvaluatorRemarkEntry once a reviewer's remark is saved; the
    ''' submission then goes on as it does without a remark.
    ''' </summary>
    Public Sub sp_RefreshApproverScreen()
        StatusIndication()
    End Sub

#End Region

#Region "Method"


    ''' <summary>
    ''' Prompts when any mark row is NA and records the answer in _naConfirmed. Cancel (2) gives
    ''' False, while OK or having no NA rows gives True. An exception is swallowed and the previous
    ''' value is returned.
    ''' </summary>
    Private Function CheckMandatoryNaQuestions() As Boolean

        Try


            Dim strQuestionMarked As String = ""

            ' Each of the three NA checks refreshes _questionMarksTable this way before reading
            ' it.
            MergeDatatableQuestionMarksEnteredNA()
            Dim rowSelect As DataRow
            If _questionMarksTable.Rows.Count > 0 Then

                For Each rowSelect In _questionMarksTable.Rows

                    ' The value is trimmed and lowercased, so the spacing and case of the stored
                    ' value do not affect the match.
                    If rowSelect.Item(StringTable.ReadBlobText_5244_14()).ToString().Trim().ToLower() = StringTable.ReadTextAt288Len4() Then
                        strQuestionMarked += rowSelect.Item(StringTable.ReadTextAt8464Len6()) + StringTable.ReadTextAt232Len2()
                    End If
                Next


            End If
            If strQuestionMarked <> "" Then


                ' Removes the trailing separator character before the names go into the prompt.
                strQuestionMarked = strQuestionMarked.Substring(0, strQuestionMarked.Length - 1)

                _messageResult = MessageBox.Show(StringTable.ReadBlobText_34686_86() & strQuestionMarked & StringTable.ReadBlobText_85006_118(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                If _messageResult = 2 Then
                    _naConfirmed = False
                Else
                    _naConfirmed = True
                End If

            Else
                _naConfirmed = True
            End If

        Catch ex As Exception

        End Try
        Return _naConfirmed

    End Function
    ''' <summary>
    ''' Scans the same way as CheckMandatoryNaQuestions but prompts only when every row is NA. With
    ''' 4 of 4 rows NA it asks; with 3 of 4 it passes silently. The dialog result is kept in
    ''' _naCount, and OK or no prompt sets _allNaConfirmed.
    ''' </summary>
    Private Function CheckAllQuestionsMarkedNa() As Boolean

        Try
            Dim intNAcount As Integer
            Dim strQuestionMarked As String = ""
            MergeDatatableQuestionMarksEnteredNA()
            Dim rowSelect As DataRow
            If _questionMarksTable.Rows.Count > 0 Then

                For Each rowSelect In _questionMarksTable.Rows

                    If rowSelect.Item(StringTable.ReadBlobText_5244_14()).ToString().Trim().ToLower() = StringTable.ReadTextAt288Len4() Then
                        strQuestionMarked += rowSelect.Item(StringTable.ReadTextAt8464Len6()) + StringTable.ReadTextAt232Len2()
                        intNAcount = intNAcount + 1
                    End If
                Next


            End If
            If strQuestionMarked <> "" And intNAcount = _questionMarksTable.Rows.Count Then


                strQuestionMarked = strQuestionMarked.Substring(0, strQuestionMarked.Length - 1)

                _naCount = MessageBox.Show(StringTable.ReadBlobText_79672_234(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                If _naCount = 2 Then
                    _allNaConfirmed = False
                Else
                    _allNaConfirmed = True
                End If

            Else
                _allNaConfirmed = True
            End If

        Catch ex As Exception

        End Try
        Return _allNaConfirmed

    End Function

    ''' <summary>
    ''' Returns False only when there is at least one row and all rows are NA. An empty table or any
    ''' non-NA row gives True. An exception leaves the initial False.
    ''' </summary>
    Private Function HasNonNaQuestions() As Boolean
        Dim blncheck As Boolean = False
        Try

            Dim strquestionfeedback As String = ""

            MergeDatatableQuestionMarksEnteredNA()
            Dim NAcount As Integer
            Dim rowSelect As DataRow
            If _questionMarksTable.Rows.Count > 0 Then

                For Each rowSelect In _questionMarksTable.Rows

                    If rowSelect.Item(StringTable.ReadBlobText_5244_14()).ToString().Trim().ToLower() = StringTable.ReadTextAt288Len4() Then
                        strquestionfeedback += rowSelect.Item(StringTable.ReadTextAt8464Len6()) + StringTable.ReadTextAt232Len2()
                        NAcount = NAcount + 1
                    End If
                Next


            End If

            ' For example, 3 rows all NA gives False, while 2 of 3 NA gives True.
            If strquestionfeedback <> "" And NAcount = _questionMarksTable.Rows.Count Then
                blncheck = False
            Else
                blncheck = True
            End If

        Catch ex As Exception

        End Try


        Return blncheck

    End Function


    Public Sub MergeDatatableQuestionMarksEnteredNA()
        ScreenHelper.SyncMarkTable(Me)
    End Sub


    ''' <summary>
    ''' Asks a stored procedure about asid and sets the shared IsNonSme. The scalar is converted to
    ''' Boolean, and a value that cannot convert throws, leaving IsNonSme unchanged. The Finally
    ''' closes the connection if it is still open.
    ''' </summary>
    Private Sub LoadNonSmeFlag(ByVal asid As String)
        Try
            Database.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt84686Len30()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt84162Len18(), asid)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            Dim result As Boolean = _command.ExecuteScalar()
            If result = True Then
                IsNonSme = StringTable.ReadTextAt1378Len2()
            Else
                IsNonSme = StringTable.ReadTextAt10Len2()
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt83488Len30() & ex.Message)
        Finally

            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub


#Region "Annotation xml"
    ''' <summary>
    ''' Writes the current annotations to XML, packs the XML with ZipFiles and uploads the resulting
    ''' bytes with QuestionId and the author id. It returns True when the upload runs, or when the
    ''' annotation dataset has no tables. It returns False when offline with annotations, when the
    ''' XML file was not written, or on an exception.
    ''' </summary>
    Private Function SaveAnnotationArchive() As Object

        Dim blnvalue As Boolean = False
        Dim blnwritten As Boolean
        Try
            DocumentPath = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt19026Len24() & QuestionId & StringTable.ReadTextAt26684Len8()
            ' Files left from an earlier attempt are removed first, so the XML and the zip are
            ' written again from the current annotations.
            If File.Exists(DocumentPath) Then File.Delete(DocumentPath)
            ' The packed file from an earlier attempt is deleted as well, so the upload never
            ' reads stale content.
            If File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt19026Len24() & QuestionId & StringTable.ReadTextAt18284Len8()) Then File.Delete(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt19026Len24() & QuestionId & StringTable.ReadTextAt18284Len8())
            If Not File.Exists(DocumentPath) Then
                blnwritten = AnnotationView.Graphics_WriteXML(DocumentPath)

            End If

            ' With no annotation tables there is nothing to upload, and the result counts as
            ' success.
            If AnnotationView.getAnnotationDataset.Tables.Count > 0 Then


                If File.Exists(DocumentPath) Then
                    ' Just deleted above, so normally absent here, and ZipFiles writes it fresh
                    ' from the new XML.
                    If Not File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt19026Len24() & QuestionId & StringTable.ReadTextAt18284Len8()) Then
                        Annotation.Annotation_V_7.ZipFiles(DocumentPath, System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt19026Len24() & QuestionId & StringTable.ReadTextAt18284Len8(), QuestionId)
                    End If

                    ' When offline, nothing is uploaded and blnvalue stays False, so
                    ' ConfirmSubmission stops with its save error.
                    If Frmlogin.isOffline = False Then
                        Dim byteannotation As Byte() = ReadFileBytes(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt19026Len24() & QuestionId & StringTable.ReadTextAt18284Len8())




                        Database.OpenWriterConnection()
                        _command.Parameters.Clear()
                        _command.CommandTimeout = 300
                        _command.CommandType = CommandType.StoredProcedure
                        _command.CommandText = StringTable.ReadTextAt35976Len50()
                        _command.Parameters.AddWithValue(StringTable.ReadTextAt36394Len14(), QuestionId)
                        _command.Parameters.AddWithValue(StringTable.ReadTextAt35110Len20(), byteannotation)
                        _command.Parameters.AddWithValue(StringTable.ReadTextAt45766Len18(), Frmlogin.authorid)

                        _command.Connection = Database.sqlcon
                        _command.ExecuteNonQuery()
                        blnvalue = True

                    End If
                End If
            Else
                blnvalue = True
            End If

        Catch ex As Exception

            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt62516Len48() & ex.Message)

        Finally

            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
        Return blnvalue
    End Function
    ''' <summary>
    ''' Reads the whole file into one array, sized from FileInfo.Length. On an exception it logs and
    ''' returns Nothing.
    ''' </summary>
    Private Function ReadFileBytes(ByVal Path As String) As Byte()
        Try
            Dim bytes As Byte() = Nothing

            Dim fs As FileStream
            Dim br As BinaryReader
            Dim lenght As Long
            Dim infoObj As New FileInfo(Path)
            lenght = infoObj.Length
            fs = New FileStream(Path, FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fs)
            bytes = br.ReadBytes(lenght)
            br.Close()
            fs.Close()

            Return bytes

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt27186Len24() & ex.Message)

        End Try

    End Function

#End Region

    ''' <summary>
    ''' When online, refills one _dataSet table from a text query for strTemplateID; when offline,
    ''' it uses the table already in _dataSet. A non-empty table goes through the rule engine with
    ''' _rulesTable, and grandfilteredmarks becomes an aggregate over the filtered rows. It then
    ''' pushes those rows back and rebuilds the valuation table.
    ''' </summary>
    Private Sub LoadFilteredMarks()
        Try
            ' Reset first so that a failed load leaves grandfilteredmarks at 0 for the comparison
            ' in ConfirmSubmission.
            grandfilteredmarks = 0
            If Not Frmlogin.isOffline Then

                Database.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.Text
                ' Doubling single quotes keeps the template id inside the SQL string literal.
                _command.CommandText = StringTable.ReadTextAt55260Len116() & Replace(strTemplateID, "'", "''") & StringTable.ReadTextAt784Len2()
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                ' The connection is closed before Fill. DataAdapter.Fill opens a closed connection
                ' itself and closes it again afterwards.
                Database.CloseConnection()

                ' Clearing first stops rows from an earlier call from piling up in the same table.
                If _dataSet.Tables.Contains(StringTable.ReadTextAt4512Len28()) Then
                    _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Clear()
                End If
                _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt4512Len28())
            End If
            ' When offline with no such table in _dataSet, Tables returns Nothing and this line
            ' throws. The Catch then skips BuildMarksTable, leaving _dataTableValuation as it was.
            If _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows.Count <> 0 Then
                Dim inputMarks As DataTable

                inputMarks = _dataSet.Tables(StringTable.ReadTextAt4512Len28())
                'Create an instance of Rule Engine component
                Dim clsmDVSFilterationRule1 As New clsmDVSFilterationRule(inputMarks, _rulesTable)
                'Filter the table corresponding the rules stored in the structure template table and            structure answer table
                Dim dtfilter As DataTable = clsmDVSFilterationRule1.GetFilteredMarks
                grandfilteredmarks = dtfilter.Compute(StringTable.ReadTextAt81582Len34(), StringTable.ReadTextAt81444Len36())
                dtFiltered = dtfilter


            End If

            'Update the filtered marks to the main datatable
            If dtFiltered.Rows.Count > 0 Then
                ' Runs only with filtered rows, and dtFiltered keeps an earlier call's content
                ' when the query table was empty. AcceptChanges afterwards marks the updated rows
                ' as unchanged.
                RecursiveMarksUpdation(dtFiltered)
                'Accept the changes in the datatable filtered
                dtFiltered.AcceptChanges()
            End If
            BuildMarksTable()

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt33678Len36() & ex.Message)
            Exit Sub

        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Applies the filtered rows to the form's data through ScreenHelper.ApplyFieldToRows.
    ''' </summary>
    Public Sub RecursiveMarksUpdation(ByVal dtFiltered As DataTable)
        ScreenHelper.ApplyFieldToRows(Me, dtFiltered)
    End Sub
#End Region

#Region "Objective"
    ''' <summary>
    ''' Rebuilds _resultTable2 from the ImportedTable rows whose key appears in the qualifying
    ''' filtered rows, then makes it _dataTableValuation. For example, one filtered row with key K
    ''' that matches two imported rows yields two new rows. When no rows qualify, Arranging is not
    ''' called, so _resultTable2, and with it _dataTableValuation, keeps what it held before.
    ''' </summary>
    Private Sub BuildMarksTable()
        Try

            Dim dtc() As DataRow
            Dim i As Integer
            Dim j As Integer
            If _pendingTable.Rows.Count > 0 Then
                ' _pendingTable is emptied on every call, whether or not any rows are rebuilt.
                _pendingTable.Rows.Clear()
            End If
            If (ImportedTable.Rows.Count <> 0) And (dtFiltered.Rows.Count <> 0) Then

                dtc = dtFiltered.Select(StringTable.ReadTextAt75268Len24())
                If dtc.Length <> 0 Then
                    ' Called once before the loop, so rows from an earlier run are dropped and the
                    ' loop fills an empty clone.
                    Arranging()
                    For i = 0 To dtc.Length - 1
                        Dim dta() As DataRow
                        dta = ImportedTable.Select(StringTable.ReadTextAt74946Len26() & dtc(i).Item(StringTable.ReadTextAt18184Len20()).ToString().Trim() & StringTable.ReadTextAt784Len2())
                        If dta.Length <> 0 Then
                            ' The first selected row's trimmed key must equal the filtered row's
                            ' trimmed key with an ordinary string comparison; otherwise that
                            ' filtered row adds nothing.
                            If CStr(dtc(i).Item(StringTable.ReadTextAt18184Len20()).ToString().Trim()) = CStr(dta(0).Item(StringTable.ReadTextAt18184Len20()).ToString().Trim()) Then
                                For j = 0 To dta.Length - 1

                                    _newRow = _resultTable2.NewRow

                                    _newRow.Item(StringTable.ReadTextAt27176Len8()) = dta(j).Item(StringTable.ReadTextAt27176Len8()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt8464Len6()) = dta(j).Item(StringTable.ReadTextAt8464Len6()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt47274Len14()) = dta(j).Item(StringTable.ReadTextAt47274Len14()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt47152Len24()) = dta(j).Item(StringTable.ReadTextAt47152Len24()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt19266Len20()) = dta(j).Item(StringTable.ReadTextAt19266Len20()).ToString().Trim()
                                    ' This column takes its value from the filtered row, while the
                                    ' others are copied, trimmed, from the imported row.
                                    _newRow.Item(StringTable.ReadTextAt1352Len22()) = dtc(i).Item(StringTable.ReadTextAt76674Len30()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt30532Len16()) = dta(j).Item(StringTable.ReadTextAt30532Len16()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt18750Len30()) = dta(j).Item(StringTable.ReadTextAt18750Len30()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt18184Len20()) = dta(j).Item(StringTable.ReadTextAt18184Len20()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt7150Len12()) = dta(j).Item(StringTable.ReadTextAt7150Len12()).ToString().Trim()
                                    _newRow.Item(StringTable.ReadTextAt43668Len22()) = dta(j).Item(StringTable.ReadTextAt43668Len22()).ToString().Trim()
                                    ' Each new row is stamped with the form's current QuestionId.
                                    _newRow.Item(StringTable.ReadTextAt36396Len12()) = QuestionId

                                    _resultTable2.Rows.Add(_newRow)
                                Next
                            End If
                        End If
                    Next
                End If
            End If

            _dataTableValuation = _resultTable2
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt32972Len96() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every subdirectory of the valuation folder, including its contents. A failure on one
    ''' subdirectory is logged and the rest are still processed, and files directly in the folder
    ''' are left in place.
    ''' </summary>
    Protected Sub DeleteValuationFolders()
        Dim d As Integer
        d = Directory.GetDirectories(getfolderpathforvaluation()).Length
        Dim i As Integer
        Dim strdirectory() As String = Directory.GetDirectories(getfolderpathforvaluation())
        If d <> 0 Then
            For i = 0 To d - 1
                Try
                    Directory.Delete(strdirectory(i), True)
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt29476Len34() & ex.Message)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' A new, empty valuation table with the columns of the examiner's mark table, for the rows
    ''' BuildMarksTable takes over after filtering.
    ''' </summary>
    Private Sub Arranging()
        _resultTable2 = ImportedTable.Clone()
    End Sub


#End Region


End Class
