' Builds the marking side of the valuation form: a tree index of sections and questions, and a
' grid of mark boxes with each question's maximum mark. Data comes from stored procedures through
' the shared _command, _dataAdapter and _dataSet when Frmlogin.isOffline is False. Otherwise it
' comes from an encrypted local XML file, deduplicated and cut down to the current paper through
' _mergedTable. SetupQuestionPaper splits the paper and template ids into QuestionParts, strQPID
' and strTemplateID, which LoadTreeIndex and LoadMarkDetails then read, so it has to run first.
' The grid controls are wired to linktext_Click, txtmarks_LostFocus and validatemark, which hand
' clicks and mark entry on to section rendering and ValuationHelper.
Imports DVS.Valuation
Imports log4net
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Security.Permissions
Imports CryptoXML
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports App.Resources

Partial Public Class FrmValuationScreenThread


    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Next free row of _marksGrid for LoadMarkDetails. It goes back to 0 only when it reaches
    ''' RowCount and placement moves to columns 4 to 6, so a later call starts from whatever value
    ''' the previous call left here.
    ''' </summary>
    Private _gridRow As Integer


    ''' <summary>
    ''' Fills trvIndex in two passes over the table named by ReadTextAt4512Len28. The first pass
    ''' adds each section as a root or under its parent section. The second adds under each section
    ''' its questions from the table named by ReadTextAt1272Len18, labelled with marks from
    ''' _markDetailsTable. Finally the obtained mark is copied into the final-mark labels, in
    ''' figures and in words. Any error is logged, and the connection is closed if still open.
    ''' </summary>
    Protected Sub LoadTreeIndex()
        Try

            ' Nodes are added by key without checking for existing ones, so clearing first keeps a
            ' repeated call from doubling the tree.
            Me.trvIndex.Nodes.Clear()

            ' With no paper id set nothing is loaded, and only the final-mark labels at the end
            ' are refreshed.
            If strQPID <> vbNullString Then

                ' Re-reads the ids from QuestionParts, which SetupQuestionPaper fills by splitting
                ' on "&". Two parts are needed here, or the outer Catch logs and ends the method.
                strQPID = QuestionParts(0).Trim()
                strTemplateID = QuestionParts(1).Trim()
                If Frmlogin.isOffline = False Then
                    Database.OpenConnection()
                    _command.Parameters.Clear()
                    _command.CommandTimeout = 300
                    _command.CommandType = CommandType.StoredProcedure
                    _command.CommandText = StringTable.DecodeStringAt48058Length36()
                    _command.Parameters.AddWithValue(StringTable.DecodeStringAt87244Length22(), strTemplateID)
                    _dataAdapter.SelectCommand = _command
                    _command.Connection = Database.sqlcon
                    ' Closing before Fill does not stop the query: DbDataAdapter.Fill opens a
                    ' closed connection itself and closes it again afterwards.
                    Database.CloseConnection()

                    ' Fill appends into an existing table, so the old rows are cleared first to
                    ' keep a previous paper's sections out of this tree.
                    If _dataSet.Tables.Contains(StringTable.ReadTextAt4512Len28()) Then
                        _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Clear()
                    End If
                    _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt4512Len28())
                Else
                    Dim dsValDetails = New DataSet()
                    ' The whole _dataSet is replaced from the encrypted file when the file exists.
                    ' Otherwise the tables already held in _dataSet are used as they are.
                    Dim strpath = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
                    If File.Exists(strpath) Then
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(strpath)
                    End If
                    'Generate the tree view in offline mode
                    RmveDupQsnIndx()

                    ' RmveDupQsnIndx has just deduplicated the index table and left _mergedTable
                    ' as an empty clone of it. Only the rows of strQPID are copied in.
                    Dim drQpIndex As DataRow()
                    drQpIndex = _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt784Len2())
                    For Each rowLoop As DataRow In drQpIndex
                        _mergedTable.ImportRow(rowLoop)
                    Next
                    ' The table is swapped for a copy of _mergedTable. Clone kept the table name,
                    ' so later lookups by ReadTextAt1272Len18 find the filtered rows. The old
                    ' table is removed first because a DataSet refuses two tables with the same
                    ' name.
                    If _dataSet.Tables.Contains(StringTable.ReadTextAt1272Len18()) Then
                        _dataSet.Tables.Remove(StringTable.ReadTextAt1272Len18())
                        _dataSet.Tables.Add(_mergedTable.Copy)
                    End If
                    ' Same filter-and-replace for the section table. RmveDupQsnMrkDetails gives
                    ' _mergedTable a fresh empty clone of that table, so no index rows from the
                    ' step above are carried into it.
                    RmveDupQsnMrkDetails()
                    Dim drQpMarkDet As DataRow()
                    drQpMarkDet = _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt784Len2())
                    For Each rowLoop As DataRow In drQpMarkDet
                        _mergedTable.ImportRow(rowLoop)
                    Next
                    If _dataSet.Tables.Contains(StringTable.ReadTextAt4512Len28()) Then
                        _dataSet.Tables.Remove(StringTable.ReadTextAt4512Len28())
                        _dataSet.Tables.Add(_mergedTable.Copy)
                    End If

                End If
                'Display labels in the tree view for each question
                If _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows.Count > 0 Then

                    ' First pass. Column 11 holds an "@"-separated sequence. When its first part
                    ' contains the DecodeStringAt13724Length4 text, the row becomes a root node;
                    ' otherwise it becomes a child of its parent section. In both cases the node
                    ' key is the ReadTextAt47288Len36 column, which later Find calls search by.
                    For _currentRow2 = 0 To _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows.Count - 1
                        'To display majorroot nodes
                        Dim strRootSecuence As String = _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(11).ToString()
                        Dim sep() As Char = New Char() {"@"}
                        Dim strSeqArr() As String = strRootSecuence.Split(sep) ' split the string into array whenever @ is found

                        If strSeqArr(0).Contains(StringTable.DecodeStringAt13724Length4()) Then
                            Me.trvIndex.Nodes.Add(_dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim(), _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.DecodeStringAt49088Length28()).ToString().Trim())
                        Else
                            ' A child is hung under a node found by the parent key in column
                            ' DecodeStringAt6024Length26. Find searches every level, but only
                            ' among nodes already added, so a parent's row has to come before its
                            ' children's rows.
                            parentsection = _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.DecodeStringAt6024Length26()).ToString()
                            Dim arrpareNode As TreeNode
                            arrpareNode = Me.trvIndex.Nodes.Find(parentsection, True).GetValue(0)
                            If Not arrpareNode Is Nothing Then
                                arrpareNode.Nodes.Add(_dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim(), _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.ReadTextAt26296Len28()).ToString().Trim())
                            End If
                        End If

                    Next

                    ' arrPareNodeList records the section nodes that have already received their
                    ' questions, so each section is filled once even when several rows lead to it.
                    ' count follows its length.
                    Dim arrPareNodeList As ArrayList
                    arrPareNodeList = New ArrayList()
                    Dim strParntNode As TreeNode
                    _currentRow2 = 0

                    ' Online, the question index for strQPID is fetched here. Offline it was
                    ' already loaded and filtered above.
                    If Frmlogin.isOffline = False Then
                        Database.OpenConnection()
                        _command.Parameters.Clear()
                        _command.CommandTimeout = 300
                        _command.CommandType = CommandType.StoredProcedure
                        _command.CommandText = StringTable.DecodeStringAt41962Length24()
                        _command.Parameters.AddWithValue(StringTable.DecodeStringAt68886Length10(), strQPID)
                        _dataAdapter.SelectCommand = _command
                        _command.Connection = Database.sqlcon
                        Database.CloseConnection()
                        If _dataSet.Tables.Contains(StringTable.ReadTextAt1272Len18()) Then
                            _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Clear()
                        End If
                        _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt1272Len18())
                    End If
                    Dim count As Integer = 0

                    ' Second pass. Root rows fill their own node directly. Other rows look at
                    ' every row sharing their parent before filling their own node.
                    For _currentRow2 = 0 To _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows.Count - 1
                        Dim strRootSecuence As String = _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(11).ToString()
                        Dim sep() As Char = New Char() {"@"}
                        Dim strSeqArr() As String = strRootSecuence.Split(sep) ' split the string into array whenever @ is found
                        If strSeqArr(0).Contains(StringTable.DecodeStringAt13724Length4()) Then
                            strParntNode = Me.trvIndex.Nodes.Find(_dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim(), True).GetValue(0)
                            If Not arrPareNodeList.Contains(strParntNode) Then
                                arrPareNodeList.Add(strParntNode)
                                count = count + 1
                                Dim drQuestionSet() As DataRow
                                ' Questions of a section are the index rows whose column, matched
                                ' by the DecodeStringAt47288Length40 filter, equals the node's
                                ' Name, that is the section key.
                                drQuestionSet = _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Select(StringTable.DecodeStringAt47288Length40() & strParntNode.Name & StringTable.ReadTextAt784Len2())
                                For intQTCount = 0 To drQuestionSet.Length - 1
                                    Dim strqNodeValue As String = drQuestionSet(intQTCount).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim()
                                    Try
                                        If _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Rows.Count > 0 Then
                                            ' While _markDetailsTable has rows, a question gets a
                                            ' node only if a mark row exists for its id (column
                                            ' ReadTextAt41418Len6), and the node text ends in that
                                            ' mark. When the table is empty, every question gets a
                                            ' node with its label and the separator alone. For
                                            ' example, 3 questions with marks stored for 2 of them
                                            ' give 2 nodes.
                                            If _markDetailsTable.Rows.Count > 0 Then
                                                Dim drQMark() As DataRow
                                                drQMark = _markDetailsTable.Select(StringTable.DecodeStringAt46568Length26() & drQuestionSet(intQTCount).Item(StringTable.ReadTextAt41418Len6()).ToString().Trim & StringTable.ReadTextAt784Len2())
                                                If drQMark.Length > 0 Then
                                                    strParntNode.Nodes.Add(strqNodeValue, drQuestionSet(intQTCount).Item(StringTable.DecodeStringAt45906Length18()).ToString().Trim & StringTable.DecodeStringAt17154Length6() & drQMark(0).Item(StringTable.ReadTextAt47152Len24()).ToString().Trim)
                                                End If
                                            Else
                                                strParntNode.Nodes.Add(strqNodeValue, drQuestionSet(intQTCount).Item(StringTable.DecodeStringAt45906Length18()).ToString().Trim & StringTable.DecodeStringAt17154Length6())
                                            End If

                                        End If
                                    Catch ex As Exception
                                        ' A failing question is logged and shown, then Exit Try
                                        ' leaves only this Try, so the loop goes on with the next
                                        ' question.
                                        _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt52176Length116() & ex.Message)
                                        MsgBox(ex.Message)
                                        Exit Try
                                    End Try
                                Next
                            End If
                        Else
                            ' Rows with the same parent key are selected, yet each iteration looks
                            ' up this row's own node. Because of arrPareNodeList, the node is
                            ' filled on the first iteration only.
                            Dim strAbouveNode As String = _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.DecodeStringAt6024Length26()).ToString()
                            Dim arrResult() As DataRow
                            arrResult = _dataSet.Tables(StringTable.ReadTextAt4512Len28()).Select(StringTable.DecodeStringAt13904Length30() & strAbouveNode & StringTable.ReadTextAt784Len2())
                            Dim irow As Integer = 0
                            For irow = 0 To arrResult.Length - 1

                                strParntNode = Me.trvIndex.Nodes.Find(_dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim(), True).GetValue(0)
                                If Not arrPareNodeList.Contains(strParntNode) Then
                                    arrPareNodeList.Add(strParntNode)
                                    count = count + 1
                                    Dim drQuestionSet() As DataRow
                                    drQuestionSet = _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Select(StringTable.DecodeStringAt47288Length40() & strParntNode.Name & StringTable.ReadTextAt784Len2())
                                    For intQTCount = 0 To drQuestionSet.Length - 1
                                        Dim strqNodeValue As String = drQuestionSet(intQTCount).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim()
                                        Try
                                            If _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Rows.Count > 0 Then
                                                If _markDetailsTable.Rows.Count > 0 Then
                                                    Dim drQMark() As DataRow
                                                    drQMark = _markDetailsTable.Select(StringTable.DecodeStringAt46568Length26() & drQuestionSet(intQTCount).Item(StringTable.ReadTextAt41418Len6()).ToString().Trim & StringTable.ReadTextAt784Len2())
                                                    If drQMark.Length > 0 Then
                                                        strParntNode.Nodes.Add(strqNodeValue, drQuestionSet(intQTCount).Item(StringTable.DecodeStringAt45906Length18()).ToString().Trim & StringTable.DecodeStringAt17154Length6() & drQMark(0).Item(StringTable.ReadTextAt47152Len24()).ToString().Trim)
                                                    End If
                                                Else
                                                    strParntNode.Nodes.Add(strqNodeValue, drQuestionSet(intQTCount).Item(StringTable.DecodeStringAt45906Length18()).ToString().Trim & StringTable.DecodeStringAt17154Length6())
                                                End If
                                            End If
                                        Catch ex As Exception

                                            MsgBox(ex.Message)
                                            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt81982Length116() & ex.Message)
                                            Exit Try
                                        End Try
                                    Next
                                End If

                                If strParntNode IsNot Nothing Then
                                    strParntNode = Me.trvIndex.Nodes.Find(_dataSet.Tables(StringTable.ReadTextAt4512Len28()).Rows(_currentRow2).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim(), True).GetValue(0)
                                    If Not arrPareNodeList.Contains(strParntNode) Then
                                        arrPareNodeList(count) = strParntNode
                                        count = count + 1
                                        Dim drQuestionSet() As DataRow
                                        drQuestionSet = _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Select(StringTable.DecodeStringAt47288Length40() & strParntNode.Name & StringTable.ReadTextAt784Len2())
                                        For intQTCount = 0 To drQuestionSet.Length - 1
                                            Dim strqNodeValue As String = drQuestionSet(intQTCount).Item(StringTable.ReadTextAt47288Len36()).ToString().Trim()
                                            Try
                                                If _dataSet.Tables(StringTable.ReadTextAt1272Len18()).Rows.Count > 0 Then
                                                    If _markDetailsTable.Rows.Count > 0 Then
                                                        Dim drQMark() As DataRow
                                                        drQMark = _markDetailsTable.Select(StringTable.DecodeStringAt46568Length26() & drQuestionSet(intQTCount).Item(StringTable.ReadTextAt41418Len6()).ToString().Trim & StringTable.ReadTextAt784Len2())
                                                        If drQMark.Length > 0 Then
                                                            strParntNode.Nodes.Add(strqNodeValue, drQuestionSet(intQTCount).Item(StringTable.DecodeStringAt45906Length18()).ToString().Trim & StringTable.DecodeStringAt17154Length6() & drQMark(0).Item(StringTable.ReadTextAt47152Len24()).ToString().Trim)
                                                        End If
                                                    Else
                                                        strParntNode.Nodes.Add(strqNodeValue, drQuestionSet(intQTCount).Item(StringTable.DecodeStringAt45906Length18()).ToString().Trim & StringTable.DecodeStringAt17154Length6())
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt79202Length116() & ex.Message)
                                                MsgBox(ex.Message)
                                                Exit Try
                                            End Try
                                        Next
                                    End If
                                End If
                            Next
                        End If

                    Next

                    'Points expanded here after add child nodes
                    trvIndex.ExpandAll()
                End If

            End If

            ' Runs even when no paper was loaded; _numberToWordConverter turns the obtained mark's
            ' text into words.
            lblfinalmark.Text = lblObtainedmark.Text
            Me.lblfinalmrkinwords.Text = _numberToWordConverter.GetWordOfNumber(lblObtainedmark.Text)

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt44778Length30() & ex.Message)
        Finally
            ' Each online path closes the connection itself; this check covers an exception raised
            ' between OpenConnection and CloseConnection.
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks _valuation for the "&amp;"-joined paper and template ids of strcourseid and strasid and
    ''' stores them in strQPID and strTemplateID. When strflag matches, it sets page mode 1 and the
    ''' total question count. Online, it then loads the answer file, the question paper and the
    ''' stored marks, in that order.
    ''' </summary>
    Protected Sub SetupQuestionPaper()

        QuestionParts = _valuation.getQuestionid(strcourseid, strasid).ToString().Split(New Char() {"&"})      ''Getting Questionid and TemplateId
        ' Split returns at least one element for any string, so this test always passes.
        ' QuestionParts(1) exists only when the returned text contains "&".
        If QuestionParts.Length <> 0 Then

            strQPID = QuestionParts(0).Trim()
            strTemplateID = QuestionParts(1).Trim()
        End If
        If strflag = StringTable.ReadTextAt78Len2() Then
            _pageMode = 1
            'Actually the count started from 1.... so the Maximun question number and Totalquestioncount are same, few have three parts.So the total number of Rows is decremented by one.
            If Frmlogin.isOffline = False Then
                Me.Lbtntotalquestioncount.Text = _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Rows.Count - 1
            Else
                Dim foundQuestions As DataRow() = Nothing
                ' Offline, the file may hold other papers, so only the rows of strQPID are
                ' counted, with no minus one.
                foundQuestions = _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt784Len2())
                Me.Lbtntotalquestioncount.Text = foundQuestions.Length
            End If
        End If

        ' Offline, none of the three loads runs here.
        If Frmlogin.isOffline = False Then
            LoadAnswerFile()
            getQuestionpaper()
            LoadQuestionMarks()
        End If

    End Sub

    ''' <summary>
    ''' Builds _marksGrid inside PBmarkdetails. Each question row of the table named by
    ''' ReadTextAt22224Len30 gets a link, a mark box and a maximum-mark label. A box is prefilled
    ''' from the encrypted per-author, per-course feedback file, but only when that file belongs to
    ''' strasid. The decrypted copy of the file is always removed at the end, even when building the
    ''' grid failed.
    ''' </summary>
    Protected Sub LoadMarkDetails()
        Try


            Dim copyDataTableMap As DataTable
            Dim ds As DataSet
            Dim strFoldername As String
            Dim intQpRowCount As Integer
            If Frmlogin.isOffline = False Then

                Database.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt54606Len76()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt52592Len10(), strQPID)
                ' The procedure is filtered by paper, by the logged-in author and by strasid.
                _command.Parameters.AddWithValue(StringTable.ReadTextAt86440Len18(), Frmlogin.authorid)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt87666Len10(), strasid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                If _dataSet.Tables.Contains(StringTable.ReadTextAt22224Len30()) Then
                    _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Clear()
                End If
                ' Fill runs with the connection still open; the Finally block closes it.
                _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt22224Len30())

                ' Online, copyDataTableMap is the very table held in _dataSet, so the key and row
                ' changes below apply to it there.
                copyDataTableMap = _dataSet.Tables(StringTable.ReadTextAt22224Len30())
                ' Online the grid loop starts at row 1 and skips the first row; offline it starts
                ' at row 0.
                intQpRowCount = 1
            Else

                ' The file is read only when the table is missing, so a _dataSet already loaded by
                ' LoadTreeIndex is reused.
                If _dataSet.Tables.Contains(StringTable.ReadTextAt22224Len30()) = False Then
                    Dim strpath = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
                    If File.Exists(strpath) Then
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(strpath)

                    End If

                End If
                RmveDupQsnSubDtl()
                Dim foundProductRows() As DataRow
                ' This filter ends with the ReadTextAt52492Len6 text, not the ReadTextAt784Len2
                ' text used by the other paper filters.
                foundProductRows = _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt52492Len6())

                For Each row As DataRow In foundProductRows
                    _mergedTable.ImportRow(row)
                Next

                ' Offline, copyDataTableMap is _mergedTable itself, so the key and LoadDataRow
                ' below change _mergedTable.
                copyDataTableMap = _mergedTable
                intQpRowCount = 0

            End If
            'after getting the two tables make it as DataTableMapping format as 
            '0.qid,1.qnum,2.qpartnum,3.qmarks,4.asid,5.pubflg,6.qnam,7.qpidxqnumtext,8.qpidxpartnumtext
            Dim p(0) As DataColumn
            ' Keying on column 1 lets LoadDataRow find a row by that value. Setting the key raises
            ' if column 1 holds duplicates or nulls, and the outer Catch then ends the method.
            p(0) = copyDataTableMap.Columns(1)
            copyDataTableMap.PrimaryKey = p

            For RCount As Integer = 0 To copyDataTableMap.Rows.Count - 1

                Dim foundRows() As DataRow
                ' Selects every row whose value, matched by the ReadTextAt52292Len12 filter,
                ' equals this row's column 2.
                foundRows = copyDataTableMap.Select(StringTable.ReadTextAt52292Len12() & copyDataTableMap.Rows(RCount).ItemArray(2).ToString().Trim() & StringTable.ReadTextAt784Len2())
                If (foundRows.Length = 1) Then
                    If (foundRows(0).ItemArray(0).ToString().Contains(StringTable.ReadTextAt4Len2())) Then

                    End If
                ElseIf (foundRows.Length = 2) Then
                    ' When exactly two rows share that value and the first one's column 0 contains
                    ' the ReadTextAt118Len2 text, that row is reloaded. LoadDataRow matches its
                    ' own key in column 1, so it updates columns 0 to 4 in place, with column 0
                    ' trimmed and cut to three characters. A six-character id keeps its first
                    ' three; fewer than three characters would raise.
                    If (foundRows(0).ItemArray(0).ToString().Contains(StringTable.ReadTextAt118Len2())) Then
                        Dim tmpQpDetls As String()
                        tmpQpDetls = New String() {foundRows(0).ItemArray(0).ToString().Trim().Substring(0, 3), foundRows(0).ItemArray(1), foundRows(0).ItemArray(2), foundRows(0).ItemArray(3), foundRows(0).ItemArray(4)}
                        copyDataTableMap.LoadDataRow(tmpQpDetls, True)
                        copyDataTableMap.AcceptChanges()
                    End If

                End If

            Next
            ds = New DataSet


            ' The folder part of the path is the base directory, a fixed segment,
            ' Frmlogin.authorid, a second segment and strcourseid. The suffixes then name the
            ' encrypted file and its decrypted copy.
            Dim strLogPath() As String = {AppDomain.CurrentDomain.BaseDirectory, StringTable.ReadTextAt52556Len36(), Frmlogin.authorid, StringTable.ReadTextAt1512Len2(), strcourseid}
            strFoldername = String.Concat(strLogPath)
            If (File.Exists(String.Concat(strFoldername, StringTable.ReadTextAt62092Len8()))) Then


                Try
                    ' Decrypts to a plain copy, reads it into ds, keeps a copy of one table in
                    ' ImportedTable, then deletes the plain copy. A failure is logged and the grid
                    ' is still built, only without saved marks.
                    Decryptor.DecryptFile(String.Concat(strFoldername, StringTable.ReadTextAt62092Len8()), String.Concat(strFoldername, StringTable.ReadTextAt26684Len8()), StringTable.ReadTextAt202Len6())
                    ds.ReadXml(String.Concat(strFoldername, StringTable.ReadTextAt26684Len8()))
                    ImportedTable = ds.Tables(StringTable.ReadTextAt2650Len10()).Copy()
                    File.Delete(String.Concat(strFoldername, StringTable.ReadTextAt26684Len8()))

                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt51596Len102() & ex.Message)
                End Try
            End If
            'Deleting the Tempo file
            Try
                ' The first row's asid column tells whose marks the file holds. On a mismatch,
                ' ImportedTable and ds are emptied so no box is prefilled, and the encrypted file
                ' is deleted.
                If (ImportedTable.Rows.Count > 0) Then
                    'Check if the existing marks feedback file is of the current ASID, else delete it
                    If (strasid <> ImportedTable.Rows(0).Item(StringTable.ReadTextAt27176Len8()).ToString) Then
                        ImportedTable.Clear()
                        ds.Clear()
                        If (File.Exists(String.Concat(strFoldername, StringTable.ReadTextAt62092Len8()))) Then
                            File.Delete(String.Concat(strFoldername, StringTable.ReadTextAt62092Len8()))

                        End If

                    End If

                End If
            Catch ex As Exception
                _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt76766Len106() & ex.Message)
            End Try
            'Changes as per evaluation process change
            '''''Create custom editable textbox and it value set

            If (copyDataTableMap.Rows.Count > 10) Then
                'Changed as valuer reward message not visible in normal resolution due to MDI screen
                _marksGrid.ColumnCount = 7
            Else
                'Changed as valuer reward message not visible in normal resolution due to MDI screen
                _marksGrid.ColumnCount = 7
            End If
            ' VB's "/" divides as Double, and the Integer property rounds half to even. 9 rows
            ' give 4.5 + 1 = 5.5, stored as 6; 7 rows give 3.5 + 1 = 4.5, stored as 4. Half the
            ' rows, plus one, go into the left block.
            _marksGrid.RowCount = copyDataTableMap.Rows.Count / 2 + 1
            _marksGrid.Width = PBmarkdetails.Width - 20

            ' The left block uses columns 0 to 2 (link, box, maximum mark). Column 3 holds the
            ' separator, and columns 4 to 6 repeat the block once _gridRow wraps.
            _labelColumn = 0
            _textBoxColumn = 1
            _maxMarksColumn = 2
            Dim tooltipControls As New ToolTip
            tooltipControls.Active = True

            For _rowIndex2 = CInt(intQpRowCount) To CInt(copyDataTableMap.Rows.Count - 1)
                _gridItemCount += 1

                Dim objLinkLbl As New Windows.Forms.LinkLabel
                Dim objTxtBox As New Windows.Forms.TextBox
                Dim objLbl As New Windows.Forms.Label
                Dim objQuestionLineSeperator As Panel = New Panel()


                objQuestionLineSeperator.Width = CInt(1)
                objQuestionLineSeperator.Height = CInt(21)
                objQuestionLineSeperator.BackColor = Color.White
                objQuestionLineSeperator.BorderStyle = BorderStyle.None


                ' The link's Name takes the key in column ReadTextAt49252Len22, which
                ' linktext_Click splits on "@" into question, section and flag ids. Its Text is
                ' column 7.
                objLinkLbl.Tag = copyDataTableMap.Rows(_rowIndex2).ItemArray(0).ToString.Trim()  ''Assing Question ID To Hyper Link To Display Specified Question Parts when Clicked.
                objLinkLbl.Text = copyDataTableMap.Rows(_rowIndex2).ItemArray(7).ToString().Trim()
                objLinkLbl.TextAlign = Drawing.ContentAlignment.MiddleCenter
                objLinkLbl.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                objLinkLbl.Name = copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt49252Len22()).ToString().Trim()
                tooltipControls.SetToolTip(objLinkLbl, StringTable.ReadTextAt48830Len28())
                AddHandler objLinkLbl.Click, AddressOf linktext_Click
                objLinkLbl.Width = CInt(55)
                objLinkLbl.TabIndex = 0
                objTxtBox.Height = CInt(21)
                objTxtBox.Width = CInt(35)
                objTxtBox.MaxLength = 5
                objTxtBox.BackColor = Color.FromArgb(255, 255, 220)
                ' Using the row index as TabIndex makes Tab move through the mark boxes in row
                ' order.
                objTxtBox.TabIndex = _rowIndex2
                Try
                    If ds.Tables.Count > 0 Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            Dim dr2 As DataRow()
                            ' The saved mark is looked up in ds.Tables(0) by QuestionId and this
                            ' row's column 1, and column 3 of the first match fills the box. On a
                            ' lookup error the box stays empty and the error is logged.
                            dr2 = ds.Tables(0).Select(StringTable.ReadTextAt78102Len16() & QuestionId & StringTable.ReadTextAt47934Len38() & copyDataTableMap.Rows(_rowIndex2).ItemArray(1).ToString().Trim() & StringTable.ReadTextAt784Len2())

                            If (dr2.Length > 0) Then
                                objTxtBox.Text = dr2(0).ItemArray(3).ToString()

                            End If

                        End If
                    End If

                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt74810Length108() & ex.Message)
                End Try

                AddHandler objTxtBox.LostFocus, AddressOf txtmarks_LostFocus
                AddHandler objTxtBox.KeyPress, AddressOf validatemark
                'Changes to pick max marks from QPmap dataset
                If Frmlogin.isOffline = False Then
                    ' Online and offline use different maximum-mark lookups. Both get the row's
                    ' key and question label.
                    objLbl.Text = StringTable.ReadTextAt47328Len4() & getmaximunmarks(copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt49252Len22()).ToString.Trim(), copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt22224Len28()).ToString.Trim()).ToString()

                Else
                    objLbl.Text = StringTable.ReadTextAt47328Len4() & getOfflinemaximunmarks(copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt49252Len22()).ToString.Trim(), copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt22224Len28()).ToString.Trim()).ToString()
                End If

                objLbl.TextAlign = Drawing.ContentAlignment.MiddleLeft
                objLbl.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                objLbl.Width = CInt(50)
                objLbl.ForeColor = Color.Red

                ' The box's Name keeps the maximum-mark label text without its first character.
                objTxtBox.Name = objLbl.Text.Remove(0, 1)
                objTxtBox.Tag = copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt41686Len6()).ToString

                objTxtBox.AccessibleName = copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt22224Len28()).ToString() & StringTable.ReadTextAt4980Len2() & copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt49252Len22()).ToString.Trim()

                objTxtBox.AccessibleDescription = copyDataTableMap.Rows(_rowIndex2).Item(StringTable.ReadTextAt46630Len18()).ToString()

                ' Worked through: 9 online rows give 8 items and RowCount 6. Items 1 to 6 fill
                ' rows 0 to 5 of the left block; then _gridRow hits 6, wraps to 0, and items 7 and
                ' 8 take rows 0 and 1 of the right block.
                If (_gridRow = _marksGrid.RowCount) Then
                    _gridRow = 0
                    _labelColumn = 4
                    _textBoxColumn = 5
                    _maxMarksColumn = 6
                End If

                _marksGrid.Controls.Add(objLinkLbl, _labelColumn, _gridRow)
                _marksGrid.Controls.Add(objTxtBox, _textBoxColumn, _gridRow)
                _marksGrid.Controls.Add(objLbl, _maxMarksColumn, _gridRow)
                ' The separator goes only into left-block rows, at column 3, between the two
                ' blocks.
                If (_labelColumn = 0) Then _marksGrid.Controls.Add(objQuestionLineSeperator, 3, _gridRow)

                _gridRow = _gridRow + 1

                ' Right-block items reuse rows whose height was already added, so only left-block
                ' items grow the grid.
                If (_labelColumn = 0) Then
                    _marksGrid.Height = _marksGrid.Height + objTxtBox.Height
                End If
            Next

            _marksGrid.Height = _marksGrid.Height + CInt(700)
            PBmarkdetails.Controls.Add(_marksGrid)
            PBmarkdetails.AutoScroll = True
            PBmarkdetails.HorizontalScroll.Enabled = True
            PBmarkdetails.VerticalScroll.Enabled = True
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt46218Length46() & ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If

        End Try
        ' Runs outside the first Try, so the decrypted copy is removed even when reading it or
        ' building the grid failed after decryption.
        Try
            'Modify the check as per new path of signpad process.
            Dim strFoldername() As String = {AppDomain.CurrentDomain.BaseDirectory, StringTable.ReadTextAt52556Len36(), Frmlogin.authorid, StringTable.ReadTextAt1512Len2(), strcourseid, StringTable.ReadTextAt26684Len8()}
            If File.Exists(String.Concat(strFoldername)) Then
                Dim strLogPath() As String = {AppDomain.CurrentDomain.BaseDirectory, StringTable.ReadTextAt52556Len36(), Frmlogin.authorid, StringTable.ReadTextAt1512Len2(), strcourseid, StringTable.ReadTextAt26684Len8()}
                File.Delete(String.Concat(strLogPath))
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt72398Length108() & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Online, the marks already stored for the script are loaded into the mark boxes and totalled
    ''' (ValuationHelper.LoadObtainedMarks). A script with no stored marks only logs the miss.
    ''' </summary>
    Private Sub LoadQuestionMarks()
        ValuationHelper.LoadObtainedMarks(Me, QuestionId)
    End Sub

    ''' <summary>
    ''' The maximum mark of one question. questionKey is "questionid@sectionid@flag" and
    ''' questionLabel the printed question number; online it comes from the database, offline from
    ''' the encrypted local file.
    ''' </summary>
    Public Function getmaximunmarks(ByVal questionKey As String, ByVal questionLabel As String) As Object
        Return ValuationHelper.GetQuestionScore(Me, questionKey, questionLabel)
    End Function

    ''' <summary>
    ''' LoadMarkDetails calls this one instead of getmaximunmarks while Frmlogin.isOffline is set,
    ''' passing the same key and label.
    ''' </summary>
    Public Function getOfflinemaximunmarks(ByVal questionKey As String, ByVal questionLabel As String) As Object
        Return ValuationHelper.GetCachedQuestionScore(Me, questionKey, questionLabel)
    End Function

    ''' <summary>
    ''' The offline file can hold a paper's rows more than once. These keep one copy of each row of
    ''' the question index, the mark details or the question details, and give _mergedTable that
    ''' table's columns, empty, for the rows of this paper that the caller imports next.
    ''' </summary>
    Private Sub RmveDupQsnIndx()
        RemoveDuplicateRows(StringTable.ReadTextAt1272Len18())
    End Sub

    Private Sub RmveDupQsnMrkDetails()
        RemoveDuplicateRows(StringTable.ReadTextAt4512Len28())
    End Sub

    Private Sub RmveDupQsnSubDtl()
        RemoveDuplicateRows(StringTable.ReadTextAt22224Len30())
    End Sub

    Private Sub RemoveDuplicateRows(ByVal tableName As String)
        ' ToTable(True) keeps one row for each distinct combination of all columns, under the same
        ' table name. Five rows with two identical ones give four.
        Dim distinctTable As DataTable = _dataSet.Tables(tableName).DefaultView.ToTable(True)
        ' The old table is removed before the new one is added, as a DataSet raises on two tables
        ' with the same name.
        _dataSet.Tables.Remove(tableName)
        _dataSet.Tables.Add(distinctTable)
        ' Clone copies only the schema, so the caller starts importing into an empty table whose
        ' columns match.
        _mergedTable = distinctTable.Clone()
    End Sub

    ''' <summary>
    ''' A question link of the mark grid: its Name holds "questionid@sectionid@flag" and its Text
    ''' the printed number. The question is shown on the question tab, and the ids are kept for
    ''' the enlarged view (OnViewQuestionLinkClicked), as QuestionUI reads them.
    ''' </summary>
    Private Sub linktext_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim questionLink As LinkLabel = CType(sender, LinkLabel)
            ' The key must have three "@"-separated parts; fewer raise, and the error is only
            ' logged.
            Dim keyParts() As String = questionLink.Name.Split("@"c)
            strQsectionid = keyParts(1).Trim()
            strQuestionid = keyParts(0).Trim()
            strQflag = keyParts(2).Trim()
            _examTitle = questionLink.Name
            _examCode = questionLink.Text
            _examVersion = strQPID
            lblqno.Text = questionLink.Text
            ' Switches to the first tab before rendering, so the chosen question is in view.
            TBQuesAns.SelectedIndex = 0
            ' RenderSection gets the section, question and flag ids plus the question number that
            ' _questionLabeler derives from the link text and flag.
            RenderSection(strQsectionid, strQuestionid, strQflag, _questionLabeler.getquestionnumber(questionLink.Text, strQflag), StringTable.ReadTextAt8Len2())
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt56424Len48() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a mark box checks its mark, rebuilds the valuation rows and saves them encrypted
    ''' (ValuationHelper.HandleMarkEntry).
    ''' </summary>
    Private Sub txtmarks_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        ValuationHelper.HandleMarkEntry(Me, sender, e)
    End Sub

    ''' <summary>
    ''' Typing in a mark box: digits, the point, letters (for the not-attempted entries) and
    ''' backspace pass; anything else is dropped. The whole mark is checked when the box is left.
    ''' </summary>
    Private Sub validatemark(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Asc 8 is backspace. Setting Handled stops the key from reaching the box; VB's Or
        ' evaluates all four tests every time.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or e.KeyChar = "."c Or Asc(e.KeyChar) = 8) Then
            e.Handled = True
        End If
    End Sub

End Class
