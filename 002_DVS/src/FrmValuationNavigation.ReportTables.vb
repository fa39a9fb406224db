' Rebuilds the DataTables behind a valuation report for the template in strTemplateID. A stored
' procedure run with that id returns template rows. The mark rows of MarksTable that match each
' template row are copied into ReportTable. They are then copied or grouped into TempTable with a
' total, filtered into ChoicesTable, and totalled into ScoresTable, with GradesTable used as
' scratch space. Finally they are summed into CommentsTable and the grandfilteredmarks field. Each
' stage reads only tables that earlier stages filled, so the passes must run in the order shown,
' and all derived tables share one column layout so positional indexes carry across them.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports System.Data
Imports Infragistics.Win.UltraWinTree
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Security
Imports System.Security.Cryptography
Imports System.Data.Common
Imports Infragistics.Win.Misc
Imports log4net
Imports App.Resources
Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

#Region "Valuation Report Functions"
    ''' <summary>
    ''' Works on the shared _command, _adapter and _dataSet and writes form fields such as
    ''' parentsection, ReportCode, totalquestions and the row fields, so their values after the call
    ''' are whatever the last pass left. Each template row is examined in four separate passes. A
    ''' pass acts on a row only when that row's column 11 prefix fits the pass's branch. Columns are
    ''' numbered from 0 in ReportTable order throughout.
    ''' </summary>
    Protected Sub RebuildValuationTables()
        ' Rows.Clear acts on the instances held before the call. ReportTable, TempTable,
        ' ChoicesTable, ScoresTable and CommentsTable are replaced with new tables further down,
        ' while RubricTable and SummaryTable are only emptied by this method. GradesTable is not
        ' cleared here but is recreated before the score pass.
        If ReportTable.Rows.Count <> 0 Then
            ReportTable.Rows.Clear()
        End If
        If TempTable.Rows.Count <> 0 Then
            TempTable.Rows.Clear()
        End If
        If ChoicesTable.Rows.Count <> 0 Then
            ChoicesTable.Rows.Clear()
        End If
        If ScoresTable.Rows.Count <> 0 Then
            ScoresTable.Rows.Clear()
        End If
        If CommentsTable.Rows.Count <> 0 Then
            CommentsTable.Rows.Clear()
        End If
        If RubricTable.Rows.Count <> 0 Then
            RubricTable.Rows.Clear()
        End If
        If SummaryTable.Rows.Count <> 0 Then
            SummaryTable.Rows.Clear()
        End If
        ' Reset before the final loop adds to it, so the figure covers this rebuild only and does
        ' not keep totals from earlier calls.
        grandfilteredmarks = 0
        ' ReportTable must be created first, because CreateTempTable clones its columns.
        CreateReportTable()
        CreateTempTable()
        GroupMarkRows()
        ScaleFactor = 0

        Dim allMarks As DataTable
        ' allMarks refers to the same DataTable object as MarksTable. No copy is made, so a change
        ' through either name is seen by both.
        allMarks = MarksTable


        Dim rowFilter, sectionids As String
        Dim foundRows As DataRow()


        ' Sets up the shared command as a stored procedure call whose one parameter is the
        ' template id. The adapter's Fill opens _valuation.sqlcon itself when it is closed and
        ' closes it again afterwards, so the query still runs after CloseConnection here.
        _valuation.OpenConnection()
        _command.Parameters.Clear()
        _command.CommandType = CommandType.StoredProcedure
        _command.CommandText = StringTable.DecodeStringAt48058Length36()
        _command.Parameters.AddWithValue(StringTable.DecodeStringAt87244Length22(), strTemplateID)
        _adapter.SelectCommand = _command
        _command.Connection = _valuation.sqlcon
        _valuation.CloseConnection()
        ' An existing result table of this name is emptied first because Fill appends to the rows
        ' already there. Without the clear, rows from a previous rebuild would remain in the
        ' template result.
        If _dataSet.Tables.Contains(StringTable.ReadTextAt63392Len30()) Then
            _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Clear()
        End If
        _adapter.Fill(_dataSet, StringTable.ReadTextAt63392Len30())


        ' First pass: for each template row, the MarksTable rows matched by a filter built around
        ' its column 1 value are copied into ReportTable, in template order. Columns 0 to 10 are
        ' copied by position and trimmed, and column 11 takes the template's column 11 text up to
        ' the first '@'. A template row with no matching marks adds nothing.
        If _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
            For AnswerCount = 0 To _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count - 1
                rowFilter = StringTable.ReadTextAt19266Len24() & _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(1).ToString & StringTable.ReadTextAt784Len2()
                foundRows = allMarks.Select(rowFilter)
                If Not foundRows.Length = 0 Then
                    Dim prefixText As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(11).ToString
                    ' Split on '@' always returns at least one part. Text with no '@' gives a
                    ' one-element array holding the whole text, so prefixParts(0) always exists
                    ' and prefixParts(1) may not. For example, 'AB@C' gives 'AB' and 'C'.
                    Dim prefixParts As String() = prefixText.Split("@")
                    Dim questionCount As Integer = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(3)
                    Dim attemptCount As Integer = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(4)
                    For ii = 0 To foundRows.Length - 1
                        SectionRow = ReportTable.NewRow
                        SectionRow(StringTable.ReadTextAt27176Len8()) = foundRows(ii)(0).ToString.Trim
                        SectionRow(StringTable.ReadTextAt8464Len6()) = foundRows(ii)(1).ToString.Trim
                        SectionRow(StringTable.ReadTextAt47274Len14()) = foundRows(ii)(2).ToString.Trim
                        SectionRow(StringTable.ReadTextAt47152Len24()) = foundRows(ii)(3).ToString.Trim
                        SectionRow(StringTable.ReadTextAt19266Len20()) = foundRows(ii)(4).ToString.Trim
                        SectionRow(StringTable.ReadTextAt1352Len22()) = Trim(foundRows(ii)(5).ToString.Trim)
                        SectionRow(StringTable.ReadTextAt30532Len16()) = foundRows(ii)(6).ToString.Trim
                        SectionRow(StringTable.ReadTextAt18750Len30()) = foundRows(ii)(7).ToString.Trim
                        SectionRow(StringTable.ReadTextAt18184Len20()) = foundRows(ii)(8).ToString.Trim
                        SectionRow(StringTable.ReadTextAt7150Len12()) = foundRows(ii)(9).ToString.Trim
                        SectionRow(StringTable.ReadTextAt43668Len22()) = foundRows(ii)(10).ToString.Trim

                        ' Column 11 of ReportTable holds this prefix rather than a mark value.
                        ' Later passes copy it as the parent of group rows and read it back by
                        ' position.
                        SectionRow(StringTable.ReadTextAt8076Len22()) = prefixParts(0).Trim
                        ReportTable.Rows.Add(SectionRow)
                    Next
                End If
            Next
        End If


        ' Second pass: fills TempTable. Template rows whose prefix contains the marker text are
        ' skipped here and handled in the third and fourth passes. A row is expanded when its
        ' first part is longer than four characters and its second part has at most four. For
        ' example, 'ABCDE@XY' splits into parts of length 5 and 2, so that row is expanded unless
        ' 'ABCDE' holds the marker. Any other row adds nothing.
        If _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
            For AnswerCount = 0 To _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count - 1
                Dim prefixText As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(11).ToString
                Dim prefixParts As String() = prefixText.Split("@")
                If prefixParts(0).Contains(StringTable.DecodeStringAt13724Length4()) = True Then

                Else
                    ' AndAlso reads prefixParts(1) only when the first test passes, so a short
                    ' column 11 value with no "@" is skipped here.
                    If prefixParts(0).Length > 4 AndAlso prefixParts(1).Length <= 4 Then
                        Dim questionCount As Integer = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(3)
                        Dim attemptCount As Integer = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(4)
                        Dim templateSectionId As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(1)
                        ' Uses the same filter form as the first pass, but runs it against
                        ' ReportTable instead of MarksTable.
                        sectionids = StringTable.ReadTextAt19266Len24() & templateSectionId.ToString & StringTable.ReadTextAt784Len2()
                        Dim directRows As DataRow()
                        directRows = ReportTable.Select(sectionids)


                        If Not directRows.Length = 0 Then
                            For itil = 0 To directRows.Length - 1
                                ' Each direct row is copied with three changes: a fixed value in
                                ' column 9, its own mark from column 7 as the total, and
                                ' templateSectionId as the parent. The mark text is stored in the
                                ' Double total column, so it must parse as a number or the
                                ' assignment throws.
                                QuestionRow = TempTable.NewRow
                                QuestionRow(StringTable.ReadTextAt27176Len8()) = directRows(itil)(0).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt8464Len6()) = directRows(itil)(1).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt47274Len14()) = directRows(itil)(2).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt47152Len24()) = directRows(itil)(3).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt19266Len20()) = directRows(itil)(4).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt1352Len22()) = directRows(itil)(5).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt30532Len16()) = directRows(itil)(6).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt18750Len30()) = directRows(itil)(7).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt18184Len20()) = directRows(itil)(8).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                                QuestionRow(StringTable.ReadTextAt43668Len22()) = directRows(itil)(10).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt8076Len22()) = directRows(itil)(11).ToString.Trim
                                QuestionRow(StringTable.ReadTextAt32724Len36()) = directRows(itil)(7).ToString.Trim
                                ' templateSectionId goes into the column that the ChoicesTable copy compares
                                ' with the row id when deciding what to record in Siblings.
                                QuestionRow(StringTable.ReadTextAt998Len22()) = templateSectionId
                                TempTable.Rows.Add(QuestionRow)
                            Next
                        End If

                        Dim childQuestionRows As DataRow()
                        ' A second filter, with a different fixed opening text, looks in
                        ' ReportTable for rows linked to templateSectionId. The second stored
                        ' procedure is called only when at least one such row exists.
                        sectionids = StringTable.DecodeStringAt8076Length26() & templateSectionId.ToString & StringTable.ReadTextAt784Len2()
                        childQuestionRows = ReportTable.Select(sectionids)
                        If Not childQuestionRows.Length = 0 Then
                            ' Uses the same call pattern as the template query, with
                            ' templateSectionId as the parameter and its own result table, which
                            ' is emptied before Fill for the same reason.
                            _valuation.OpenConnection()
                            _command.Parameters.Clear()
                            _command.CommandType = CommandType.StoredProcedure
                            _command.CommandText = StringTable.DecodeStringAt7458Length40()
                            _command.Parameters.AddWithValue(StringTable.DecodeStringAt6770Length38(), templateSectionId)
                            _adapter.SelectCommand = _command
                            _command.Connection = _valuation.sqlcon
                            _valuation.CloseConnection()
                            If _dataSet.Tables.Contains(StringTable.DecodeStringAt6024Length32()) Then
                                _dataSet.Tables(StringTable.DecodeStringAt6024Length32()).Clear()
                            End If
                            _adapter.Fill(_dataSet, StringTable.DecodeStringAt6024Length32())
                            If _dataSet.Tables(StringTable.DecodeStringAt6024Length32()).Rows.Count <> 0 Then
                                For canddatequesions = 0 To _dataSet.Tables(StringTable.DecodeStringAt6024Length32()).Rows.Count - 1
                                    ' Both are declared with an initialiser inside the loop, so
                                    ' the group total and the once-only counter start at 0 for
                                    ' every child row and never carry over.
                                    Dim childlevelcandidatequestionsids As Integer = 0
                                    Dim calculatefinaltotal As Double = 0
                                    ' attemptCount and questionCount are overwritten from the child-question row,
                                    ' replacing the values read at the top of this branch. The
                                    ' text is converted to Integer implicitly, and non-numeric
                                    ' text throws InvalidCastException.
                                    attemptCount = _dataSet.Tables(StringTable.DecodeStringAt6024Length32()).Rows(canddatequesions)(StringTable.ReadTextAt6050Len6()).ToString
                                    questionCount = _dataSet.Tables(StringTable.DecodeStringAt6024Length32()).Rows(canddatequesions)(StringTable.ReadTextAt40634Len28()).ToString
                                    ' Each child row names its own section. Its ReportTable rows
                                    ' are fetched sorted by a fixed sort expression, and that
                                    ' order decides which rows fall inside the first attemptCount
                                    ' and share the group total.
                                    parentsection = _dataSet.Tables(StringTable.DecodeStringAt6024Length32()).Rows(canddatequesions)(StringTable.DecodeStringAt5264Length36()).ToString
                                    sectionids = StringTable.ReadTextAt19266Len24() & parentsection & StringTable.ReadTextAt784Len2()
                                    Dim groupRows As DataRow()
                                    groupRows = ReportTable.Select(sectionids, StringTable.ReadTextAt18750Len40())

                                    Dim storedvalue As Double = 0
                                    If Not groupRows.Length = 0 Then
                                        ' The first attemptCount sorted rows form the group and carry the
                                        ' group total. Rows attemptCount to questionCount - 1 follow with a zero
                                        ' total. groupRows must hold at least questionCount rows, or indexing it
                                        ' throws IndexOutOfRangeException.
                                        For cnt = 0 To attemptCount - 1
                                            For child = 0 To attemptCount - 1
                                                If childlevelcandidatequestionsids = 0 Then
                                                    ' Because the counter is still zero only while cnt
                                                    ' is 0, the inner loop sums the first attemptCount marks once
                                                    ' and every later pass adds nothing. With attemptCount 2 and
                                                    ' marks 4 and 6, calculatefinaltotal is 10, and that
                                                    ' same 10 goes on both group rows.
                                                    calculatefinaltotal = calculatefinaltotal + groupRows(child)(7).ToString.Trim
                                                End If
                                            Next

                                            ' Group rows get the fixed group value in column 9 and
                                            ' the shared group total. Their parent is the row's
                                            ' own column 11 prefix rather than templateSectionId,
                                            ' unlike the direct copies.
                                            QuestionRow = TempTable.NewRow
                                            QuestionRow(StringTable.ReadTextAt27176Len8()) = groupRows(cnt)(0).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt8464Len6()) = groupRows(cnt)(1).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt47274Len14()) = groupRows(cnt)(2).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt47152Len24()) = groupRows(cnt)(3).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt19266Len20()) = groupRows(cnt)(4).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt1352Len22()) = groupRows(cnt)(5).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt30532Len16()) = groupRows(cnt)(6).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt18750Len30()) = groupRows(cnt)(7).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt18184Len20()) = groupRows(cnt)(8).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                                            QuestionRow(StringTable.ReadTextAt43668Len22()) = groupRows(cnt)(10).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt8076Len22()) = groupRows(cnt)(11).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt32724Len36()) = calculatefinaltotal
                                            QuestionRow(StringTable.ReadTextAt998Len22()) = groupRows(cnt)(11).ToString.Trim
                                            TempTable.Rows.Add(QuestionRow)
                                            childlevelcandidatequestionsids = childlevelcandidatequestionsids + 1
                                        Next
                                        ' Rows past the group are copied with a different fixed
                                        ' value in column 9 and a total of 0. If questionCount is
                                        ' not greater than attemptCount, the loop runs no passes.
                                        ' With attemptCount 2 and questionCount 5, rows 2, 3 and 4
                                        ' are copied here.
                                        For itil = attemptCount To questionCount - 1
                                            QuestionRow = TempTable.NewRow
                                            QuestionRow(StringTable.ReadTextAt27176Len8()) = groupRows(itil)(0).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt8464Len6()) = groupRows(itil)(1).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt47274Len14()) = groupRows(itil)(2).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt47152Len24()) = groupRows(itil)(3).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt19266Len20()) = groupRows(itil)(4).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt1352Len22()) = groupRows(itil)(5).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt30532Len16()) = groupRows(itil)(6).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt18750Len30()) = groupRows(itil)(7).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt18184Len20()) = groupRows(itil)(8).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt18Len2()
                                            QuestionRow(StringTable.ReadTextAt43668Len22()) = groupRows(itil)(10).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt8076Len22()) = groupRows(itil)(11).ToString.Trim
                                            QuestionRow(StringTable.ReadTextAt32724Len36()) = 0
                                            QuestionRow(StringTable.ReadTextAt998Len22()) = groupRows(itil)(11).ToString.Trim
                                            TempTable.Rows.Add(QuestionRow)
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Next
        End If


        ' Third step: copies TempTable into ChoicesTable. Siblings is emptied first so that ids
        ' recorded by a previous rebuild do not hide rows now. ChoicesTable and ScoresTable are
        ' cloned from TempTable, so they carry its total and parent columns.
        Siblings.Clear()
        CreateChoicesTable()
        CreateScoresTable()

        For itil = 0 To TempTable.Rows.Count - 1
            Dim rowId As String = TempTable.Rows(itil)(StringTable.ReadTextAt19266Len20()).ToString
            ' A row is skipped when its column 4 id is already in Siblings. An id enters Siblings
            ' only when it differs from the row's parent, so such an id is copied once: two
            ' TempTable rows with id X and parent P give one ChoicesTable row. Rows whose id
            ' equals their parent never enter Siblings, and each of them is copied.
            If Siblings.Contains(rowId) Then
            Else
                ' Rows whose column 5 holds the fixed text tested here are neither copied into
                ' ChoicesTable nor added to Siblings.
                If Not TempTable.Rows(itil)(StringTable.ReadTextAt1352Len22()).ToString = StringTable.ReadTextAt18Len2() Then
                    If Not TempTable.Rows(itil)(StringTable.ReadTextAt19266Len20()).ToString.Trim = TempTable.Rows(itil)(StringTable.ReadTextAt998Len22()).ToString.Trim Then
                        Siblings.Add(TempTable.Rows(itil)(StringTable.ReadTextAt19266Len20()).ToString)
                    End If
                    AnswerRow = ChoicesTable.NewRow
                    AnswerRow(StringTable.ReadTextAt27176Len8()) = TempTable.Rows(itil)(StringTable.ReadTextAt27176Len8()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt8464Len6()) = TempTable.Rows(itil)(StringTable.ReadTextAt8464Len6()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt47274Len14()) = TempTable.Rows(itil)(StringTable.ReadTextAt47274Len14()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt47152Len24()) = TempTable.Rows(itil)(StringTable.ReadTextAt47152Len24()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt19266Len20()) = TempTable.Rows(itil)(StringTable.ReadTextAt19266Len20()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt1352Len22()) = TempTable.Rows(itil)(StringTable.ReadTextAt1352Len22()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt30532Len16()) = TempTable.Rows(itil)(StringTable.ReadTextAt30532Len16()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt18750Len30()) = TempTable.Rows(itil)(StringTable.ReadTextAt18750Len30()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt18184Len20()) = TempTable.Rows(itil)(StringTable.ReadTextAt18184Len20()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt7150Len12()) = TempTable.Rows(itil)(StringTable.ReadTextAt7150Len12()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt43668Len22()) = TempTable.Rows(itil)(StringTable.ReadTextAt43668Len22()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt8076Len22()) = TempTable.Rows(itil)(StringTable.ReadTextAt8076Len22()).ToString.Trim

                    ' The total travels as trimmed text and is converted back to a number by
                    ' ChoicesTable's Double total column.
                    AnswerRow(StringTable.ReadTextAt32724Len36()) = TempTable.Rows(itil)(StringTable.ReadTextAt32724Len36()).ToString.Trim
                    AnswerRow(StringTable.ReadTextAt998Len22()) = TempTable.Rows(itil)(StringTable.ReadTextAt998Len22()).ToString.Trim


                    ChoicesTable.Rows.Add(AnswerRow)
                End If

            End If

        Next
        ' Created here, empty, before the score pass uses it as scratch space for per-result
        ' totals.
        CreateGradesTable()


        ' Third pass: builds ScoresTable. Marker template rows are totalled straight from
        ' ReportTable. Rows that meet the second pass's length test are totalled from their
        ' ChoicesTable rows, or are rebuilt from ReportTable when the number of those rows does
        ' not match ReportCode. Other template rows add nothing.
        If _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
            For AnswerCount = 0 To _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count - 1
                Dim prefixText As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(11).ToString
                Dim prefixParts As String() = prefixText.Split("@")
                parentsection = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.DecodeStringAt5264Length36()).ToString
                If prefixParts(0).Contains(StringTable.DecodeStringAt13724Length4()) = True Then
                    ' Marker rows run another procedure with parentsection as the parameter. They
                    ' read ReportTable only, and the section's ChoicesTable rows play no part.
                    _valuation.OpenConnection()
                    _command.Parameters.Clear()
                    _command.CommandType = CommandType.StoredProcedure
                    _command.CommandText = StringTable.DecodeStringAt4210Length26()
                    _command.Parameters.AddWithValue(StringTable.DecodeStringAt9914Length36(), parentsection)
                    _adapter.SelectCommand = _command
                    _command.Connection = _valuation.sqlcon
                    _valuation.CloseConnection()
                    If _dataSet.Tables.Contains(StringTable.DecodeStringAt2344Length34()) Then
                        _dataSet.Tables(StringTable.DecodeStringAt2344Length34()).Clear()
                    End If
                    _adapter.Fill(_dataSet, StringTable.DecodeStringAt2344Length34())

                    ' The row count of the result picks the case. More than one row gives a
                    ' ScoresTable row for each result row that has matches. Exactly one row gives
                    ' a single ScoresTable row for the whole section. No rows adds nothing.
                    If _dataSet.Tables(StringTable.DecodeStringAt2344Length34()).Rows.Count > 1 Then
                        For alkm = 0 To _dataSet.Tables(StringTable.DecodeStringAt2344Length34()).Rows.Count - 1
                            ' A Dim inside a VB loop with no initialiser keeps its value from the
                            ' previous pass, so partTotal and partPass are set to 0 explicitly.
                            ' Without this, each total would continue from the last result row.
                            Dim partTotal As Double
                            Dim partPass As Integer
                            partTotal = 0
                            partPass = 0
                            ' The filter joins parentsection, a fixed joining text and the result
                            ' row's column 0 between the usual opening and closing filter text, so
                            ' the matched ReportTable rows depend on both values.
                            Dim temp(4) As String
                            temp(0) = StringTable.ReadTextAt19266Len24()
                            temp(1) = parentsection
                            temp(2) = StringTable.DecodeStringAt1670Length36()
                            temp(3) = _dataSet.Tables(StringTable.DecodeStringAt2344Length34()).Rows(alkm)(0).ToString
                            temp(4) = StringTable.ReadTextAt784Len2()

                            Dim sectionids4 As String = String.Concat(temp)
                            Dim reportRows As DataRow()
                            reportRows = ReportTable.Select(sectionids4, StringTable.ReadTextAt18750Len40())

                            If Not reportRows.Length = 0 Then
                                For aclck = 0 To reportRows.Length - 1
                                    For gck = 0 To reportRows.Length - 1
                                        If partPass = 0 Then
                                            ' This is the same once-only sum as the group total:
                                            ' with marks of 2, 3 and 5, partTotal ends at 10, not 30.
                                            ' The mark text converts implicitly, so an empty value
                                            ' throws InvalidCastException.
                                            partTotal = partTotal + reportRows(gck)(StringTable.ReadTextAt18750Len30()).ToString.Trim
                                        End If
                                    Next
                                    partPass = partPass + 1
                                Next
                                ' Descriptive columns come from the first sorted report row. The
                                ' id, column 11 and the parent are all set to parentsection, so
                                ' several ScoresTable rows can share one id.
                                PageRow = ScoresTable.NewRow
                                PageRow(StringTable.ReadTextAt27176Len8()) = reportRows(0)(0).ToString.Trim
                                PageRow(StringTable.ReadTextAt8464Len6()) = reportRows(0)(1).ToString.Trim
                                PageRow(StringTable.ReadTextAt47274Len14()) = reportRows(0)(2).ToString.Trim
                                PageRow(StringTable.ReadTextAt47152Len24()) = reportRows(0)(3).ToString.Trim
                                PageRow(StringTable.ReadTextAt19266Len20()) = parentsection
                                PageRow(StringTable.ReadTextAt1352Len22()) = reportRows(0)(5).ToString.Trim
                                PageRow(StringTable.ReadTextAt30532Len16()) = reportRows(0)(6).ToString.Trim
                                PageRow(StringTable.ReadTextAt18750Len30()) = reportRows(0)(7).ToString.Trim
                                PageRow(StringTable.ReadTextAt18184Len20()) = reportRows(0)(8).ToString.Trim
                                PageRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                                PageRow(StringTable.ReadTextAt43668Len22()) = reportRows(0)(10).ToString.Trim
                                PageRow(StringTable.ReadTextAt8076Len22()) = parentsection
                                PageRow(StringTable.ReadTextAt32724Len36()) = partTotal
                                PageRow(StringTable.ReadTextAt998Len22()) = parentsection
                                ScoresTable.Rows.Add(PageRow)
                            End If
                        Next
                    ElseIf _dataSet.Tables(StringTable.DecodeStringAt2344Length34()).Rows.Count = 1 Then
                        ' With a single result row the filter uses parentsection alone, so every
                        ' ReportTable row of the section is summed into one ScoresTable row. With
                        ' marks 3 and 4, partTotal is 7 however many times the outer loop runs.
                        Dim outerIndex As Integer = 0
                        Dim sectionPass As Integer = 0
                        Dim partTotal As Double = 0
                        sectionids = StringTable.ReadTextAt19266Len24() & parentsection & StringTable.ReadTextAt784Len2()
                        Dim reportRows As DataRow()
                        reportRows = ReportTable.Select(sectionids, StringTable.ReadTextAt18750Len40())

                        If Not reportRows.Length = 0 Then
                            For outerIndex = 0 To reportRows.Length - 1
                                For qwt = 0 To reportRows.Length - 1
                                    If sectionPass = 0 Then
                                        partTotal = partTotal + reportRows(qwt)(StringTable.ReadTextAt18750Len30()).ToString.Trim
                                    End If
                                Next
                                sectionPass = sectionPass + 1
                            Next
                            PageRow = ScoresTable.NewRow
                            PageRow(StringTable.ReadTextAt27176Len8()) = reportRows(0)(0).ToString.Trim
                            PageRow(StringTable.ReadTextAt8464Len6()) = reportRows(0)(1).ToString.Trim
                            PageRow(StringTable.ReadTextAt47274Len14()) = reportRows(0)(2).ToString.Trim
                            PageRow(StringTable.ReadTextAt47152Len24()) = reportRows(0)(3).ToString.Trim
                            PageRow(StringTable.ReadTextAt19266Len20()) = parentsection
                            PageRow(StringTable.ReadTextAt1352Len22()) = reportRows(0)(5).ToString.Trim
                            PageRow(StringTable.ReadTextAt30532Len16()) = reportRows(0)(6).ToString.Trim
                            PageRow(StringTable.ReadTextAt18750Len30()) = reportRows(0)(7).ToString.Trim
                            PageRow(StringTable.ReadTextAt18184Len20()) = reportRows(0)(8).ToString.Trim
                            PageRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                            PageRow(StringTable.ReadTextAt43668Len22()) = reportRows(0)(10).ToString.Trim
                            PageRow(StringTable.ReadTextAt8076Len22()) = parentsection
                            PageRow(StringTable.ReadTextAt32724Len36()) = partTotal
                            PageRow(StringTable.ReadTextAt998Len22()) = parentsection
                            ScoresTable.Rows.Add(PageRow)
                        End If

                    End If
                ElseIf prefixParts(0).Length > 4 AndAlso prefixParts(1).Length <= 4 Then

                    ' Tests the same length condition as the second pass, so this branch covers
                    ' exactly the template rows that pass expanded into TempTable.
                    Dim choicePass As Integer
                    Dim choiceTotal As Double
                    Dim totalRows As DataRow()
                    choicePass = 0
                    choiceTotal = 0

                    ' ReportCode is read from the column the second pass used for attemptCount,
                    ' and totalquestions from its questionCount column. ReportCode is then the
                    ' number of ChoicesTable totals the next test requires.
                    ReportCode = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.ReadTextAt6050Len6()).ToString
                    totalquestions = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.ReadTextAt40634Len28()).ToString
                    parentsection = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.DecodeStringAt5264Length36()).ToString
                    ' Taken from another template column and written as column 11 of the
                    ' ScoresTable row added by the equal-count case and by the several-result case
                    ' below.
                    Dim parentKey As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.DecodeStringAt6024Length26()).ToString
                    rowFilter = StringTable.DecodeStringAt998Length26() & parentsection & StringTable.ReadTextAt784Len2()
                    ' ChoicesTable rows for parentsection are fetched sorted by a fixed sort
                    ' expression, so the first ReportCode rows after sorting are the ones summed.
                    totalRows = ChoicesTable.Select(rowFilter, StringTable.DecodeStringAt32724Length46())

                    ' The first case needs the number of matching ChoicesTable rows to equal
                    ' ReportCode, for example ReportCode 3 with three rows. An empty result fails
                    ' both this test and the next one, so nothing is added for that template row.
                    If Not totalRows.Length = 0 And ReportCode = totalRows.Length Then
                        ' CInt(CDbl(ReportCode) - 1) turns a ReportCode of "3" into the bound 2,
                        ' so indexes 0 to 2 are read, and a ReportCode of 0 runs no pass. Only the
                        ' first outer pass adds, so totals of 4, 5 and 6 give choiceTotal = 15.
                        For ii = 0 To CInt(CDbl(ReportCode) - 1)
                            For jj = 0 To CInt(CDbl(ReportCode) - 1)
                                If choicePass = 0 Then
                                    choiceTotal = choiceTotal + totalRows(jj)(StringTable.ReadTextAt32724Len36()).ToString.Trim
                                End If

                            Next
                            choicePass = choicePass + 1
                        Next
                        PageRow = ScoresTable.NewRow
                        PageRow(StringTable.ReadTextAt27176Len8()) = totalRows(0)(0).ToString.Trim
                        PageRow(StringTable.ReadTextAt8464Len6()) = totalRows(0)(1).ToString.Trim
                        PageRow(StringTable.ReadTextAt47274Len14()) = totalRows(0)(2).ToString.Trim
                        PageRow(StringTable.ReadTextAt47152Len24()) = totalRows(0)(3).ToString.Trim
                        PageRow(StringTable.ReadTextAt19266Len20()) = parentsection
                        PageRow(StringTable.ReadTextAt1352Len22()) = totalRows(0)(5).ToString.Trim
                        PageRow(StringTable.ReadTextAt30532Len16()) = totalRows(0)(6).ToString.Trim
                        PageRow(StringTable.ReadTextAt18750Len30()) = totalRows(0)(7).ToString.Trim
                        PageRow(StringTable.ReadTextAt18184Len20()) = totalRows(0)(8).ToString.Trim
                        PageRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                        PageRow(StringTable.ReadTextAt43668Len22()) = totalRows(0)(10).ToString.Trim
                        ' This column gets the template row's parentKey value, whereas the marker branch
                        ' writes parentsection here.
                        PageRow(StringTable.ReadTextAt8076Len22()) = parentKey
                        PageRow(StringTable.ReadTextAt32724Len36()) = choiceTotal
                        PageRow(StringTable.ReadTextAt998Len22()) = totalRows(0)(11).ToString.Trim

                        ScoresTable.Rows.Add(PageRow)
                    ElseIf Not totalRows.Length = 0 And Not ReportCode = totalRows.Length Then
                        ' When the counts differ, GradesTable is emptied and refilled for this
                        ' section only, so the Select below sees just the totals written for the
                        ' current template row.
                        If Not GradesTable.Rows.Count = 0 Then
                            GradesTable.Rows.Clear()
                        End If
                        ' Runs the same procedure and parameter as the marker branch but fills a
                        ' result table with another name, leaving that branch's result table
                        ' untouched.
                        _valuation.OpenConnection()
                        _command.Parameters.Clear()
                        _command.CommandType = CommandType.StoredProcedure
                        _command.CommandText = StringTable.DecodeStringAt4210Length26()
                        _command.Parameters.AddWithValue(StringTable.DecodeStringAt9914Length36(), parentsection)
                        _adapter.SelectCommand = _command
                        _command.Connection = _valuation.sqlcon
                        _valuation.CloseConnection()
                        If _dataSet.Tables.Contains(StringTable.DecodeStringAt89392Length36()) Then
                            _dataSet.Tables(StringTable.DecodeStringAt89392Length36()).Clear()
                        End If
                        _adapter.Fill(_dataSet, StringTable.DecodeStringAt89392Length36())

                        ' Uses the same row-count split as the marker branch. Several result rows
                        ' give one GradesTable row each and then one summed ScoresTable row. One
                        ' result row gives a single ScoresTable row directly. No rows adds
                        ' nothing.
                        If _dataSet.Tables(StringTable.DecodeStringAt89392Length36()).Rows.Count > 1 Then
                            For alkm = 0 To _dataSet.Tables(StringTable.DecodeStringAt89392Length36()).Rows.Count - 1
                                Dim partTotal As Double
                                Dim partPass As Integer
                                partTotal = 0
                                partPass = 0
                                Dim temp(4) As String
                                temp(0) = StringTable.ReadTextAt19266Len24()
                                temp(1) = parentsection
                                temp(2) = StringTable.DecodeStringAt1670Length36()
                                temp(3) = _dataSet.Tables(StringTable.DecodeStringAt89392Length36()).Rows(alkm)(0).ToString
                                temp(4) = StringTable.ReadTextAt784Len2()

                                Dim sectionids4 As String = String.Concat(temp)
                                Dim reportRows As DataRow()
                                reportRows = ReportTable.Select(sectionids4, StringTable.ReadTextAt18750Len40())
                                If Not reportRows.Length = 0 Then
                                    For aclck = 0 To reportRows.Length - 1
                                        For gck = 0 To reportRows.Length - 1
                                            If partPass = 0 Then
                                                partTotal = partTotal + reportRows(gck)(StringTable.ReadTextAt18750Len30()).ToString.Trim
                                            End If
                                        Next
                                        partPass = partPass + 1
                                    Next
                                    ' Unlike the marker branch, each per-result total goes to
                                    ' GradesTable with column 11 kept from the report row. Only
                                    ' the summed figure reaches ScoresTable.
                                    TotalRow = GradesTable.NewRow
                                    TotalRow(StringTable.ReadTextAt27176Len8()) = reportRows(0)(0).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt8464Len6()) = reportRows(0)(1).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt47274Len14()) = reportRows(0)(2).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt47152Len24()) = reportRows(0)(3).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt19266Len20()) = parentsection
                                    TotalRow(StringTable.ReadTextAt1352Len22()) = reportRows(0)(5).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt30532Len16()) = reportRows(0)(6).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt18750Len30()) = reportRows(0)(7).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt18184Len20()) = reportRows(0)(8).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                                    TotalRow(StringTable.ReadTextAt43668Len22()) = reportRows(0)(10).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt8076Len22()) = reportRows(0)(11).ToString.Trim
                                    TotalRow(StringTable.ReadTextAt32724Len36()) = partTotal
                                    TotalRow(StringTable.ReadTextAt998Len22()) = parentsection
                                    GradesTable.Rows.Add(TotalRow)
                                End If
                            Next
                            sectionids = StringTable.DecodeStringAt998Length26() & parentsection & StringTable.ReadTextAt784Len2()
                            ' Reads back the sub-part totals just written. foundRows must hold at least
                            ' ReportCode rows, or the sum below throws IndexOutOfRangeException.
                            foundRows = GradesTable.Select(sectionids, StringTable.DecodeStringAt32724Length46())
                            If Not foundRows.Length = 0 Then
                                Dim gradePass As Integer
                                Dim gradeTotal As Double
                                gradePass = 0
                                gradeTotal = 0
                                ' Sums the first ReportCode sub-part totals once. With ReportCode
                                ' 2 and totals of 8 and 7, gradeTotal is 15.
                                For ii = 0 To CInt(CDbl(ReportCode) - 1)
                                    For jj = 0 To CInt(CDbl(ReportCode) - 1)
                                        If gradePass = 0 Then
                                            gradeTotal = gradeTotal + foundRows(jj)(StringTable.ReadTextAt32724Len36()).ToString.Trim
                                        End If
                                    Next
                                    gradePass = gradePass + 1
                                Next
                                PageRow = ScoresTable.NewRow
                                PageRow(StringTable.ReadTextAt27176Len8()) = foundRows(0)(0).ToString.Trim
                                PageRow(StringTable.ReadTextAt8464Len6()) = foundRows(0)(1).ToString.Trim
                                PageRow(StringTable.ReadTextAt47274Len14()) = foundRows(0)(2).ToString.Trim
                                PageRow(StringTable.ReadTextAt47152Len24()) = foundRows(0)(3).ToString.Trim
                                PageRow(StringTable.ReadTextAt19266Len20()) = parentsection
                                PageRow(StringTable.ReadTextAt1352Len22()) = foundRows(0)(5).ToString.Trim
                                PageRow(StringTable.ReadTextAt30532Len16()) = foundRows(0)(6).ToString.Trim
                                PageRow(StringTable.ReadTextAt18750Len30()) = foundRows(0)(7).ToString.Trim
                                PageRow(StringTable.ReadTextAt18184Len20()) = foundRows(0)(8).ToString.Trim
                                PageRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                                PageRow(StringTable.ReadTextAt43668Len22()) = foundRows(0)(10).ToString.Trim
                                PageRow(StringTable.ReadTextAt8076Len22()) = parentKey
                                PageRow(StringTable.ReadTextAt32724Len36()) = gradeTotal
                                PageRow(StringTable.ReadTextAt998Len22()) = foundRows(0)(11).ToString.Trim
                                ScoresTable.Rows.Add(PageRow)
                            End If
                        ElseIf _dataSet.Tables(StringTable.DecodeStringAt89392Length36()).Rows.Count = 1 Then

                            ' With a single result row the whole section is summed from
                            ' ReportTable, as in the marker branch. Here column 11 keeps the first
                            ' report row's value instead of parentsection.
                            Dim reportRows As DataRow()
                            Dim outerIndex As Integer
                            Dim sectionTotal As Double
                            Dim sectionPass As Integer
                            outerIndex = 0
                            sectionPass = 0
                            sectionTotal = 0

                            rowFilter = StringTable.ReadTextAt19266Len24() & parentsection & StringTable.ReadTextAt784Len2()
                            reportRows = ReportTable.Select(rowFilter, StringTable.ReadTextAt18750Len40())
                            If Not reportRows.Length = 0 Then
                                For outerIndex = 0 To reportRows.Length - 1
                                    For gck = 0 To reportRows.Length - 1
                                        If sectionPass = 0 Then
                                            sectionTotal = sectionTotal + reportRows(gck)(StringTable.ReadTextAt18750Len30()).ToString.Trim
                                        End If
                                    Next
                                    sectionPass = sectionPass + 1
                                Next
                                PageRow = ScoresTable.NewRow
                                PageRow(StringTable.ReadTextAt27176Len8()) = reportRows(0)(0).ToString.Trim
                                PageRow(StringTable.ReadTextAt8464Len6()) = reportRows(0)(1).ToString.Trim
                                PageRow(StringTable.ReadTextAt47274Len14()) = reportRows(0)(2).ToString.Trim
                                PageRow(StringTable.ReadTextAt47152Len24()) = reportRows(0)(3).ToString.Trim
                                PageRow(StringTable.ReadTextAt19266Len20()) = parentsection
                                PageRow(StringTable.ReadTextAt1352Len22()) = reportRows(0)(5).ToString.Trim
                                PageRow(StringTable.ReadTextAt30532Len16()) = reportRows(0)(6).ToString.Trim
                                PageRow(StringTable.ReadTextAt18750Len30()) = reportRows(0)(7).ToString.Trim
                                PageRow(StringTable.ReadTextAt18184Len20()) = totalRows(0)(8).ToString.Trim
                                PageRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                                PageRow(StringTable.ReadTextAt43668Len22()) = reportRows(0)(10).ToString.Trim
                                PageRow(StringTable.ReadTextAt8076Len22()) = reportRows(0)(11).ToString.Trim
                                PageRow(StringTable.ReadTextAt32724Len36()) = sectionTotal
                                PageRow(StringTable.ReadTextAt998Len22()) = parentsection
                                ScoresTable.Rows.Add(PageRow)
                            End If

                        End If
                    End If

                End If
            Next
        End If
        ' Created only after ScoresTable is complete, because the last pass reads ScoresTable and
        ' writes only here.
        CreateCommentsTable()



        ' Fourth pass: for marker template rows whose value in a further column is 0, the first
        ' ReportCode ScoresTable totals for the section are summed into one CommentsTable row. All
        ' other template rows add nothing.
        If _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
            For AnswerCount = 0 To _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count - 1
                ' Declared inside the loop, so the explicit assignments of 0 reset them for each
                ' template row. VB would otherwise keep the previous row's values.
                Dim grandtotal As Double
                grandtotal = 0
                Dim scorePass As Integer
                scorePass = 0
                Dim prefixText As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(11).ToString
                Dim prefixParts As String() = prefixText.Split("@")
                parentsection = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.DecodeStringAt5264Length36()).ToString
                If prefixParts(0).Contains(StringTable.DecodeStringAt13724Length4()) = True Then
                    ' Comes from the marker row itself and overwrites whatever the third pass left
                    ' in the field.
                    ReportCode = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.ReadTextAt6050Len6()).ToString
                    totalquestions = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.ReadTextAt40634Len28()).ToString
                    parentsection = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.DecodeStringAt5264Length36()).ToString


                    Dim currenttotalquestion As String = _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount)(StringTable.ReadTextAt13990Len10()).ToString
                    ' CDbl turns the text into a number, so '0' passes this test. Non-numeric text
                    ' throws InvalidCastException.
                    If CDbl(currenttotalquestion) = 0 Then
                        ' Uses the same filter opening text that the second pass used on
                        ' ReportTable, now against ScoresTable. With ReportCode 2 and sorted
                        ' totals of 12 and 9, grandtotal is 21. Fewer than ReportCode matches
                        ' throws IndexOutOfRangeException.
                        rowFilter = StringTable.DecodeStringAt8076Length26() & parentsection & StringTable.ReadTextAt784Len2()
                        Dim totalRows As DataRow()
                        totalRows = ScoresTable.Select(rowFilter, StringTable.DecodeStringAt32724Length46())
                        If Not totalRows.Length = 0 Then
                            For ii = 0 To CInt(CDbl(ReportCode) - 1)
                                For jj = 0 To CInt(CDbl(ReportCode) - 1)
                                    If scorePass = 0 Then
                                        grandtotal = grandtotal + totalRows(jj)(StringTable.ReadTextAt32724Len36()).ToString.Trim
                                    End If
                                Next
                                scorePass = scorePass + 1
                            Next
                            MarkRow = CommentsTable.NewRow
                            MarkRow(StringTable.ReadTextAt27176Len8()) = totalRows(0)(0).ToString.Trim
                            MarkRow(StringTable.ReadTextAt8464Len6()) = totalRows(0)(1).ToString.Trim
                            MarkRow(StringTable.ReadTextAt47274Len14()) = totalRows(0)(2).ToString.Trim
                            MarkRow(StringTable.ReadTextAt47152Len24()) = totalRows(0)(3).ToString.Trim
                            MarkRow(StringTable.ReadTextAt19266Len20()) = parentsection
                            MarkRow(StringTable.ReadTextAt1352Len22()) = totalRows(0)(5).ToString.Trim
                            MarkRow(StringTable.ReadTextAt30532Len16()) = totalRows(0)(6).ToString.Trim
                            MarkRow(StringTable.ReadTextAt18750Len30()) = totalRows(0)(7).ToString.Trim
                            MarkRow(StringTable.ReadTextAt18184Len20()) = totalRows(0)(8).ToString.Trim
                            MarkRow(StringTable.ReadTextAt7150Len12()) = StringTable.ReadTextAt62Len2()
                            MarkRow(StringTable.ReadTextAt43668Len22()) = totalRows(0)(10).ToString.Trim
                            ' Takes the superparent field as it stands when the method runs. This
                            ' method reads the field but never assigns it.
                            MarkRow(StringTable.ReadTextAt8076Len22()) = superparent
                            MarkRow(StringTable.ReadTextAt32724Len36()) = grandtotal
                            MarkRow(StringTable.ReadTextAt998Len22()) = totalRows(0)(11).ToString.Trim
                            CommentsTable.Rows.Add(MarkRow)
                        End If
                    End If
                End If
            Next
        End If

        ' Adds every CommentsTable total, so rows of 21 and 15 give 36. The total column is set on
        ' each row as it is added, so CDbl always receives a number here.
        If Not CommentsTable.Rows.Count = 0 Then
            For iiii = 0 To CommentsTable.Rows.Count - 1
                grandfilteredmarks = grandfilteredmarks + CDbl(CommentsTable.Rows(iiii)(StringTable.ReadTextAt32724Len36()))
            Next
        End If

    End Sub

    ''' <summary>
    ''' The report tables of RebuildValuationTables, new and empty on every rebuild. ReportTable has
    ''' the eleven mark columns of MarksTable plus the template prefix; TempTable adds the group
    ''' total and the parent section, and the tables built from it share its layout.
    ''' </summary>
    Private Sub CreateReportTable()
        ' A new DataTable replaces the old reference rather than being cleared. Columns.Add with
        ' only a name creates String columns, so marks are held as text and converted when they
        ' are summed.
        ReportTable = New DataTable()
        For Each columnName As String In New String() {StringTable.ReadTextAt27176Len8(), StringTable.ReadTextAt8464Len6(), StringTable.ReadTextAt47274Len14(), StringTable.ReadTextAt47152Len24(), StringTable.ReadTextAt19266Len20(), StringTable.ReadTextAt1352Len22(), StringTable.ReadTextAt30532Len16(), StringTable.ReadTextAt18750Len30(), StringTable.ReadTextAt18184Len20(), StringTable.ReadTextAt7150Len12(), StringTable.ReadTextAt43668Len22(), StringTable.ReadTextAt8076Len22()}
            ReportTable.Columns.Add(columnName)
        Next
    End Sub

    Private Sub CreateTempTable()
        ' Clone copies ReportTable's twelve columns in order but no rows. Indexes 0 to 11
        ' therefore mean the same in every derived table, and a positional read such as column 11
        ' gives the prefix in each.
        TempTable = ReportTable.Clone()
        ' Totals are summed and sorted, so they are numbers.
        TempTable.Columns.Add(StringTable.ReadTextAt32724Len36(), GetType(Double))
        ' No type is given, so the parent column is text, like the copied columns.
        TempTable.Columns.Add(StringTable.ReadTextAt998Len22())
    End Sub

    Private Sub CreateChoicesTable()
        ' ChoicesTable, ScoresTable, GradesTable and CommentsTable all clone TempTable. Rows can
        ' therefore be copied between them column for column, and the total column stays Double in
        ' each.
        ChoicesTable = TempTable.Clone()
    End Sub

    Private Sub CreateScoresTable()
        ' Clone copies structure only, so a clone made after TempTable has been filled still
        ' starts empty.
        ScoresTable = TempTable.Clone()
    End Sub

    Private Sub CreateGradesTable()
        ' Called after the ChoicesTable copy. The score pass clears this table again for each
        ' mismatched section before refilling it.
        GradesTable = TempTable.Clone()
    End Sub

    Private Sub CreateCommentsTable()
        CommentsTable = TempTable.Clone()
    End Sub

#End Region


End Class
