' Prepares the valuation screen when the form loads and restores any earlier marking work before
' the marker starts. The load handler calls the page, mark, annotation and result-table helpers in
' a fixed order, and each step reads what an earlier step stored in shared fields. The shared
' fields are `_dataSet`, `QuestionParts`, `PageCount` and the masked-page string in `Valuation`.
' Every database step reuses the one `_command` object and opens and closes `Database.sqlcon`
' around its own query, so a query cannot rely on an earlier step's connection. Saved marks and
' annotations come either from an encrypted local file, which is decrypted to plain XML, read and
' then deleted, or from an archive downloaded from the database and unzipped.
Imports System.Data.SqlClient
Imports System.IO
Imports Annotation
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Shared by every instance of the form and reset to False on each load; it decides whether
    ''' `bgProgress` is started and whether pages are loaded here.
    ''' </summary>
    Shared WorkerStarted As Boolean
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _startTime = Now
        WorkerStarted = False
        'To fix the annotation issue in some systems when Line width set as '2' by default
        cbLinWidth.SelectedIndex = 0
        RejectButton.Visible = True
        ' Lets the form see application messages before they are dispatched; it is paired with the
        ' removal in FormClosed, without which the closed form would stay registered.
        Application.AddMessageFilter(Me)
        ' These loaders run before the Try block, so an exception here is not caught by it; the
        ' masked-page details loaded here are rebuilt further down when the last page is masked.
        LoadMaskedPageDetails()
        LoadPaperName()
        gettotalpagecount()
        LoadNonSmeFlag(strcourseid)
        CreateEntryTable()
        FillPageTable(QuestionId)
        Dim ds1 As DataSet
        Dim strxmldocpath As String
        Dim ds2 As DataSet
        Dim strxmldocpath1 As String
        Dim i As Integer
        Try

            lblcname.Text = strcoursename
            txtcoursename.Text = StringTable.DecodeStringAt13272Length18() + strcoursename
            TValuationtime.Enabled = True
            Me.TBValaution.SelectedIndex = 0
            ' The result is split on "&": part 0 is the question-paper id, part 1 the template id
            ' and part 2 the maximum mark, so "Q1&T4&20" shows 20. With fewer than three parts the
            ' next line throws, and the outer Catch skips the rest of this block.
            QuestionParts = _valuation.getQuestionid(strcourseid, strasid).ToString.Split("&")
            lblMaxmark.Text = QuestionParts(2).Trim()

            'Added to up the page rendering speed
            ProgressBar1.Visible = False
            ' When the download flag has this value, the progress worker is started here and the
            ' later page-loading branch is skipped while WorkerStarted is still False.
            If (Valuation.strAWSDownload.ToUpper() = StringTable.ReadTextAt1378Len2()) Then
                If WorkerStarted = False Then
                    bgProgress.RunWorkerAsync()
                End If
            End If

            lblTotalPgs.Text = PageCount.ToString()
            If QuestionParts.Length <> 0 Then
                strQPID = QuestionParts(0).Trim()
                strTemplateID = QuestionParts(1).Trim()
                ' The clock reset and the start-time lookup happen only when `strflag` matches;
                ' otherwise the start-time label keeps its previous text.
                If strflag = StringTable.ReadTextAt78Len2() Then

                    gettimer()

                    LoadMarkDetails()
                    'Added to find the valuation starting time
                    If Not Frmlogin.isOffline Then


                        ' Online, the start time and the last-updated time come from two separate
                        ' scalar queries, each with its own open and close of the shared
                        ' connection.
                        Database.OpenConnection()

                        _command.Parameters.Clear()
                        _command.CommandTimeout = 300
                        _command.CommandType = CommandType.Text
                        _command.CommandText = StringTable.DecodeStringAt53532Length556()
                        _command.Connection = Database.sqlcon
                        lblst.Text = _command.ExecuteScalar().ToString()
                        Database.CloseConnection()

                        Database.OpenConnection()
                        _command.Parameters.Clear()
                        _command.CommandTimeout = 300
                        _command.CommandType = CommandType.Text
                        _command.CommandText = StringTable.DecodeStringAt474Length32()
                        _command.Connection = Database.sqlcon
                        ' The scalar is turned into a string and then converted to DateTime using
                        ' the current culture; an empty result makes ToString throw, and the outer
                        ' Catch handles it.
                        LastUpdated = CType(_command.ExecuteScalar().ToString(), DateTime)
                        Database.CloseConnection()
                    Else
                        ' Offline, the start time is the local clock joined with a separator and
                        ' without zero padding, so 09:05:07 becomes the parts "9", "5" and "7".
                        lblst.Text = System.DateTime.Now.Hour.ToString + StringTable.ReadTextAt3140Len2() + System.DateTime.Now.Minute.ToString + StringTable.ReadTextAt3140Len2() + System.DateTime.Now.Second.ToString
                        LastUpdated = System.DateTime.Now
                    End If
                End If
            End If


            If Me.TBValaution.SelectedIndex = 0 Then
                SetupQuestionPaper()

                ProgressBar1.Minimum = 0
                ' The bar runs from 0 to PageCount starting at 1; if PageCount is 0, setting Value
                ' above Maximum throws and the outer Catch skips the remaining restore steps.
                ProgressBar1.Maximum = PageCount
                ProgressBar1.Value = 1

                If (Valuation.strAWSDownload.ToUpper() = StringTable.ReadTextAt10Len2()) And Not Frmlogin.isOffline Then
                    ProgressBar1.Visible = True
                End If

                ' Pages are loaded only online, and only when the progress worker has not been
                ' started or the download flag has the other value.
                If WorkerStarted = False Or (Valuation.strAWSDownload.ToUpper() = StringTable.ReadTextAt10Len2()) Then
                    If Not Frmlogin.isOffline Then

                        LoadPageData()


                        Try

                            ' When the last page is masked, the last two row positions are
                            ' appended to the masked list; with a temporary list "3" and 12 rows
                            ' the result is "3", the separator, "11", the separator and "12". The
                            ' leading separator is used only when the current list is not empty.
                            If Valuation.strMaskLastPage.ToUpper() = StringTable.ReadTextAt1378Len2() Then
                                If _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count > 0 Then
                                    If Valuation.intmaskedpagedetails.Length > 0 Then
                                        Valuation.intmaskedpagedetails = Valuation.intTempmaskedpagedetails + StringTable.ReadTextAt232Len2() + ((_dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count - 1).ToString) + StringTable.ReadTextAt232Len2() + _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count.ToString
                                    Else
                                        Valuation.intmaskedpagedetails = Valuation.intTempmaskedpagedetails + ((_dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count - 1).ToString) + StringTable.ReadTextAt232Len2() + _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count.ToString
                                    End If
                                End If
                            End If

                            ' With auto-rejection on, page order is checked only when the loaded
                            ' row count equals PageCount; otherwise the pages are flagged as
                            ' incomplete and the worker is not started.
                            If (Valuation.strDisableAutoRejection = StringTable.ReadTextAt10Len2()) Then
                                If _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count = PageCount Then

                                    ' The first column of each row holds a page id whose number
                                    ' starts at index 20: two digits for 22-character ids and
                                    ' three digits for 23-character ids, and ids of other lengths
                                    ' are skipped. If row 5 reads "06", MismatchedPageNumber
                                    ' becomes "5" and the scan stops at that first mismatch.
                                    For i = 1 To _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count
                                        If _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Length = 22 Then
                                            If (Convert.ToInt32(_dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Substring(20, 2))) <> i Then
                                                MismatchedPageNumber = i.ToString()
                                                Exit For
                                            End If
                                        ElseIf _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Length = 23 Then
                                            If (Convert.ToInt32(_dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Substring(20, 3))) <> i Then
                                                MismatchedPageNumber = i.ToString()
                                                Exit For
                                            End If
                                        End If

                                    Next
                                    ' The worker starts only when mismatches are allowed or no
                                    ' mismatch was recorded; a non-numeric page suffix throws in
                                    ' Convert.ToInt32 first, and the inner Catch then leaves the
                                    ' worker stopped.
                                    If UCase(Valuation.strAllowMissMatchPageIDForValuation) = StringTable.ReadTextAt1378Len2() Or MismatchedPageNumber = "" Then
                                        BackgroundWorker.RunWorkerAsync()
                                    End If
                                Else
                                    HasIncompletePages = True
                                End If

                            ElseIf Valuation.strDisableAutoRejection = StringTable.ReadTextAt1378Len2() Then
                                ' With the other flag value the same scan runs to record the
                                ' mismatch, but the worker is started whatever the result.
                                For i = 1 To _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count
                                    If _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Length = 22 Then
                                        If (Convert.ToInt32(_dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Substring(20, 2))) <> i Then
                                            MismatchedPageNumber = i.ToString()
                                            Exit For
                                        End If
                                    ElseIf _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Length = 23 Then
                                        If (Convert.ToInt32(_dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(i - 1)(0).ToString.Substring(20, 3))) <> i Then
                                            MismatchedPageNumber = i.ToString()
                                            Exit For
                                        End If
                                    End If

                                Next
                                BackgroundWorker.RunWorkerAsync()
                            End If
                        Catch excn As Exception
                            ' This inner Catch keeps a failure in page checking from skipping the
                            ' mark and annotation restore that follows.
                            _logger.Error(Frmlogin.authorid + StringTable.ReadBlobText_19152_62() + excn.Message)
                        End Try
                    End If
                End If
            End If

            ' A reviewer who sees first-level marks gets marks from the encrypted local file if it
            ' exists, otherwise from stored marks. The decrypted plain file is deleted right after
            ' reading, and the table is copied so it outlives the temporary DataSet.
            If UCase(Valuation.strroleid) = Valuation.strReviwerlogin And UCase(Valuation.strFirstLevelEvalMarks) = StringTable.ReadTextAt1378Len2() Then
                ds1 = New DataSet

                strxmldocpath1 = AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt52556Len36() + Frmlogin.authorid + StringTable.ReadTextAt1512Len2() + strcourseid

                If System.IO.File.Exists(strxmldocpath1 + StringTable.ReadTextAt62092Len8()) Then
                    Decryptor.DecryptFile(strxmldocpath1 + StringTable.ReadTextAt62092Len8(), strxmldocpath1 + StringTable.ReadTextAt26684Len8(), StringTable.ReadTextAt202Len6())
                    ds1.ReadXml(strxmldocpath1 + StringTable.ReadTextAt26684Len8())
                    ImportedTable = ds1.Tables(StringTable.ReadTextAt2650Len10()).Copy()
                    System.IO.File.Delete(strxmldocpath1 + StringTable.ReadTextAt26684Len8())
                Else
                    LoadStoredMarks(QuestionId)
                End If

                BuildValuationRows()
            ElseIf UCase(Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2() And Array.IndexOf(Valuation.strEditLevelofRecheckingQuestionMarks.Split(","), QuestionId.Substring(20, 2)) >= 0 Then
                ds2 = New DataSet

                strxmldocpath = AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt52556Len36() + Frmlogin.authorid + StringTable.ReadTextAt1512Len2() + strcourseid

                If System.IO.File.Exists(strxmldocpath + StringTable.ReadTextAt62092Len8()) Then
                    Decryptor.DecryptFile(strxmldocpath + StringTable.ReadTextAt62092Len8(), strxmldocpath + StringTable.ReadTextAt26684Len8(), StringTable.ReadTextAt202Len6())
                    ds2.ReadXml(strxmldocpath + StringTable.ReadTextAt26684Len8())
                    ImportedTable = ds2.Tables(StringTable.ReadTextAt2650Len10()).Copy()
                    System.IO.File.Delete(strxmldocpath + StringTable.ReadTextAt26684Len8())
                Else
                    LoadStoredMarks(QuestionId)
                End If

                BuildValuationRows()
            End If

        Catch excn As Exception
            ' Any failure in the block above is only logged; loading continues with the steps
            ' below, so later steps may run with partly filled state.
            _logger.Error(Frmlogin.authorid + StringTable.ReadBlobText_17928_62() + excn.Message)
        End Try

        If UCase(Valuation.strDrawingsheetsAllowed) = StringTable.ReadTextAt1378Len2() Then
            CreatePageTable()
            BuildGraphLinks()
        ElseIf UCase(Valuation.strDrawingsheetsAllowed) = StringTable.ReadTextAt10Len2() Then
            Me.TBQuesAns.SelectedIndex = 0
        End If

        If UCase(Valuation.strisSignatureMasked) = StringTable.ReadTextAt1378Len2() Then
            SignatureMask.LoadXMLGraphics(AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt88204Len40())
        End If

        ' CreateDirectory is only called when the folder is missing, so a later write into it will
        ' not fail for that reason.
        If Not Directory.Exists(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt3798Length22()) Then
            Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt3798Length22())
        End If

        DocumentPath = AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt19026Len24() + QuestionId + StringTable.ReadTextAt26684Len8()
        cbLinWidth.Focus()

        ' The progress form is closed and the timer and page labels are shown only in this
        ' download mode or offline; in other cases these controls keep their designer state.
        If (Valuation.strAWSDownload.ToUpper() = StringTable.ReadTextAt1378Len2()) Or Frmlogin.isOffline Then
            ProgressForm.Close()
            ProgressForm.Dispose()
            lblLoaded.Visible = False
            Btnaccept.Visible = True
            PBmarkdetails.Enabled = True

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
        End If

        Try
            ' PageRowsTable gets one row for each comma-separated entry of the masked list, so
            ' "3,11,12" gives three rows and an empty string gives a single empty row.
            PageRowsTable.Columns.Add(StringTable.DecodeStringAt87186Length24(), GetType(String))
            PageRowsTable.TableName = StringTable.DecodeStringAt87186Length24()
            Dim strmskpages() = Valuation.intmaskedpagedetails.Split(",")
            For i = 0 To strmskpages.Length - 1
                PageRowsTable.Rows.Add(strmskpages(i).ToString())
            Next
        Catch excn As Exception
            _logger.Error(Frmlogin.authorid + StringTable.ReadBlobText_43580_62() + excn.Message)
        End Try

        'To load annotation xml
        Try

            Dim strAnnoXMLPath As String
            strAnnoXMLPath = (AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt86784Len44() + QuestionId)
            ' A local encrypted annotation file takes priority. Otherwise a reviewer with
            ' moderator view, or a rechecking question, loads annotations through a
            ' stored-procedure lookup keyed on `strasid`, then extracts, loads and repaints them.
            If System.IO.File.Exists(strAnnoXMLPath + StringTable.ReadTextAt62092Len8()) Then
                Decryptor.DecryptFile(strAnnoXMLPath + StringTable.ReadTextAt62092Len8(), strAnnoXMLPath + StringTable.ReadTextAt26684Len8(), StringTable.ReadTextAt202Len6())
                AnnotationView.LoadXMLGraphics(strAnnoXMLPath + StringTable.ReadTextAt26684Len8())
                If System.IO.File.Exists((strAnnoXMLPath + StringTable.ReadTextAt26684Len8())) Then
                    System.IO.File.Delete((strAnnoXMLPath + StringTable.ReadTextAt26684Len8()))
                End If
                LoadPictureBoxPartialAnnotation()
            ElseIf ((UCase(Valuation.strViewAnnotationAsModerator) = StringTable.ReadTextAt1378Len2()) And (UCase(Valuation.strroleid) = Valuation.strReviwerlogin)) Then
                Database.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadBlobText_14882_36()
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt30024Length14(), strasid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                Dim objstr As Object = _command.ExecuteScalar()
                Database.CloseConnection()
                ' If the lookup finds no row, this is Nothing, and ExtractAnnotations then fails
                ' on ToString and logs the error itself.
                Dim sSAID As String = CType(objstr, String)

                ExtractAnnotations(sSAID)
                LoadGraphics(sSAID)
                LoadPictureBoxPartialAnnotation()
            ElseIf (Array.IndexOf(Valuation.strEditLevelofRecheckingQuestionMarks.Split(","), QuestionId.Substring(20, 2)) >= 0 And UCase(Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2()) Then
                Database.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadBlobText_14882_36()
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt30024Length14(), strasid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                Dim objstr As Object = _command.ExecuteScalar()
                Database.CloseConnection()
                Dim sSAID As String = CType(objstr, String)

                ExtractAnnotations(sSAID)
                LoadGraphics(sSAID)
                LoadPictureBoxPartialAnnotation()
            End If

            ' When there is no local encrypted annotation file, files in this folder that match
            ' the pattern and contain the marker text are deleted.
            If (Not System.IO.File.Exists(strAnnoXMLPath + StringTable.ReadTextAt62092Len8())) Then
                Dim strfilepath = AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt63192Len10()
                Dim filePaths() = Directory.GetFiles(strfilepath, StringTable.ReadTextAt62916Len10())
                For Each filePath In filePaths
                    If filePath.Contains(StringTable.ReadTextAt35020Len34()) Then
                        File.Delete(filePath)
                    End If
                Next
            End If
        Catch excn As Exception
            _logger.Error(Frmlogin.authorid + StringTable.DecodeStringAt85914Length64() + excn.Message)
        End Try

        ' Reviewer annotations draw in green and all other roles draw in red.
        If UCase(Valuation.strroleid) = Valuation.strReviwerlogin Then
            AnnotationView.UserColor(Color.Green)
        Else
            AnnotationView.UserColor(Color.Red)
        End If

        If Valuation.strISAnnotationAllowed.ToUpper() = StringTable.ReadTextAt10Len2() Then
            pnlAnnotation.Visible = False
            pnlAnnotation.Enabled = False
        End If

        'color picker enable
        If Valuation.strAnnotationColorPicker.ToUpper() = StringTable.ReadTextAt1378Len2() Then
            ColorPicker.Enabled = True
        End If

        PBPage.Focus()

        DocumentPath = AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt19026Len24() + QuestionId + StringTable.ReadTextAt26684Len8()

        ' The result table is built last, after every earlier step has used `_dataSet`.
        BuildResultTable()
    End Sub

    ''' <summary>
    ''' Replaces ResultTable with a new named table of three text columns and adds it to `_dataSet`.
    ''' The old table is cleared but never removed from `_dataSet`, so a second call on the same
    ''' DataSet fails with a duplicate table name.
    ''' </summary>
    Protected Sub BuildResultTable()
        ResultTable.Clear()
        ResultTable = New DataTable(StringTable.ReadBlobText_14238_30())
        ResultColumn = New DataColumn
        ResultColumn.ColumnName = StringTable.ReadBlobText_84644_24()
        ResultTable.Columns.Add(ResultColumn)
        ResultColumn = New DataColumn
        ResultColumn.ColumnName = StringTable.ReadBlobText_12782_20()
        ResultTable.Columns.Add(ResultColumn)
        ResultColumn = New DataColumn
        ResultColumn.ColumnName = StringTable.ReadBlobText_5244_14()
        ResultTable.Columns.Add(ResultColumn)
        ResultTable.AcceptChanges()
        _dataSet.Tables.Add(ResultTable)
    End Sub

    ''' <summary>
    ''' Fills a named table in `_dataSet` with the rows the stored procedure returns for PID. Errors
    ''' are logged, and Finally closes the connection only if it is still open.
    ''' </summary>
    Private Sub FillPageTable(ByVal PID As String)
        Try
            Database.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.DecodeStringAt10080Length60()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt36394Len14(), PID)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            ' Fill adds to any rows already in the table, so existing rows are cleared first to
            ' avoid duplicates when the page table is reloaded.
            If _dataSet.Tables.Contains(StringTable.ReadTextAt8400Len50()) Then
                _dataSet.Tables(StringTable.ReadTextAt8400Len50()).Clear()
            End If
            _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt8400Len50())

        Catch excn As Exception
            _logger.Error(Frmlogin.authorid + StringTable.DecodeStringAt36906Length62() + excn.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the annotation folder exists, builds the archive path from the id, downloads the
    ''' archive if it is missing, and unzips it with the id passed in. Unzipping happens only when
    ''' the target folder does not exist yet, so each id is extracted once.
    ''' </summary>
    Private Sub ExtractAnnotations(ByVal strSAID As String)
        Dim strFolderName As String
        Try
            If Not Directory.Exists(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length38()) Then
                Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length38())
            End If
            strFolderName = strSAID.ToString()
            ArchivePath = AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length40() + strFolderName + StringTable.ReadTextAt18284Len8()
            DownloadAnnotationArchive(strFolderName)
            If File.Exists(ArchivePath) Then
                If Not Directory.Exists(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length40() + strFolderName + StringTable.ReadTextAt26684Len8()) Then
                    Annotation_V_7.UnZip(ArchivePath, AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length40() + strFolderName + StringTable.ReadTextAt26684Len8(), strSAID)
                End If
            End If
        Catch excn As Exception
            _logger.Error(Frmlogin.authorid + StringTable.DecodeStringAt6094Length46() + excn.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the binary blob in column 0 of the stored-procedure result to ArchivePath, and does
    ''' nothing if the file already exists.
    ''' </summary>
    Protected Sub DownloadAnnotationArchive(ByVal strSAID As String)
        Dim intBlobSize As Integer
        Dim bytBuffer() As Byte
        Dim lngBytesRead, lngStartIndex As Long
        Try
            NetworkStatus.intEventcount = 0
            If Not File.Exists(ArchivePath) Then
                Database.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.DecodeStringAt16332Length50()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt36394Len14(), strSAID)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                Reader = _command.ExecuteReader()
                While Reader.Read()
                    ' Once the first row has created the file, any further row finds it and
                    ' returns; Finally still closes the connection.
                    If File.Exists(ArchivePath) Then
                        Exit Sub
                    End If
                    OutputStream = New FileStream(ArchivePath, FileMode.OpenOrCreate, FileAccess.Write)
                    Writer = New BinaryWriter(OutputStream)
                    lngBytesRead = 0
                    lngStartIndex = 0
                    ' Calling GetBytes with a Nothing buffer returns the blob's total length. The
                    ' buffer declared with upper bound intBlobSize holds one byte more than
                    ' needed, so the first read takes the whole blob.
                    intBlobSize = CInt(Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                    bytBuffer = New Byte(intBlobSize) {}
                    lngBytesRead = Reader.GetBytes(0, lngStartIndex, bytBuffer, 0, intBlobSize)
                    ' For a 1000-byte blob the first read returns 1000, the loop writes it and
                    ' reads again at offset 1000, gets 0, and the final write adds nothing. An
                    ' empty blob skips the loop and leaves an empty file.
                    Do While lngBytesRead = intBlobSize AndAlso intBlobSize > 0
                        Writer.Write(bytBuffer, 0, intBlobSize)
                        Writer.Flush()
                        lngStartIndex = lngStartIndex + intBlobSize
                        lngBytesRead = Reader.GetBytes(0, lngStartIndex, bytBuffer, 0, intBlobSize)
                    Loop
                    Writer.Write(bytBuffer, 0, CInt(lngBytesRead))
                    Writer.Flush()
                    Writer.Close()
                End While
                Reader.Close()
                Database.CloseConnection()
            End If
        Catch excn As Exception
            _logger.Error(Frmlogin.authorid + StringTable.DecodeStringAt11732Length22() + excn.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records a status for QuestionId through a stored procedure. When the network is down and the
    ''' app is online, a modal connection-failure dialog is shown before the attempt; offline,
    ''' nothing is written.
    ''' </summary>
    Private Sub SaveMarkStatus(ByVal strstatus As String)
        If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        Try
            If Not Frmlogin.isOffline Then
                Database.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.DecodeStringAt5078Length92()
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt30024Length14(), QuestionId)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt45066Len16(), strstatus)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                _command.ExecuteNonQuery()
            End If
        Catch excn As Exception
            _logger.Error(Frmlogin.authorid + StringTable.ReadBlobText_39424_58() + excn.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The valuation clock starts from zero for this script; TValuationtime then counts it up.
    ''' </summary>
    Private Sub gettimer()
        ' All three clock fields get the same starting text, so they read alike until the timer's
        ' first tick.
        lblhours.Text = StringTable.ReadTextAt2000Len4()
        lblminutes.Text = StringTable.ReadTextAt2000Len4()
        lblseconds.Text = StringTable.ReadTextAt2000Len4()
        TValuationtime.Enabled = True
    End Sub

    ''' <summary>
    ''' Repaints every page picture box with the annotations just loaded.
    ''' </summary>
    Public Sub LoadPictureBoxPartialAnnotation()
        Try
            ' Each pending item is painted straight through its own Graphics with an empty clip
            ' rectangle. The drawing shows at once instead of waiting for a queued repaint, and an
            ' item that is not a PictureBox ends the loop in the Catch.
            For Each page As PictureBox In _pendingItems
                AnnotationView.pictureBox_Paint(page, New PaintEventArgs(page.CreateGraphics, New Rectangle))
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt82746Length68() & ex.Message)
        End Try
    End Sub

    Private Sub FrmValuationScreenThread_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Removes the message filter added during load, so the closed form no longer gets
        ' application messages.
        Application.RemoveMessageFilter(Me)
    End Sub

End Class
