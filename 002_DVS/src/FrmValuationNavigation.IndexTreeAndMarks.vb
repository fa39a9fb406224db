' Builds the marking screen's section-and-question index tree, sets up the script being marked,
' prepares its first page image, and lays out the grid of per-question mark boxes with their event
' handlers. Online, data comes from stored procedures run through the shared _command and _adapter
' into _dataSet. Offline, the whole dataset is read from an encrypted XML file, and the rows for
' the current paper are copied into QuestionsTable. InitializeValuation splits the getQuestionid
' result into SectionNames and strQPID, which LoadIndexTree and assignmaxmark later read. The mark
' grid's label Names and text-box properties carry the keys that lblClicked and ShowMarks rely on.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports log4net
Imports CryptoXML
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form

#Region "Variable declaration "
    ''' <summary>
    ''' Shared, so every instance of the form sees the moment the latest script with flag "AA4" was
    ''' initialised.
    ''' </summary>
    Private Shared _startTime As DateTime
    ''' <summary>
    ''' Script template id used as the filter value when saved marks are matched to mark boxes in
    ''' LoadMarkDetails.
    ''' </summary>
    Dim strAStempid As String

    ''' <summary>
    ''' Shared flag that InitializeValuation checks together with the download setting before
    ''' copying the answer script and reading page counts.
    ''' </summary>
    Private Shared _isAwsDownloaded As Boolean

#End Region
#Region "Methods"

    ''' <summary>
    ''' Rebuilds trvIndex in two passes over the template rows. The first pass creates the section
    ''' nodes, and the second hangs each section's questions under them, with answer text where
    ''' AnswersTable has it. The shared labels for the final mark are then copied from the obtained
    ''' mark. Any failure outside a single question is logged rather than shown.
    ''' </summary>
    Protected Sub LoadIndexTree()
        Dim node As TreeNode
        Dim addedNodes As ArrayList
        Dim nodeCount As Integer
        Try
            ' Clearing first lets the method be called again for another script without leaving
            ' stale nodes behind.
            trvIndex.Nodes.Clear()
            ' VB string comparison treats Nothing and "" alike, so an empty paper id skips the
            ' whole tree build.
            If strQPID <> Nothing Then
                ' Taken again from SectionNames, so SectionNames must hold at least two "&" parts
                ' here, or the index throws and the error is logged.
                strQPID = SectionNames(0).Trim()
                strTemplateID = SectionNames(1).Trim()
                If Frmlogin.isOffline = False Then
                    _valuation.OpenConnection()
                    _command.Parameters.Clear()
                    ' The template rows for strTemplateID go into the "templateDetails" table of
                    ' the shared dataset.
                    _command.CommandType = CommandType.StoredProcedure
                    _command.CommandText = "DVS_Sp_uttktemplate_Select"
                    _command.Parameters.AddWithValue("@utkt_ID", strTemplateID)
                    _adapter.SelectCommand = _command
                    _command.Connection = _valuation.sqlcon
                    ' DataAdapter.Fill opens a closed connection itself and closes it again
                    ' afterwards, so the Fill below still reaches the database.
                    _valuation.CloseConnection()
                    If _dataSet.Tables.Contains("templateDetails") = True Then
                        ' Clearing the existing table keeps Fill from appending a second copy of
                        ' the rows to those of an earlier call.
                        _dataSet.Tables("templateDetails").Clear()
                    End If
                    _adapter.Fill(_dataSet, "templateDetails")
                Else
                    Dim offlineDataPath As String = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt46594Len36())
                    If File.Exists(offlineDataPath) Then
                        ' The file replaces the whole _dataSet, so every table used below comes
                        ' from this file while offline.
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(offlineDataPath)
                    End If
                    ' QuestionsTable must take the question table's schema before rows are
                    ' imported into it; ImportRow needs matching columns.
                    LoadOfflineTemplate()
                    Dim questionRows() As DataRow = _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Select(CStr(StringTable.ReadTextAt24674Len12()) & strQPID & "'")
                    For Each row As DataRow In questionRows
                        QuestionsTable.ImportRow(row)
                    Next
                    ' The full question table is swapped for a copy of only this paper's rows, so
                    ' later selects on it see nothing from other papers.
                    If _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt1272Len18())) = True Then
                        _dataSet.Tables.Remove(CStr(StringTable.ReadTextAt1272Len18()))
                        _dataSet.Tables.Add(QuestionsTable.Copy())
                    End If
                    assignmaxmark()
                    ' The template rows go into their own table with the template schema and
                    ' name, so they stay apart from the question rows imported above.
                    Dim templateRows() As DataRow = _dataSet.Tables("templateDetails").Select(CStr(StringTable.ReadTextAt24674Len12()) & strQPID & "'")
                    Dim templateTable As DataTable = _dataSet.Tables("templateDetails").Clone()
                    For Each row As DataRow In templateRows
                        templateTable.ImportRow(row)
                    Next
                    If _dataSet.Tables.Contains("templateDetails") = True Then
                        _dataSet.Tables.Remove("templateDetails")
                        _dataSet.Tables.Add(templateTable)
                    End If
                End If

                ' With no template rows the tree stays empty, but the final mark labels are still
                ' set below.
                If _dataSet.Tables("templateDetails").Rows.Count > 0 Then
                    ' PanelWidth serves here only as the row index; the same field is reused by
                    ' the second pass.
                    For PanelWidth = 0 To _dataSet.Tables("templateDetails").Rows.Count - 1
                        ' Column 11 holds an "@"-separated value, and its first part decides
                        ' whether the row is a top-level section or a child of another section.
                        Dim sectionParts() As String = _dataSet.Tables("templateDetails").Rows(PanelWidth)(11).ToString().Split("@"c)
                        If sectionParts(0).Contains(CStr(StringTable.DecodeStringAt13724Length4())) Then
                            trvIndex.Nodes.Add(_dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim(), _dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.DecodeStringAt49088Length28())).ToString().Trim())
                        Else
                            ' Child rows are attached by searching the whole tree for the parent
                            ' key, so a parent's row must come before its children in the table
                            ' order.
                            parentsection = _dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.DecodeStringAt6024Length26())).ToString()
                            node = CType(trvIndex.Nodes.Find(parentsection, True).GetValue(0), TreeNode)
                            If Not node Is Nothing Then
                                node.Nodes.Add(_dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim(), _dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.ReadTextAt26296Len28())).ToString().Trim())
                            End If
                        End If
                    Next

                    ' addedNodes records every node whose questions have already been attached, so
                    ' that no node gets its questions twice.
                    addedNodes = New ArrayList()
                    PanelWidth = 0
                    ' Online, the question rows for the paper are fetched now and logged before
                    ' and after; offline they were already filtered in the branch above.
                    If Frmlogin.isOffline = False Then
                        _valuation.OpenConnection()
                        _command.Parameters.Clear()
                        _command.CommandType = CommandType.StoredProcedure
                        _command.CommandText = CStr(StringTable.DecodeStringAt41962Length24())
                        _command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt68886Length10()), strQPID)
                        _logger.Info(Frmlogin.authorid & CStr(StringTable.DecodeStringAt61978Length102()))
                        _adapter.SelectCommand = _command
                        _command.Connection = _valuation.sqlcon
                        _valuation.CloseConnection()
                        If _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt1272Len18())) = True Then
                            _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Clear()
                        End If
                        _adapter.Fill(_dataSet, CStr(StringTable.ReadTextAt1272Len18()))
                        _logger.Info(Frmlogin.authorid & CStr(StringTable.DecodeStringAt59740Length100()))
                    End If

                    nodeCount = 0
                    For PanelWidth = 0 To _dataSet.Tables("templateDetails").Rows.Count - 1
                        Dim nodeParts() As String = _dataSet.Tables("templateDetails").Rows(PanelWidth)(11).ToString().Split("@"c)
                        ' Same test as in the first pass, so the node found here is always one
                        ' that the first pass created at the top level.
                        If nodeParts(0).Contains(CStr(StringTable.DecodeStringAt13724Length4())) Then
                            node = CType(trvIndex.Nodes.Find(_dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim(), True).GetValue(0), TreeNode)
                            If Not addedNodes.Contains(node) Then
                                addedNodes.Add(node)
                                nodeCount = nodeCount + 1
                                ' Question rows whose section column equals the node's key become
                                ' its children.
                                Dim sectionRows() As DataRow = _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Select(CStr(StringTable.DecodeStringAt47288Length40()) & node.Name & "'")
                                For sectionIndex As Integer = 0 To sectionRows.Length - 1
                                    Dim sectionKey As String = sectionRows(sectionIndex)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim()
                                    Try
                                        ' Each question has its own Try so that one bad row shows
                                        ' a message and the remaining questions are still added.
                                        If _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Rows.Count > 0 Then
                                            ' With answers present, a question is listed only if
                                            ' AnswersTable has a matching row, and its answer text
                                            ' is appended after the separator. With no answers at
                                            ' all, every question is listed with the separator
                                            ' alone.
                                            If AnswersTable.Rows.Count > 0 Then
                                                Dim answerRows() As DataRow = AnswersTable.Select(CStr(StringTable.DecodeStringAt46568Length26()) & sectionRows(sectionIndex)(CStr(StringTable.ReadTextAt41418Len6())).ToString().Trim() & "'")
                                                If answerRows.Length > 0 Then
                                                    node.Nodes.Add(sectionKey, sectionRows(sectionIndex)(CStr(StringTable.DecodeStringAt45906Length18())).ToString().Trim() & CStr(StringTable.DecodeStringAt17154Length6()) & answerRows(0)(CStr(StringTable.ReadTextAt47152Len24())).ToString().Trim())
                                                End If
                                            Else
                                                node.Nodes.Add(sectionKey, sectionRows(sectionIndex)(CStr(StringTable.DecodeStringAt45906Length18())).ToString().Trim() & CStr(StringTable.DecodeStringAt17154Length6()))
                                            End If
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                    End Try
                                Next
                            End If
                        Else
                            Dim parentName As String = _dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.DecodeStringAt6024Length26())).ToString()
                            ' Rows sharing this row's parent are counted. Every pass of the loop
                            ' looks up the same node for the current row, so addedNodes keeps its
                            ' questions from being added more than once.
                            Dim siblingRows() As DataRow = _dataSet.Tables("templateDetails").Select(CStr(StringTable.DecodeStringAt13904Length30()) & parentName & "'")
                            For siblingIndex As Integer = 0 To siblingRows.Length - 1
                                node = CType(trvIndex.Nodes.Find(_dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim(), True).GetValue(0), TreeNode)
                                If Not addedNodes.Contains(node) Then
                                    addedNodes.Add(node)
                                    nodeCount = nodeCount + 1
                                    Dim childRows() As DataRow = _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Select(CStr(StringTable.DecodeStringAt47288Length40()) & node.Name & "'")
                                    For childIndex As Integer = 0 To childRows.Length - 1
                                        Dim childKey As String = childRows(childIndex)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim()
                                        Try
                                            If _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Rows.Count > 0 Then
                                                If AnswersTable.Rows.Count > 0 Then
                                                    Dim childAnswers() As DataRow = AnswersTable.Select(CStr(StringTable.DecodeStringAt46568Length26()) & childRows(childIndex)(CStr(StringTable.ReadTextAt41418Len6())).ToString().Trim() & "'")
                                                    If childAnswers.Length > 0 Then
                                                        node.Nodes.Add(childKey, childRows(childIndex)(CStr(StringTable.DecodeStringAt45906Length18())).ToString().Trim() & CStr(StringTable.DecodeStringAt17154Length6()) & childAnswers(0)(CStr(StringTable.ReadTextAt47152Len24())).ToString().Trim())
                                                    End If
                                                Else
                                                    node.Nodes.Add(childKey, childRows(childIndex)(CStr(StringTable.DecodeStringAt45906Length18())).ToString().Trim() & CStr(StringTable.DecodeStringAt17154Length6()))
                                                End If
                                            End If
                                        Catch ex As Exception
                                            MsgBox(ex.Message)
                                        End Try
                                    Next
                                End If
                                If Not node Is Nothing Then
                                    node = CType(trvIndex.Nodes.Find(_dataSet.Tables("templateDetails").Rows(PanelWidth)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim(), True).GetValue(0), TreeNode)
                                    If Not addedNodes.Contains(node) Then
                                        addedNodes(nodeCount) = node
                                        nodeCount = nodeCount + 1
                                        Dim extraRows() As DataRow = _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Select(CStr(StringTable.DecodeStringAt47288Length40()) & node.Name & "'")
                                        For extraIndex As Integer = 0 To extraRows.Length - 1
                                            Dim extraKey As String = extraRows(extraIndex)(CStr(StringTable.ReadTextAt47288Len36())).ToString().Trim()
                                            Try
                                                If _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Rows.Count > 0 Then
                                                    If AnswersTable.Rows.Count > 0 Then
                                                        Dim extraAnswers() As DataRow = AnswersTable.Select(CStr(StringTable.DecodeStringAt46568Length26()) & extraRows(extraIndex)(CStr(StringTable.ReadTextAt41418Len6())).ToString().Trim() & "'")
                                                        If extraAnswers.Length > 0 Then
                                                            node.Nodes.Add(extraKey, extraRows(extraIndex)(CStr(StringTable.DecodeStringAt45906Length18())).ToString().Trim() & CStr(StringTable.DecodeStringAt17154Length6()) & extraAnswers(0)(CStr(StringTable.ReadTextAt47152Len24())).ToString().Trim())
                                                        End If
                                                    Else
                                                        node.Nodes.Add(extraKey, extraRows(extraIndex)(CStr(StringTable.DecodeStringAt45906Length18())).ToString().Trim() & CStr(StringTable.DecodeStringAt17154Length6()))
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                MsgBox(ex.Message)
                                            End Try
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    Next
                    ' Expanding everything shows every section and question without further
                    ' clicks.
                    trvIndex.ExpandAll()
                End If
            End If

            ' The final mark copies the obtained mark. CDbl throws on a non-numeric label, and
            ' that exception is logged by the outer handler.
            lblfinalmark.Text = lblObtainedmark.Text
            lblfinalmrkinwords.Text = WordConverter.GetWordOfNumber(CDbl(lblObtainedmark.Text))

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt44778Length30()) & ex.Message)
        Finally
            'close the data connection
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Splits the paper data for the course and script, then for flag "AA4" resets the row
    ''' position, records the start time and sets the total question count. Online it also loads
    ''' marks, prepares files, shows the paper id and reads page counts.
    ''' </summary>
    Protected Sub InitializeValuation()
        ' in some cases getquestionid gives empty result.. so atleast make sure result of getquestionid is not empty.

        SectionNames = ValuationRecord.getQuestionid(strcourseid, strasid).ToString().Split("&"c)
        ' With fewer than two parts, strQPID and strTemplateID keep whatever values they already
        ' held.
        If SectionNames.Length > 1 Then
            strQPID = SectionNames(0).Trim()
            strTemplateID = SectionNames(1).Trim()

        End If

        If strflag = "AA4" Then

            RowIndex = 1
            _startTime = Now
            ' The download setting is compared case-insensitively, so "true" and "TRUE" both
            ' enable the copy.
            If _isAwsDownloaded = False And Valuation.strAWSDownload.ToUpper = "TRUE" Then

                CopyAnswerScript()

            End If

            If Frmlogin.isOffline = False Then

                ' Online, the first evaluation row is not a question; LoadMarkDetails starts its
                ' grid at row 1 for the same reason. EvaluationDetails must already be in _dataSet
                ' here, or the lookup throws.
                Lbtntotalquestioncount.Text = _dataSet.Tables("EvaluationDetails").Rows.Count() - 1
            Else
                ' Offline, every evaluation row whose paper column matches strQPID counts as a
                ' question.
                Dim drarr() As DataRow = _dataSet.Tables("EvaluationDetails").Select(CStr(StringTable.ReadTextAt24674Len12()) & strQPID & "'")
                Lbtntotalquestioncount.Text = drarr.Length()
            End If
        End If
        If Frmlogin.isOffline = False Then
            calculateMarksDetails()
            PrepareValuationFiles()
            displayquestionid()
        End If


        ' Page counts are read only when the answer script was eligible for download and the form
        ' is online.
        If _isAwsDownloaded = False And Valuation.strAWSDownload.ToUpper = "TRUE" Then
            If Frmlogin.isOffline = False Then
                getintialpagecount()
                getendpagecount()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Produces the image for the script's initial page. If that page number is in the
    ''' comma-separated masked-page list, a fixed masking image from the application's Masking
    ''' folder is copied over the destination file. Otherwise PrepareImageFile builds the page image
    ''' under the same name.
    ''' </summary>
    Protected Sub CopyAnswerScript()
        Dim CntValue As Boolean
        Try
            If IsBusy = False Then
                ' LastSavedBy becomes script id, underscore and initial page; for example, script
                ' "123" with page "1" gives "123_1". It gets the same value whether IsBusy is True
                ' or False.
                LastSavedBy = strasid & "_" & Valuation.strinitialpageofanswerscript
            End If
            If IsBusy = True Then
                LastSavedBy = strasid & "_" & Valuation.strinitialpageofanswerscript
            End If
            ' The page comparison is by exact string, so " 1" in the list would not match "1".
            Dim maskpageinitialcount() As String = Valuation.intmaskedpagedetails.Split(","c)

            For i As Integer = 0 To maskpageinitialcount.Length - 1
                If maskpageinitialcount(i) = Valuation.strinitialpageofanswerscript Then
                    CntValue = True

                End If
            Next

            If CntValue = True Then

                Dim sourinitialpageAS As String = AppDomain.CurrentDomain.BaseDirectory() & "Masking\Seltavo.tif"
                ' The folder path, script id and file name are joined with a separator read from
                ' StringTable; with the example above, the file is named "123_1.tif".
                Dim destinitialpageAS As String = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + LastSavedBy + ".tif"

                ' Overwrite is on, so a page image from an earlier run is replaced.
                File.Copy(sourinitialpageAS, destinitialpageAS, True)
            Else
                If CntValue = False Then
                    PrepareImageFile(LastSavedBy)
                End If
            End If


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt55852Length66()) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the evaluation rows of the script and adjusts some row values. It then restores saved
    ''' marks from the encrypted local file, drops them if they belong to another script, and builds
    ''' one grid row per question: a link label, a mark box and the maximum mark. The grid is filled
    ''' in two column groups.
    ''' </summary>
    Protected Sub LoadMarkDetails()
        Dim dat As DataSet
        Dim dtmarks As DataTable
        Dim index As Integer
        Dim drAS() As DataRow
        Dim completePath1 As String

        Try
            If Frmlogin.isOffline = False Then
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                ' The rows are filtered by paper, evaluator and script.
                _command.CommandText = "DVS_Sp_dvsmodel2students_Select"
                _command.Parameters.AddWithValue("@dvsm2stud_uttkq_id", strQPID)
                _command.Parameters.AddWithValue("@dvsm2stud_fath_id", Frmlogin.authorid)
                _command.Parameters.AddWithValue("@dvsm2stud_as_id", strasid)
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                If _dataSet.Tables.Contains("EvaluationDetails") = True Then
                    _dataSet.Tables("EvaluationDetails").Clear()
                End If
                _adapter.Fill(_dataSet, "EvaluationDetails")
                dtmarks = _dataSet.Tables("EvaluationDetails")
                ' Row 0 of the online result is skipped when the grid is built, which matches the
                ' count minus one in InitializeValuation.
                index = 1
            Else
                ' The encrypted file is read only when EvaluationDetails is not already loaded, so
                ' an earlier offline load is reused.
                If _dataSet.Tables.Contains("EvaluationDetails") = False Then
                    Dim filterstr As String = AppDomain.CurrentDomain.BaseDirectory() & CStr(StringTable.ReadTextAt46594Len36())
                    If File.Exists(filterstr) Then
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(filterstr)
                    End If
                End If

                getQuestionOrder()
                Dim dr() As DataRow = _dataSet.Tables("EvaluationDetails").Select(CStr(StringTable.ReadTextAt24674Len12()) & strQPID & CStr(StringTable.ReadTextAt52492Len6()))

                For Each row As DataRow In dr
                    QuestionsTable.ImportRow(row)
                Next

                dtmarks = QuestionsTable
                ' Offline, QuestionsTable holds only this paper's rows, so the grid starts at row
                ' 0.
                index = 0

            End If

            ' Column 1 becomes the primary key. LoadDataRow below needs it to find and update an
            ' existing row instead of adding a new one.
            Dim pk(0) As DataColumn
            pk(0) = dtmarks.Columns(1)
            dtmarks.PrimaryKey = pk

            Dim rowcount As Integer

            For rowcount = 0 To dtmarks.Rows.Count - 1

                ' Finds every row sharing the current row's template id (column 2).
                Dim drMale As DataRow() = dtmarks.Select("dvsm2stud_uttktemp_id = '" & dtmarks.Rows(rowcount).ItemArray(2).ToString().Trim() & "'")
                If drMale.Length = 1 Then
                    If drMale(0).ItemArray(0).ToString().Contains("H") Then
                    End If
                ElseIf drMale.Length = 2 Then
                    If drMale(0).ItemArray(0).ToString().Contains("U") Then
                        Dim strr() As String = New String() {drMale(0).ItemArray(0).ToString.Trim.Substring(0, 3), CStr(drMale(0).ItemArray(1)), CStr(drMale(0).ItemArray(2)), CStr(drMale(0).ItemArray(3)), CStr(drMale(0).ItemArray(4))}
                        dtmarks.LoadDataRow(strr, True)
                        dtmarks.AcceptChanges()
                    End If
                End If

            Next

            dat = New DataSet()
            ' The folder for this evaluator and course lies under the application's
            ' xml_Valuationdata directory.
            completePath1 = AppDomain.CurrentDomain.BaseDirectory() & "xml_Valuationdata\" & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
            If File.Exists(completePath1 & "\xmlValuationdata.xml.ao") Then
                Try
                    ' The encrypted file is decrypted to a plain XML file beside it. That plain
                    ' copy is read and then deleted, so it exists only while the marks are loaded.
                    CipherHelper.DecryptFile(completePath1 & "\xmlValuationdata.xml.ao", completePath1 & "\xmlValuationData.xml", "crct1234")
                    dat.ReadXml(completePath1 & "\xmlValuationData.xml")
                    MarksTable = dat.Tables("Question_Wise_Marks").Copy
                    File.Delete(completePath1 & "\xmlValuationData.xml")
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt51596Len102()) & ex.Message)
                End Try
            End If
            Try
                ' Saved marks belonging to a different script are cleared, and their file is
                ' deleted so they cannot fill this script's boxes. If MarksTable has no rows, the
                ' lookup throws and the empty handler leaves everything unchanged.
                If strasid <> MarksTable.Rows(0)("utval_as_id").ToString() Then

                    MarksTable.Clear()
                    File.Delete(completePath1 & "\xmlValuationdata.xml.ao")
                End If

            Catch ex As Exception

            End Try

            ' Both branches give seven columns: label, box and maximum mark for the left group, a
            ' separator panel, then the same three for the right group.
            If dtmarks.Rows.Count > 10 Then
                BottomLayout.ColumnCount = 7
            Else
                BottomLayout.ColumnCount = 7
            End If
            ' The "/" result is a Double rounded to even when stored. For example, 11 rows give
            ' 5.5 + 1 = 6.5, stored as 6, and 9 rows give 5.5, stored as 6.
            BottomLayout.RowCount = (dtmarks.Rows.Count / 2) + 1
            BottomLayout.Width = PBmarkdetails.Width - 20
            ' LineCount, WordCount and TotalCount are the grid columns of the label, box and
            ' maximum mark. They start in the left group at columns 0, 1 and 2.
            LineCount = 0
            WordCount = 1
            TotalCount = 2

            Dim toolTip1 As ToolTip = New ToolTip
            toolTip1.Active = True
            For ColumnIndex = index To dtmarks.Rows.Count - 1

                ' PendingCount grows by one for every question placed in the grid.
                PendingCount = PendingCount + 1
                Dim lbltxt As LinkLabel = New LinkLabel
                Dim txtbox As TextBox = New TextBox
                Dim txt2 As Label = New Label
                Dim P1 As Panel = New Panel

                P1.Width = 1
                P1.Height = 21
                P1.BackColor = System.Drawing.Color.White
                P1.BorderStyle = BorderStyle.None

                ' Tag holds column 0 of the row and Text column 7, the question number shown.
                lbltxt.Tag = dtmarks.Rows(ColumnIndex).ItemArray(0).ToString.Trim
                lbltxt.Text = dtmarks.Rows(ColumnIndex).ItemArray(7).ToString.Trim
                lbltxt.TextAlign = ContentAlignment.MiddleCenter
                lbltxt.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                ' The Name is the question key that lblClicked splits on "@".
                lbltxt.Name = dtmarks.Rows(ColumnIndex)("dvsm2stud_uttktemp_sinumber").ToString.Trim
                toolTip1.SetToolTip(lbltxt, "Double click to view Marked Answer Script")
                AddHandler lbltxt.Click, AddressOf lblClicked
                lbltxt.Width = 55
                lbltxt.TabIndex = 0

                txtbox.Height = 21
                txtbox.Width = 35
                ' MaxLength caps an entry at five characters.
                txtbox.MaxLength = 5
                txtbox.BackColor = System.Drawing.Color.FromArgb(CType((CType(255, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(220, Byte)), Integer))
                ' TabIndex follows the row order, so Enter, which uses SelectNextControl, moves
                ' through the boxes in question order.
                txtbox.TabIndex = ColumnIndex
                Try

                    ' A saved mark is taken from column 3 of the first row that matches
                    ' strAStempid and the question key. Any error leaves the box empty.
                    If ((dat.Tables.Count > 0) AndAlso (dat.Tables(0).Rows.Count > 0)) Then
                        With dat.Tables(0)

                            drAS = .Select(CStr(StringTable.ReadTextAt78102Len16()) & strAStempid & "' AND dvsm2stud_uttktemp_sinumber = '" & dtmarks.Rows(ColumnIndex).ItemArray(1).ToString.Trim & "'")
                            If drAS.Length > 0 Then
                                txtbox.Text = drAS(0).ItemArray(3).ToString()

                            End If
                        End With
                    End If

                Catch ex As Exception
                End Try

                AddHandler txtbox.LostFocus, AddressOf ShowMarks
                AddHandler txtbox.KeyPress, AddressOf txtboxmark_Keypress
                ' Online, the maximum mark comes from LoadQuestionMark; offline, it comes from the
                ' local file.
                If Frmlogin.isOffline = False Then
                    txt2.Text = "/" & LoadQuestionMark(dtmarks.Rows(ColumnIndex)("dvsm2stud_uttktemp_sinumber").ToString.Trim, dtmarks.Rows(ColumnIndex)("utkq_question_type").ToString.Trim).ToString()
                Else
                    txt2.Text = "/" & LoadQuestionMarkFromFile(dtmarks.Rows(ColumnIndex)("dvsm2stud_uttktemp_sinumber").ToString.Trim, dtmarks.Rows(ColumnIndex)("utkq_question_type").ToString.Trim).ToString()
                End If
                txt2.TextAlign = ContentAlignment.MiddleLeft
                txt2.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                txt2.Width = 50
                txt2.ForeColor = Color.Red
                ' The box's Name carries the maximum mark without the slash; for example, "/10"
                ' gives "10".
                txtbox.Name = txt2.Text.Remove(0, 1)
                txtbox.Tag = dtmarks.Rows(ColumnIndex)("dvsm2stud_uttkq_id").ToString
                ' AccessibleName packs question type and question key as "type&key", and
                ' AccessibleDescription holds the main question number.
                txtbox.AccessibleName = dtmarks.Rows(ColumnIndex)("utkq_question_type").ToString & "&" & dtmarks.Rows(ColumnIndex)("dvsm2stud_uttktemp_sinumber").ToString().Trim
                txtbox.AccessibleDescription = dtmarks.Rows(ColumnIndex)("utktemp_main_q_number").ToString


                ' Once the left group has filled every grid row, placement moves to columns 4, 5
                ' and 6 and starts again at row 0.
                If RetryCount = BottomLayout.RowCount Then
                    RetryCount = 0
                    LineCount = 4
                    WordCount = 5
                    TotalCount = 6

                End If
                BottomLayout.Controls.Add(lbltxt, LineCount, RetryCount)


                BottomLayout.Controls.Add(txtbox, WordCount, RetryCount)

                BottomLayout.Controls.Add(txt2, TotalCount, RetryCount)

                ' The separator panel is placed in column 3 only beside left-group rows.
                If LineCount = 0 Then BottomLayout.Controls.Add(P1, 3, RetryCount)

                RetryCount = RetryCount + 1
                ' Only left-group rows add height, since right-group rows reuse the same grid
                ' rows.
                If LineCount = 0 Then
                    BottomLayout.Height = BottomLayout.Height + txtbox.Height

                End If

            Next
            ' Extra height is added once after the loop, so the last rows stay reachable when the
            ' panel scrolls.
            BottomLayout.Height = BottomLayout.Height + 700

            PBmarkdetails.Controls.Add(BottomLayout)
            PBmarkdetails.AutoScroll = True
            PBmarkdetails.HorizontalScroll.Enabled = True
            PBmarkdetails.VerticalScroll.Enabled = True


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt46218Length46()) & ex.Message)
        Finally
            'close the data connection
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try

        ' Removes the plain XML file if it still exists. This happens when reading or copying the
        ' marks threw after decryption and skipped the delete above.
        Try

            Dim completePath As String = Nothing
            completePath = AppDomain.CurrentDomain.BaseDirectory() & "xml_Valuationdata\" & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid & "\xmlValuationData.xml"

            If File.Exists(completePath) = True Then
                Dim completePath2 As String = AppDomain.CurrentDomain.BaseDirectory() & "xml_Valuationdata\" & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid & "\xmlValuationData.xml"
                File.Delete(completePath2)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The maximum mark of the paper is the third "&" part of getQuestionid (InitializeValuation
    ''' keeps the parts in SectionNames), as in the other two marking screens.
    ''' </summary>
    Protected Sub assignmaxmark()
        ' With fewer than three parts, lblMaxmark keeps its current text.
        If SectionNames.Length > 2 Then
            lblMaxmark.Text = SectionNames(2).Trim()
        End If
    End Sub

    ''' <summary>
    ''' Offline, the question rows of the paper are collected in QuestionsTable, which takes the
    ''' layout of the question table read from the local file; the template rows follow.
    ''' </summary>
    Protected Sub LoadOfflineTemplate()
        ' Clone copies only the schema, so QuestionsTable starts empty each time.
        QuestionsTable = _dataSet.Tables(CStr(StringTable.ReadTextAt1272Len18())).Clone()
    End Sub

    ''' <summary>
    ''' Offline, the evaluation rows of the paper are collected in QuestionsTable, which takes the
    ''' layout of the evaluation table read from the local file.
    ''' </summary>
    Protected Sub getQuestionOrder()
        ' Clone copies only the schema, so QuestionsTable starts empty before the paper's
        ' evaluation rows are imported.
        QuestionsTable = _dataSet.Tables("EvaluationDetails").Clone()
    End Sub

    ''' <summary>
    ''' Fills the mark boxes with the marks stored for this script and totals them.
    ''' </summary>
    Protected Sub calculateMarksDetails()
        CalculateObtainedMarks(strasid)
    End Sub

    ''' <summary>
    ''' Shows the id of the question paper being marked.
    ''' </summary>
    Protected Sub displayquestionid()
        lblSC.Text = strQPID
    End Sub

    ''' <summary>
    ''' A question label of the mark grid opens its question in the question tab. The label's Name
    ''' is the question key "question@section@type" (as LoadQuestionMark reads it) and its text the
    ''' question number shown.
    ''' </summary>
    Private Sub lblClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim questionLabel As LinkLabel = CType(sender, LinkLabel)
            ' A Name with fewer than three "@" parts throws, and the exception is logged.
            Dim keyParts() As String = questionLabel.Name.Split("@"c)
            strQuestionid = keyParts(0).Trim()
            strQsectionid = keyParts(1).Trim()
            lblqno.Text = questionLabel.Text
            ' The question tab is selected before the question is shown.
            TBQuesAns.SelectedIndex = 0
            ShowQuestionDetails(strQsectionid, strQuestionid, keyParts(2).Trim(), "", lblqno.Text)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When a mark box loses focus its entry is checked, then the marks are collected again, which
    ''' updates the obtained total.
    ''' </summary>
    Private Sub ShowMarks(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim txtmark As TextBox = CType(sender, TextBox)
            ' An empty box skips validation, but the marks are still collected, so clearing a box
            ' also updates the total.
            If txtmark.Text <> "" Then
                NavigationHelper.ValidateMarks(Me, txtmark)
            End If
            SaveMarks()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt28300Len38() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing copied elsewhere can be pasted into a mark box, and Enter moves on to the next box.
    ''' </summary>
    Private Sub txtboxmark_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' ClearBoard runs on every key press in a mark box, not only on Enter.
        ClearBoard()
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Marking Enter as handled keeps it out of the box. The move then goes forward among
            ' tab stops, into nested containers, and wraps from the last box to the first.
            e.Handled = True
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

#End Region
End Class
