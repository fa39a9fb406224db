' Builds the valuation screen's graph-strip links, its section and question index tree and its
' answer-sheet viewer for the current candidate. Data comes from stored procedures when online and
' from local XML when offline. Initialize splits the paper and template ids and sets the question
' count; when online it loads the answer PDF, the question paper and the graph strips.
' LoadGraphLinks writes masked strip images to disk and adds one link and one AnnotationTable row
' per strip; OnGraphLinkClick marks that row clicked and opens the viewer. BuildIndexTree fills
' the "BuildTree" and "CandidateAnswers" tables of the shared _dataSet and turns them into
' trvIndex nodes. Most methods log exceptions with the author id instead of raising them.
#Region " Imports "
Imports log4net
Imports System.Data.SqlClient
Imports System.IO
#End Region

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

#Region "Variables"

#End Region

#Region "Function To Get Files Recursively"

    ''' <summary>
    ''' Recursively Get the List of Files from Folder
    ''' </summary>
    ''' <param name="initial">Folder path</param>
    ''' <returns>List from Foler path</returns>
    Function GetFilesRecursive(ByVal initial As String) As List(Of String)
        ' Walks the tree with an explicit stack instead of recursion, so deep folder trees cannot
        ' overflow the call stack. The last subfolder pushed is searched first, so results come in
        ' depth-first order.
        Dim result As New List(Of String)()
        Dim stack As New Stack(Of String)()

        stack.Push(initial)

        Do While (stack.Count > 0)
            Dim dir As String = stack.Pop
            Try
                ' ChrW(42) is the "*" pattern, so every file in the folder is returned.
                result.AddRange(Directory.GetFiles(dir, ChrW(42)))
                Dim directoryName As String
                For Each directoryName In Directory.GetDirectories(dir)
                    stack.Push(directoryName)
                Next
            Catch ex As Exception
                ' A folder that cannot be read is logged and skipped, and the walk goes on with
                ' the rest of the stack. If GetFiles succeeded first, that folder's files stay in
                ' the result, but its subfolders are not visited.
                _logger.Error(Frmlogin.authorid & "Valuation_DateLoad() - " & ex.Message)
            End Try
        Loop
        Return result
    End Function
#End Region

    Private Sub LoadGraphs()
        Try
            Dim strCandidateFolderName As String = ValuationKey.ToString
            ' Graphics are only loaded when the annotation type is not "1".
            If _annotationType <> "1" Then
                ZipPath = System.AppDomain.CurrentDomain.BaseDirectory & parentsection & strCandidateFolderName & "\" & parentsection & strCandidateFolderName & ".xml"
                Dim NameOfFolder As List(Of String) = GetFilesRecursive(System.AppDomain.CurrentDomain.BaseDirectory & parentsection & strCandidateFolderName & "\")
                ' ZipPath is cleared only when the candidate folder holds at least one file. Each
                ' file found triggers a load of the candidate's own XML path, not of the file
                ' itself.
                If NameOfFolder.Count > 0 Then
                    ZipPath = ""
                    For Each item As String In NameOfFolder
                        AnnotationControl.LoadXMLGraphics(System.AppDomain.CurrentDomain.BaseDirectory & parentsection & strCandidateFolderName & "\" & parentsection & strCandidateFolderName & ".xml")
                    Next
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Annotation_version5_LoadGraph() - " & ex.Message)
        End Try
    End Sub

    Private Sub LoadGraphLinks()
        Dim combinedstrip As Bitmap
        Dim stripRow As DataRow
        Dim lnklbl As LinkLabel
        Dim realpath As String
        Dim msk As SignatureMasking.clsStripBlocking
        Try
            ' Online, strips come from the database as image bytes and are written to disk.
            ' Offline, only the link list is rebuilt from the cached "CandidateStrips" table.
            If Not Frmlogin.isOffline = True Then

                _valuation2.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = "Proc_LoadGraphStrip"
                _command.Parameters.AddWithValue("@REGIONCODE", strasid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = _valuation2.sqlcon
                ' The reader's columns are used by position: 0 is the question id used for the
                ' link and the annotation row, 1 is the strip image bytes, and 2 is the folder
                ' segment under the valuation folder.
                _dataReader = _command.ExecuteReader

                Do While _dataReader.Read()

                    realpath = getfolderpathforvaluation() + _dataReader.GetValue(2)
                    ' The output file path is the strip folder plus parentsection plus the
                    ' question id. The folder is created first so the masking step has somewhere
                    ' to write.
                    _imagePath = getfolderpathforvaluation() + _dataReader.GetValue(2) + parentsection + _dataReader.GetValue(0)
                    If Not System.IO.Directory.Exists(realpath) Then
                        System.IO.Directory.CreateDirectory(realpath)
                    End If
                    Try
                        ' The masking rectangle comes from the shared Valuation settings, so every
                        ' strip is blocked at the same position and size.
                        Dim bmpsize As New Rectangle(Valuation.intStripGraphBarCodeMaskingX, Valuation.intGraphBarCodeMaskingY,
                                                        Valuation.intGraphBarCodeMaskingWidth, Valuation.intGraphBarCodeMaskingHeight)
                        ' The stream stays open because a Bitmap built from a stream needs that
                        ' stream for as long as the Bitmap lives.
                        Using ms As New MemoryStream
                            Dim mybyte As Byte() = DirectCast(_dataReader.Item(1), Byte())
                            ms.Write(mybyte, 0, mybyte.Length)
                            combinedstrip = New Bitmap(ms)
                            Using combinedstrip
                                msk = New SignatureMasking.clsStripBlocking()
                                msk.ProcessImage(combinedstrip, _imagePath, Color.Red, bmpsize)
                            End Using
                        End Using
                    Catch ex As Exception
                        ' A strip whose image fails is only logged. Its link and annotation row
                        ' below are still added, so the list stays complete.
                        _logger.Error(Frmlogin.authorid & "Valuation_LoadGraphStripBuildGraphStripControl() - " & ex.Message)
                    End Try
                    lnklbl = New LinkLabel
                    lnklbl.Tag = _dataReader.GetValue(0)
                    lnklbl.Text = CType(_dataReader.GetValue(0), String)
                    lnklbl.TextAlign = ContentAlignment.MiddleCenter
                    lnklbl.Font = New Font("Calibri", 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    lnklbl.Name = CType(_dataReader.GetValue(0), String)
                    AddHandler lnklbl.Click, AddressOf OnGraphLinkClick
                    ' Each strip gets an AnnotationTable row with ClickCount "0". OnGraphLinkClick
                    ' later sets it to "1", which is how opened strips are tracked.
                    stripRow = AnnotationTable.NewRow
                    stripRow("QuestionID") = _dataReader.GetValue(0)
                    stripRow("ClickCount") = "0"
                    AnnotationTable.Rows.Add(stripRow)
                    Me.flpGraphs.Controls.Add(lnklbl)
                Loop
                _dataReader.Close()
            Else
                If _dataSet.Tables("CandidateStrips").Rows.Count > 0 Then
                    Dim drStripDetails As DataRow()
                    Dim iStrip As Integer
                    ' Offline strips are filtered by CandidateId equal to strcourseid. No image is
                    ' written here, so the files must already exist on disk.
                    drStripDetails = _dataSet.Tables("CandidateStrips").Select("CandidateId='" & strcourseid & "'")
                    If drStripDetails.Length <> 0 Then
                        For iStrip = 0 To drStripDetails.Length - 1
                            lnklbl = New LinkLabel
                            lnklbl.Tag = drStripDetails(iStrip)("QuestionID").ToString
                            lnklbl.Text = drStripDetails(iStrip)("QuestionID").ToString
                            lnklbl.TextAlign = ContentAlignment.MiddleCenter
                            lnklbl.Font = New Font("Calibri", 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                            lnklbl.Name = drStripDetails(iStrip)("QuestionID").ToString
                            AddHandler lnklbl.Click, AddressOf OnGraphLinkClick
                            stripRow = AnnotationTable.NewRow
                            stripRow("QuestionID") = drStripDetails(iStrip)("QuestionID").ToString
                            stripRow("ClickCount") = "0"
                            AnnotationTable.Rows.Add(stripRow)

                            Me.flpGraphs.Controls.Add(lnklbl)
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Valuation_LoadGraphStripBuildGraphStripControl() - " & ex.Message)
        Finally
            ' Both the online and the offline paths reach this check. The connection is only
            ' closed when it is still open, for example after an exception while reading.
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
    End Sub

    Protected Sub OnGraphLinkClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim dr As DataRow()
        Dim innerloop As Integer
        Dim scrollpath As String
        Dim objviewer As frmGraphViewer
        Try
            ' The viewer path is built from strcourseid, not from column 2 of the strip query.
            ' This matches the folder written in LoadGraphLinks only when those two values agree.
            scrollpath = getfolderpathforvaluation() + strcourseid + parentsection + sender.Tag.ToString
            dr = AnnotationTable.Select("QuestionID='" & sender.Tag.ToString & "'")
            If dr.Length <> 0 Then
                ' Every AnnotationTable row with this question id is marked as opened, so
                ' duplicate rows stay in step.
                For innerloop = 0 To dr.Length - 1
                    dr(innerloop)("ClickCount") = "1"
                Next
            End If
            ' AcceptChanges commits the edits, so the rows no longer show as modified.
            AnnotationTable.AcceptChanges()
            ' The viewer is shown modally and disposed after it closes, so each click builds a
            ' fresh viewer.
            objviewer = New frmGraphViewer(scrollpath, "", _fileTable)
            objviewer.ShowDialog()
            objviewer.Dispose()

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Valuation_lblgraphb_Click() - " & ex.Message)
        End Try
    End Sub

    Public Function LoadMarkDetails(ByVal aslid As String) As Boolean
        ' Delegates to ValuationHelper and passes this form, so the helper can read and set the
        ' form's state.
        Return ValuationHelper.LoadMarkDetails(Me, aslid)
    End Function

    Private Sub OnTabSelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only the second tab (index 1) triggers work: marks are collected first, then the
            ' index tree is rebuilt so its leaf texts reflect current data.
            If TBValaution.SelectedIndex = 1 Then
                CollectMarks()
                RefreshCourseView()
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Valuation_TBValaution_SelectedIndexChanged() - " & ex.Message)
        End Try
    End Sub

    Private Sub LoadAnswerFile()
        ' strflag is set before the answer file is fetched. Initialize checks it for "QUESTION"
        ' before counting questions.
        strflag = "QUESTION"
        Try
            getAnswerFile()
            If _answerFilePath IsNot Nothing Then
                ' The PDF source is only assigned once, so later calls keep the document already
                ' shown. The toolbar is hidden on every call.
                If AxAcroPDF1.src Is Nothing Then
                    AxAcroPDF1.src = _answerFilePath
                End If
                AxAcroPDF1.setShowToolbar(False)
            Else
                lblcoursename.Text = ""
                AxAcroPDF1.Visible = False
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Valuation_loadAnswerSheet() - " & ex.Message)
            lblcoursename.Visible = False
            AxAcroPDF1.Visible = False
        End Try
    End Sub

    Private Sub OpenInDefaultApp(ByVal filename As String)
        Try
            ' Passing a file name to Process.Start opens it in the application registered for its
            ' type. Failures such as a missing file are only logged.
            System.Diagnostics.Process.Start(filename)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Valuation_openpdfdirectly() - " & ex.Message)
        End Try
    End Sub

    Private Sub RefreshCourseView()
        ' The tree is rebuilt before the labels are set, so an exception caught inside
        ' BuildIndexTree does not stop the labels from updating.
        BuildIndexTree()
        lblcname.Text = strcoursename
        lblcoursename.TextAlign = ContentAlignment.MiddleCenter
    End Sub

#Region "BuildIndexTree"

    ''' <summary>
    ''' Builds the index tree of sections and questions
    ''' </summary>
    Protected Sub BuildIndexTree()

        Dim questions As DataRow()
        Dim Question As DataRow
        Dim SeclevelNodes As DataRow()
        Dim dr As DataRow()
        Dim _strarrDecriptionParentcode As String
        Dim strcurstrip As String
        Dim pnode As TreeNode
        Dim strarrdescriptioncode As String()
        Dim parentname As String
        Dim subsecs As DataRow()
        Dim _intSubSecLevelCounterOuterLoop As Integer
        Dim drChild As DataRow()
        Dim drExtraChild As DataRow()

        Try
            ' The tree is cleared first, so repeated calls rebuild it instead of adding duplicate
            ' nodes.
            Me.trvIndex.Nodes.Clear()
            ' A VB string compared with Nothing is treated as empty, so the tree is only built
            ' when strQPID holds text.
            If strQPID <> Nothing Then

                ' The ids are re-read from _questionIds, which Initialize fills by splitting the
                ' value returned for the course.
                strQPID = _questionIds(0).Trim
                strTemplateID = _questionIds(1).Trim
                If Not Frmlogin.isOffline = True Then

                    _valuation2.OpenConnection()
                    _command.Parameters.Clear()
                    _command.CommandType = CommandType.StoredProcedure
                    _command.CommandText = "Proc_LoadSectionLevel"
                    _command.Parameters.AddWithValue("@iTemplateID", strTemplateID)
                    _dataAdapter.SelectCommand = _command
                    _command.Connection = _valuation2.sqlcon
                    ' Closing here is harmless: the adapter's Fill opens a closed connection
                    ' itself and closes it again.
                    _valuation2.CloseConnection()

                    ' The old rows are cleared so Fill does not append a second copy of the
                    ' section rows.
                    If _dataSet.Tables.Contains("BuildTree") Then
                        _dataSet.Tables("BuildTree").Clear()
                    End If

                    _dataAdapter.Fill(_dataSet, "BuildTree")
                Else
                    Dim dsNode As New DataSet
                    Dim filepath As String = System.AppDomain.CurrentDomain.BaseDirectory & "EVALUATORMATERIALS\SectionLevelMapping.xml"
                    If File.Exists(filepath) Then
                        ' Offline, the decrypted XML replaces the whole shared _dataSet. If the
                        ' file is missing, the existing dataset is kept.
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(filepath)
                    End If
                    LoadCandidateAnswerSheet()

                    ' Only answer rows for this paper are kept. They are copied through
                    ' _answerTable, and the copy replaces the "CandidateAnswers" table so the
                    ' dataset's table is separate from _answerTable.
                    questions = _dataSet.Tables("CandidateAnswers").Select("QuestionPaperID='" & strQPID & "'")
                    For Each Question In questions
                        _answerTable.ImportRow(Question)
                    Next
                    If _dataSet.Tables.Contains("CandidateAnswers") = True Then
                        _dataSet.Tables.Remove("CandidateAnswers")
                        _dataSet.Tables.Add(_answerTable.Copy())
                    End If

                    loadOuterLevel()

                    ' The same import-and-replace step cuts the section rows in "BuildTree" down
                    ' to this paper. These rows go into the same _answerTable used for the answer
                    ' rows just above.
                    SeclevelNodes = _dataSet.Tables("BuildTree").Select("QuestionPaperID='" & strQPID & "'")
                    For Each node As DataRow In SeclevelNodes
                        _answerTable.ImportRow(node)
                    Next

                    If _dataSet.Tables.Contains("BuildTree") = True Then
                        _dataSet.Tables.Remove("BuildTree")
                        _dataSet.Tables.Add(_answerTable.Copy())
                    End If

                End If

                If _dataSet.Tables("BuildTree").Rows.Count > 0 Then
                    For _treeRowIndex = 0 To _dataSet.Tables("BuildTree").Rows.Count - 1
                        ' Column 11 holds "@"-separated codes, and any "1" in the first part makes
                        ' a top-level node. For example, "1@4" gives "1", so the row becomes a
                        ' root keyed by QuestionID with the text of column 5. "2@4" gives "2", so
                        ' the row is placed under the node named by column 0.
                        strcurstrip = _dataSet.Tables("BuildTree").Rows(_treeRowIndex)(11).ToString
                        strarrdescriptioncode = strcurstrip.Split("@"c)
                        _strarrDecriptionParentcode = strarrdescriptioncode(0)
                        If _strarrDecriptionParentcode.Contains(("1")) Then
                            Me.trvIndex.Nodes.Add(_dataSet.Tables("BuildTree").Rows(_treeRowIndex)("QuestionID").ToString.Trim, _dataSet.Tables("BuildTree").Rows(_treeRowIndex)(5).ToString.Trim)

                        Else
                            ' parentsection is a shared field. Assigning it here changes the value
                            ' later used for file paths in LoadGraphLinks and OnGraphLinkClick.
                            parentsection = _dataSet.Tables("BuildTree").Rows(_treeRowIndex)(0).ToString
                            ' Nodes are added in table order, so a parent row must come before its
                            ' children. If no node has this key, the row is skipped.
                            Dim parentMatches As TreeNode() = Me.trvIndex.Nodes.Find(parentsection, True)
                            pnode = If(parentMatches.Length > 0, parentMatches(0), Nothing)
                            If Not pnode Is Nothing Then
                                pnode.Nodes.Add(_dataSet.Tables("BuildTree").Rows(_treeRowIndex)("QuestionID").ToString.Trim, _dataSet.Tables("BuildTree").Rows(_treeRowIndex)(5).ToString.Trim)
                            End If
                        End If

                    Next

                    ' arrlist holds the nodes that already have their question leaves, so a node
                    ' reached from several rows is filled only once.
                    Dim arrlist As New ArrayList
                    _treeRowIndex = 0
                    If Not Frmlogin.isOffline = True Then

                        _valuation2.OpenConnection()
                        _command.Parameters.Clear()
                        _command.CommandType = CommandType.StoredProcedure
                        _command.CommandText = "Proc_LoadChildByQPID"
                        _command.Parameters.AddWithValue("@QPID", strQPID)
                        _dataAdapter.SelectCommand = _command
                        _command.Connection = _valuation2.sqlcon
                        _valuation2.CloseConnection()

                        If _dataSet.Tables.Contains("CandidateAnswers") Then
                            _dataSet.Tables("CandidateAnswers").Clear()
                        End If

                        ' Online, the answer rows for this paper are loaded into
                        ' "CandidateAnswers". Offline, the filtered table prepared above is used.
                        _dataAdapter.Fill(_dataSet, "CandidateAnswers")
                    End If
                    Dim countnode As Integer
                    countnode = 0

                    For _treeRowIndex = 0 To _dataSet.Tables("BuildTree").Rows.Count - 1

                        strcurstrip = _dataSet.Tables("BuildTree").Rows(_treeRowIndex)(11).ToString
                        strarrdescriptioncode = strcurstrip.Split("@"c)
                        _strarrDecriptionParentcode = strarrdescriptioncode(0)
                        If _strarrDecriptionParentcode.Contains(("1")) Then
                            ' Root rows always got a node in the first pass, so the first match
                            ' from Find is taken directly.
                            pnode = DirectCast(Me.trvIndex.Nodes.Find(_dataSet.Tables("BuildTree").Rows(_treeRowIndex)("QuestionID").ToString.Trim, True).GetValue(0), TreeNode)
                            If Not arrlist.Contains(pnode) Then
                                arrlist.Add(pnode)
                                countnode += 1
                                ' Question leaves are the answer rows whose SubSect equals the
                                ' node's key, which is its QuestionID.
                                SeclevelNodes = _dataSet.Tables("CandidateAnswers").Select("SubSect='" & pnode.Name & "'")
                                Dim q As Integer = 0
                                For q = 0 To SeclevelNodes.Length - 1
                                    Dim vartree As String = SeclevelNodes(q)("QuestionID").ToString.Trim
                                    Try
                                        If _dataSet.Tables("CandidateAnswers").Rows.Count > 0 Then
                                            ' When _detailTable has rows, a leaf is only added if
                                            ' a detail row matches its QID, and the text shows
                                            ' that row's click count. For example, QUESTIONNO "3"
                                            ' with ClickCount "1" gives "3:1". When _detailTable
                                            ' is empty, every leaf is added as "3:".
                                            If _detailTable.Rows.Count > 0 Then
                                                dr = _detailTable.Select("QuestionID='" & SeclevelNodes(q)("QID").ToString.Trim & "'")
                                                If dr.Length > 0 Then
                                                    pnode.Nodes.Add(vartree, SeclevelNodes(q)("QUESTIONNO").ToString.Trim & ":" & dr(0)("ClickCount").ToString.Trim)
                                                End If
                                            Else
                                                pnode.Nodes.Add(vartree, SeclevelNodes(q)("QUESTIONNO").ToString.Trim & ":")
                                            End If
                                        End If

                                    Catch ex As Exception
                                        _logger.Error(Frmlogin.authorid & "showsection() - " & ex.Message)
                                        MsgBox(ex.Message)
                                    End Try
                                Next
                            End If
                        Else
                            parentname = _dataSet.Tables("BuildTree").Rows(_treeRowIndex)(0).ToString
                            ' A row skipped above for want of its parent has no node of its own.
                            If Me.trvIndex.Nodes.Find(_dataSet.Tables("BuildTree").Rows(_treeRowIndex)("QuestionID").ToString.Trim, True).Length = 0 Then Continue For
                            ' The loop runs once for each "BuildTree" row whose SUBSEC equals this
                            ' row's parent column. It fills this row's own node, and arrlist
                            ' limits that to the first pass. If no row matches, the node gets no
                            ' question leaves.
                            subsecs = _dataSet.Tables("BuildTree").Select("SUBSEC='" & parentname & "'")
                            For _intSubSecLevelCounterOuterLoop = 0 To subsecs.Length - 1
                                pnode = DirectCast(Me.trvIndex.Nodes.Find(_dataSet.Tables("BuildTree").Rows(_treeRowIndex)("QuestionID").ToString.Trim, True).GetValue(0), TreeNode)
                                If Not arrlist.Contains(pnode) Then
                                    arrlist.Add(pnode)
                                    countnode += 1
                                    drChild = _dataSet.Tables("CandidateAnswers").Select("SubSect='" & pnode.Name & "'")
                                    Dim q As Integer = 0
                                    For q = 0 To drChild.Length - 1
                                        Dim vartree As String = drChild(q)("QuestionID").ToString.Trim
                                        Try
                                            If _dataSet.Tables("CandidateAnswers").Rows.Count > 0 Then
                                                If _detailTable.Rows.Count > 0 Then
                                                    dr = _detailTable.Select("QuestionID='" & drChild(q)("QID").ToString.Trim & "'")
                                                    If dr.Length > 0 Then
                                                        pnode.Nodes.Add(vartree, drChild(q)("QUESTIONNO").ToString.Trim & ":" & dr(0)("ClickCount").ToString.Trim)
                                                    End If
                                                Else
                                                    pnode.Nodes.Add(vartree, drChild(q)("QUESTIONNO").ToString.Trim & ":")
                                                End If
                                            End If

                                        Catch ex As Exception
                                            MsgBox(ex.Message)
                                            _logger.Error(Frmlogin.authorid & "showsection() - " & ex.Message)
                                        End Try
                                    Next
                                End If
                                If Not pnode Is Nothing Then
                                    pnode = DirectCast(Me.trvIndex.Nodes.Find(_dataSet.Tables("BuildTree").Rows(_treeRowIndex)("QuestionID").ToString.Trim, True).GetValue(0), TreeNode)
                                    If Not arrlist.Contains(pnode) Then
                                        arrlist(countnode) = pnode
                                        countnode += 1
                                        drExtraChild = _dataSet.Tables("CandidateAnswers").Select("SubSect='" & pnode.Name & "'")
                                        Dim extraIndex As Integer = 0
                                        For extraIndex = 0 To drExtraChild.Length - 1
                                            Dim vartreeExtraChild As String = drExtraChild(extraIndex)("QuestionID").ToString.Trim
                                            Try
                                                If _dataSet.Tables("CandidateAnswers").Rows.Count > 0 Then
                                                    If _detailTable.Rows.Count > 0 Then
                                                        dr = _detailTable.Select("QuestionID='" & drExtraChild(extraIndex)("QID").ToString.Trim & "'")
                                                        If dr.Length > 0 Then
                                                            pnode.Nodes.Add(vartreeExtraChild, drExtraChild(extraIndex)("QUESTIONNO").ToString.Trim & ":" & dr(0)("ClickCount").ToString.Trim)
                                                        End If
                                                    Else
                                                        pnode.Nodes.Add(vartreeExtraChild, drExtraChild(extraIndex)("QUESTIONNO").ToString.Trim & ":")
                                                    End If
                                                End If

                                            Catch ex As Exception
                                                _logger.Error(Frmlogin.authorid & "showsection() - " & ex.Message)
                                                MsgBox(ex.Message)
                                            End Try
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' The tree is fully expanded, so every section and question is visible without
                    ' clicking.
                    trvIndex.ExpandAll()
                End If

            End If
            ' These labels are set even when no paper id is present, so the final mark always
            ' mirrors the obtained mark and its words.
            lblfinalmark.Text = lblObtainedmark.Text
            lblfinalmrkinwords.Text = _numberToWords.GetWordOfNumber(lblObtainedmark.Text)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & "Valuation_getcoursename() - " & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
    End Sub

#End Region

    Protected Sub Initialize()
        ' The returned value is split on "&": the first part is the question-paper id and the
        ' second is the template id.
        _questionIds = _valuation.getQuestionid(strcourseid, strasid).ToString.Split("&"c)
        If Not _questionIds.Length = 0 Then
            strQPID = _questionIds(0).Trim
            strTemplateID = _questionIds(1).Trim
        End If
        ' strflag is only set to "QUESTION" by LoadAnswerFile, which runs later in this method.
        ' This block therefore depends on an earlier call having set it.
        If strflag = "QUESTION" Then
            _imageRowIndex = 1
            _startTime = Now
            If Not Frmlogin.isOffline = True Then
                ' The counts read the "BuildTree" table left by an earlier BuildIndexTree call.
                ' Online, it is the row count minus one, so 11 rows show "10". Offline, it is the
                ' number of rows for this paper.
                Lbtntotalquestioncount.Text = CType(_dataSet.Tables("BuildTree").Rows.Count - 1, String)
            Else
                Dim drtotalcount() As DataRow
                drtotalcount = _dataSet.Tables("BuildTree").Select("QuestionPaperID='" & strQPID & "'")
                Lbtntotalquestioncount.Text = drtotalcount.Length

            End If
        End If
        ' The answer PDF, question paper and graph strips are only loaded online. Offline, only
        ' the ids and the count above are refreshed.
        If Not Frmlogin.isOffline = True Then
            LoadAnswerFile()
            getQuestionpaper()
            LoadGraphLinks()
        End If
    End Sub

End Class
