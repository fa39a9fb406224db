' Builds a report from imported account rows. BuildDetailRows merges rows of ImportedTable that
' share a code into _resultTable. LoadReport then reads template rows from the database, sums
' amounts per group into the summary and adjustment tables, and adds to the shared Total both a
' leading block of adjustment amounts and the largest of the remaining ones. LoadCalcMode supplies
' the CalcMode that picks sort orders, and a stored procedure supplies the category counts that
' decide how many amounts go straight into Total. The rest handles icon hover text and keyboard
' shortcuts on the first valuation tab, including page navigation and clearing the clipboard.
Imports System.Data.SqlClient
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits Form
    Implements IMessageFilter
    ''' <summary>
    ''' Shared across every instance of the form. LoadReport resets it at the start of each call
    ''' and then adds to it.
    ''' </summary>
    Public Shared Total As Double
    ''' <summary>
    ''' Rebuilds _resultTable in one pass over a sorted copy of ImportedTable. A column-1 code
    ''' longer than two characters is matched on its first two characters. One match is copied as
    ''' is. Several matches are merged into one row with a running amount, either by the
    ''' two-character code or by each three-character subgroup. Shorter codes are matched whole and
    ''' the first match is copied. Any exception is logged with the user id and stops the build at
    ''' that point.
    ''' </summary>
    Protected Sub BuildDetailRows()
        Try
            Dim Aa As Integer = 0
            Dim TotalCount As Integer = 0
            Dim Checkheadtype As DataView

            'Update Duplicate Account head with cummulative data
            If _resultTable.Rows.Count <> 0 Then
                ' Clearing first makes each call replace the previous result rather than append to
                ' it.
                _resultTable.Rows.Clear()
            End If
            Checkheadtype = New DataView(ImportedTable)
            Checkheadtype.Sort = StringTable.ReadTextAt43668Len22()
            ' Commits pending edits on ImportedTable itself before the sorted copy is taken, so
            ' rows marked deleted are removed at this point.
            Checkheadtype.Table.AcceptChanges()
            ' dvstd1 is a detached copy in sort order, so the index Aa walks rows in that order
            ' and the Select calls below search the copy, not ImportedTable.
            Dim dvstd1 As DataTable = Checkheadtype.ToTable()
            For Aa = 0 To dvstd1.Rows.Count - 1
                If dvstd1.Rows(Aa)(1).ToString.Trim.Length > 2 Then
                    Dim arcc As DataRow() = dvstd1.Select(StringTable.ReadTextAt30646Len40() & dvstd1.Rows(Aa)(1).ToString.Trim.Substring(0, 2) & StringTable.ReadTextAt784Len2())
                    ' Exactly one match means the code has no siblings, so its eleven columns are
                    ' copied trimmed.
                    If arcc.Length = 1 Then
                        _currentRow = _resultTable.NewRow()
                        _currentRow(StringTable.ReadTextAt27176Len8()) = arcc(0)(0).ToString.Trim
                        _currentRow(StringTable.ReadTextAt8464Len6()) = arcc(0)(1).ToString.Trim
                        _currentRow(StringTable.ReadTextAt47274Len14()) = arcc(0)(2).ToString.Trim
                        _currentRow(StringTable.ReadTextAt47152Len24()) = arcc(0)(3).ToString.Trim
                        _currentRow(StringTable.ReadTextAt19266Len20()) = arcc(0)(4).ToString.Trim
                        _currentRow(StringTable.ReadTextAt1352Len22()) = arcc(0)(5).ToString.Trim
                        _currentRow(StringTable.ReadTextAt30532Len16()) = arcc(0)(6).ToString.Trim
                        _currentRow(StringTable.ReadTextAt18750Len30()) = arcc(0)(7).ToString.Trim
                        _currentRow(StringTable.ReadTextAt18184Len20()) = arcc(0)(8).ToString.Trim
                        _currentRow(StringTable.ReadTextAt7150Len12()) = arcc(0)(9).ToString.Trim
                        _currentRow(StringTable.ReadTextAt43668Len22()) = arcc(0)(10).ToString.Trim
                        _resultTable.Rows.Add(_currentRow)

                    Else
                        ' Column 9 of the first match decides how several matches are merged: by
                        ' two-character code here, or by three-character subgroup in the Else
                        ' branch.
                        If arcc(0)(9).ToString.Trim = StringTable.ReadTextAt13946Len2() Then
                            Dim Cshcnt As Integer = 0
                            Dim CashCount As Decimal = 0
                            For Cshcnt = 0 To arcc.Length - 1
                                ' A new row is built on every pass but only the last one is added
                                ' after the loop. The group therefore yields one row whose two
                                ' amount columns hold CashCount, the sum of column 7 over all
                                ' matches, and whose other columns come from the last match.
                                _currentRow = _resultTable.NewRow()
                                ' Adding the cell text to a Decimal converts it implicitly, so
                                ' fractions are kept and non-numeric text throws. The Catch
                                ' then logs it and the remaining rows are not built.
                                CashCount = CashCount + arcc(Cshcnt)(7).ToString.Trim
                                _currentRow(StringTable.ReadTextAt27176Len8()) = arcc(Cshcnt)(0).ToString.Trim
                                _currentRow(StringTable.ReadTextAt8464Len6()) = arcc(Cshcnt)(1).ToString.Trim.Substring(0, 2)
                                _currentRow(StringTable.ReadTextAt47274Len14()) = arcc(Cshcnt)(2).ToString.Trim
                                _currentRow(StringTable.ReadTextAt47152Len24()) = CashCount
                                _currentRow(StringTable.ReadTextAt19266Len20()) = arcc(Cshcnt)(4).ToString.Trim
                                _currentRow(StringTable.ReadTextAt1352Len22()) = arcc(Cshcnt)(5).ToString.Trim
                                _currentRow(StringTable.ReadTextAt30532Len16()) = arcc(Cshcnt)(6).ToString.Trim
                                _currentRow(StringTable.ReadTextAt18750Len30()) = CashCount
                                _currentRow(StringTable.ReadTextAt18184Len20()) = arcc(Cshcnt)(8).ToString.Trim
                                _currentRow(StringTable.ReadTextAt7150Len12()) = arcc(Cshcnt)(9).ToString.Trim
                                _currentRow(StringTable.ReadTextAt43668Len22()) = arcc(Cshcnt)(10).ToString.Trim
                                ' Aa moves once per consumed match. With the decrement after this
                                ' branch and the outer loop's own step, three matches move Aa
                                ' forward by three in total, so the outer loop resumes after the
                                ' group when its rows sit together in sort order.
                                Aa = Aa + 1
                            Next
                            _resultTable.Rows.Add(_currentRow)
                        Else
                            Dim Cshbnk As Integer = 0
                            For Cshbnk = 0 To arcc.Length - 1
                                ' For a row of the two-character group, all rows sharing its first
                                ' three characters are collected, so each three-character subgroup
                                ' becomes one output row.
                                Dim arcc1 As DataRow() = dvstd1.Select(StringTable.ReadTextAt29910Len40() & arcc(Cshbnk)(1).ToString.Trim.Substring(0, 3) & StringTable.ReadTextAt784Len2())
                                Dim bnkcnt1 As Integer = 0
                                ' bnkamt1 is an Integer, so the running sum is made a whole number
                                ' on each assignment; amounts 10.4 and 2.3 give 10 and then 12.
                                Dim bnkamt1 As Integer = 0
                                For bnkcnt1 = 0 To arcc1.Length - 1
                                    _currentRow = _resultTable.NewRow()
                                    bnkamt1 = bnkamt1 + arcc1(bnkcnt1)(7).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt27176Len8()) = arcc1(bnkcnt1)(0).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt8464Len6()) = arcc1(bnkcnt1)(1).ToString.Trim.Substring(0, 3)
                                    _currentRow(StringTable.ReadTextAt47274Len14()) = arcc1(bnkcnt1)(2).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt47152Len24()) = bnkamt1
                                    _currentRow(StringTable.ReadTextAt19266Len20()) = arcc1(bnkcnt1)(4).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt1352Len22()) = arcc1(bnkcnt1)(5).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt30532Len16()) = arcc1(bnkcnt1)(6).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt18750Len30()) = bnkamt1
                                    _currentRow(StringTable.ReadTextAt18184Len20()) = arcc1(bnkcnt1)(8).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt7150Len12()) = arcc1(bnkcnt1)(9).ToString.Trim
                                    _currentRow(StringTable.ReadTextAt43668Len22()) = arcc1(bnkcnt1)(10).ToString.Trim
                                    Aa = Aa + 1
                                Next
                                ' As in the cash branch, only the last row built for the subgroup
                                ' is added, carrying the subgroup's summed amount.
                                _resultTable.Rows.Add(_currentRow)
                                ' Cshbnk is stepped past rows already folded into this subgroup:
                                ' one extra step for a subgroup of more than one match, one step
                                ' every time, plus the For step. From 0 it moves to 3 after a
                                ' two-row subgroup and to 2 after a one-row subgroup.
                                If arcc1.Length > 1 Then
                                    Cshbnk = Cshbnk + 1
                                End If
                                Cshbnk = Cshbnk + 1
                            Next
                        End If
                        ' Offsets the outer loop's own step, since Aa was already advanced once
                        ' per consumed match.
                        Aa = Aa - 1
                    End If
                Else
                    ' Codes of two characters or fewer are matched by the whole trimmed code, and
                    ' the first match is copied unchanged.
                    Dim arcc As DataRow() = dvstd1.Select(StringTable.ReadTextAt28866Len10() & dvstd1.Rows(Aa)(1).ToString.Trim & StringTable.ReadTextAt784Len2())
                    _currentRow = _resultTable.NewRow()
                    _currentRow(StringTable.ReadTextAt27176Len8()) = arcc(0)(0).ToString.Trim
                    _currentRow(StringTable.ReadTextAt8464Len6()) = arcc(0)(1).ToString.Trim
                    _currentRow(StringTable.ReadTextAt47274Len14()) = arcc(0)(2).ToString.Trim
                    _currentRow(StringTable.ReadTextAt47152Len24()) = arcc(0)(3).ToString.Trim
                    _currentRow(StringTable.ReadTextAt19266Len20()) = arcc(0)(4).ToString.Trim
                    _currentRow(StringTable.ReadTextAt1352Len22()) = arcc(0)(5).ToString.Trim
                    _currentRow(StringTable.ReadTextAt30532Len16()) = arcc(0)(6).ToString.Trim
                    _currentRow(StringTable.ReadTextAt18750Len30()) = arcc(0)(7).ToString.Trim
                    _currentRow(StringTable.ReadTextAt18184Len20()) = arcc(0)(8).ToString.Trim
                    _currentRow(StringTable.ReadTextAt7150Len12()) = arcc(0)(9).ToString.Trim
                    _currentRow(StringTable.ReadTextAt43668Len22()) = arcc(0)(10).ToString.Trim
                    _resultTable.Rows.Add(_currentRow)
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt28526Len56() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces _dataTableMain with a new empty table of two columns: a group column, and an amount
    ''' column whose type is resolved by name from the string table.
    ''' </summary>
    Protected Sub CreateSummaryTable()
        Try
            Dim AccGrp As New DataColumn
            _dataTableMain = New DataTable(StringTable.ReadTextAt26990Len22())
            AccGrp = New DataColumn
            AccGrp.ColumnName = StringTable.ReadTextAt8464Len6()
            _dataTableMain.Columns.Add(AccGrp)
            AccGrp = New DataColumn
            AccGrp.ColumnName = StringTable.ReadTextAt9972Len30()
            AccGrp.DataType = System.Type.GetType(StringTable.ReadTextAt6170Len28())
            _dataTableMain.Columns.Add(AccGrp)

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt25612Len42() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a group and its amount to _dataTableMain unless a row for that group is already there.
    ''' A repeated group keeps the first amount it was given.
    ''' </summary>
    Protected Sub AddSummaryRow(ByVal AccGroup As String, ByVal Accamount As Decimal)
        Dim hrw As DataRow
        hrw = _dataTableMain.NewRow
        hrw(StringTable.ReadTextAt8464Len6()) = AccGroup
        hrw(StringTable.ReadTextAt9972Len30()) = Accamount
        ' The duplicate search runs before the Try, so an exception from building the filter or
        ' the row is not caught by this method.
        Dim drSrch() As DataRow = _dataTableMain.Select(StringTable.ReadTextAt41408Len10() & AccGroup & StringTable.ReadTextAt784Len2())
        Try
            If drSrch.Length = 0 Then
                _dataTableMain.Rows.Add(hrw)
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt24732Len28() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes Total and the ranked amounts from scratch. For each template row matching
    ''' strTemplateID it sums group amounts, fills the summary and adjustment tables, reads category
    ''' counts for the first adjustment row's code, and splits the adjustment amounts between Total
    ''' and _amounts. Afterwards it writes matching rows back into ImportedTable and adds the
    ''' largest surplus amounts to Total.
    ''' </summary>
    Protected Sub LoadReport()
        ' Resetting the shared Total, the amounts list and the record target first keeps repeated
        ' calls from accumulating.
        _amounts.Clear()
        Total = 0
        TotalRecordsToBeFiltered1 = 0
        BuildDetailRows()
        _displayedMark = 0.0
        ' filteramt refers to the same table as _resultTable, not a copy, so it sees the rows
        ' BuildDetailRows just built.
        Dim filteramt As DataTable = _resultTable
        Database.OpenConnection()
        _command.Parameters.Clear()
        _command.CommandTimeout = 300
        _command.CommandType = CommandType.Text
        ' Single quotes in strTemplateID are doubled before going into the SQL text, so A'B is
        ' sent as A''B and stays inside the literal.
        _command.CommandText = StringTable.ReadTextAt56940Len200() & Replace(strTemplateID, "'", "''") & StringTable.ReadTextAt784Len2()
        _dataAdapter.SelectCommand = _command
        _command.Connection = Database.sqlcon
        ' Closing before Fill is allowed because DataAdapter.Fill opens a closed connection itself
        ' and closes it again when done.
        Database.CloseConnection()
        ' Clearing the named table first keeps rows from an earlier call out of this one.
        If _dataSet.Tables.Contains(StringTable.ReadTextAt63392Len30()) Then _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Clear()
        _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt63392Len30())
        If _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
            For _rowIndex = 0 To _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count - 1
                Dim subgrpsearch As String = StringTable.ReadTextAt19266Len24() & _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(_rowIndex)(0).ToString & StringTable.ReadTextAt784Len2()
                Dim tranchk1 As String = StringTable.ReadTextAt18750Len40()
                Dim tranchk2 As String = StringTable.ReadTextAt18114Len14()
                ' CalcMode is read again and the summary table recreated for every template row,
                ' so each row's summary starts empty.
                LoadCalcMode()
                CreateSummaryTable()

                Dim ar0 As DataRow() = filteramt.Select(subgrpsearch)
                Dim AccAmt As Decimal

                Dim Aaa1 As Integer = 0
                For Aaa1 = 0 To ar0.Length - 1
                    Dim AccGroup1 As String = ar0(Aaa1)(StringTable.ReadTextAt1682Len20()).ToString
                    Dim AccSubGroup1 As String = ar0(Aaa1)(StringTable.ReadTextAt17756Len20()).ToString

                    ' Every result row of the same group is summed. A group that appears twice in
                    ' ar0 is summed twice, but the two Add methods keep only its first entry.
                    Dim ar02 As DataRow() = filteramt.Select(StringTable.ReadTextAt1682Len24() & AccGroup1 & StringTable.ReadTextAt784Len2())
                    Dim Aaa2 As Integer = 0

                    For Aaa2 = 0 To ar02.Length - 1
                        AccAmt = AccAmt + Convert.ToDecimal(ar02(Aaa2)(StringTable.ReadTextAt9972Len30()).ToString)
                    Next
                    AddSummaryRow(AccGroup1, AccAmt)
                    AddAdjustmentRow(AccGroup1, AccAmt, AccSubGroup1)
                    ' Assigning Nothing to a Decimal sets it to zero, so the next group's sum
                    ' starts at 0.
                    AccAmt = Nothing
                Next


                Dim aracc As DataRow()

                ' CalcMode 1 picks the first sort string and any other value picks the second.
                If CalcMode = 1 Then
                    aracc = filteramt.Select(subgrpsearch, tranchk1)
                Else
                    aracc = filteramt.Select(subgrpsearch, tranchk2)
                End If
                Dim Report As Integer = 0
                Dim ar() As DataRow
                ' Nothing in LoadReport clears _adjustmentTable, so it holds the groups of every
                ' template row so far. It is sorted by a string-table expression, and its first
                ' row's column 2 supplies the code passed to the stored procedure.
                ar = _adjustmentTable.Select("", StringTable.ReadTextAt16430Len42())
                Dim BankCodeSearch As String = ar(0)(2).ToString
                Dim dsChk11 As DataSet = New DataSet
                Dim sqlcmd11 As New SqlClient.SqlCommand
                Dim sqlda11 As New SqlClient.SqlDataAdapter
                Database.OpenConnection()
                sqlcmd11.Parameters.Clear()
                sqlcmd11.CommandType = CommandType.StoredProcedure
                sqlcmd11.CommandText = StringTable.ReadTextAt15314Len54()
                sqlcmd11.Parameters.AddWithValue(StringTable.ReadTextAt14398Len20(), BankCodeSearch)
                sqlda11.SelectCommand = sqlcmd11
                sqlcmd11.Connection = Database.sqlcon
                Database.CloseConnection()
                If dsChk11.Tables.Contains(StringTable.ReadTextAt13990Len10()) Then dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Clear()
                sqlda11.Fill(dsChk11, StringTable.ReadTextAt13990Len10())
                ' Only the first returned row is read. Its column 0 is compared with five category
                ' values; the matching category takes its count from column 1, and column 2 is
                ' added to TotalRecordsToBeFiltered1.
                If dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows.Count > 0 Then
                    If dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(0).ToString = StringTable.ReadTextAt13716Len12() Then
                        CategoryOneCount = dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(1)
                        TotalRecordsToBeFiltered1 = TotalRecordsToBeFiltered1 + CInt(dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(2))
                    End If
                    If dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(0).ToString = StringTable.ReadTextAt45894Len12() Then
                        CategoryTwoCount = dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(1)
                        TotalRecordsToBeFiltered1 = TotalRecordsToBeFiltered1 + CInt(dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(2))
                    End If
                    If dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(0).ToString = StringTable.ReadTextAt12802Len12() Then
                        CategoryThreeCount = dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(1)
                        TotalRecordsToBeFiltered1 = TotalRecordsToBeFiltered1 + CInt(dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(2))
                    End If
                    If dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(0).ToString = StringTable.ReadTextAt12652Len12() Then
                        CategoryFourCount = dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(1)
                        TotalRecordsToBeFiltered1 = TotalRecordsToBeFiltered1 + CInt(dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(2))
                    End If
                    If dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(0).ToString = StringTable.ReadTextAt12468Len12() Then
                        CategoryFiveCount = dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(1)
                        TotalRecordsToBeFiltered1 = TotalRecordsToBeFiltered1 + CInt(dsChk11.Tables(StringTable.ReadTextAt13990Len10()).Rows(0)(2))
                    End If
                End If
                Dim BankCode As String = ar(0)(2).ToString
                ' The last two characters of the code choose the category block below; a code
                ' ABC12 gives 12.
                Dim BankCodefirst As String = BankCode.Substring(BankCode.Length - 2, 2)

                ' The first category-count rows of the sorted adjustment rows go straight into
                ' Total, and each later row's amount is kept in _amounts for ranking. With a count
                ' of 2 and five rows, rows 0 and 1 are added and rows 2 to 4 are kept.
                If BankCodefirst = StringTable.ReadTextAt2000Len4() Then
                    For rowIndex = 0 To CategoryOneCount - 1
                        ' Adding the cell text to the Double Total converts it to a number
                        ' implicitly.
                        Total = Total + ar(rowIndex)(1).ToString
                    Next
                    For rowIndex = CategoryOneCount To ar.Length - 1
                        ' CDbl keeps each amount's fraction for the ranking.
                        _amounts.Add(CDbl(ar(rowIndex)(1)))
                    Next
                End If

                ' The same split is repeated for each other category, each using its own count.
                If BankCodefirst = StringTable.ReadTextAt35566Len4() Then
                    For rowIndex = 0 To CategoryTwoCount - 1
                        Total = Total + ar(rowIndex)(1).ToString
                    Next
                    For rowIndex = CategoryTwoCount To ar.Length - 1
                        _amounts.Add(CDbl(ar(rowIndex)(1)))
                    Next
                End If

                If BankCodefirst = StringTable.ReadTextAt41194Len4() Then
                    For rowIndex = 0 To CategoryThreeCount - 1

                        Total = Total + ar(rowIndex)(1).ToString
                    Next
                    For rowIndex = CategoryThreeCount To ar.Length - 1
                        _amounts.Add(CDbl(ar(rowIndex)(1)))
                    Next
                End If
                If BankCodefirst = StringTable.ReadTextAt62142Len4() Then
                    For rowIndex = 0 To CategoryFourCount - 1

                        Total = Total + ar(rowIndex)(1).ToString
                    Next
                    For rowIndex = CategoryFourCount To ar.Length - 1
                        _amounts.Add(CDbl(ar(rowIndex)(1)))
                    Next
                End If
                If BankCodefirst = StringTable.ReadTextAt2018Len4() Then
                    For rowIndex = 0 To CategoryFiveCount - 1
                        Total = Total + ar(rowIndex)(1).ToString
                    Next
                    For rowIndex = CategoryFiveCount To ar.Length - 1
                        _amounts.Add(CDbl(ar(rowIndex)(1)))
                    Next
                End If
                Dim drSrch1() As DataRow

                If CalcMode = 1 Then
                    drSrch1 = _dataTableMain.Select("", StringTable.ReadTextAt12058Len40())
                Else
                    drSrch1 = _dataTableMain.Select("", StringTable.ReadTextAt11524Len14())
                End If
            Next
        End If
        Dim TotalCount1 As Integer = 0
        Dim Aa1 As Integer = 0
        ' After all template rows, the result rows matching a fixed filter are written back into
        ' ImportedTable. They are looked up by code length the way BuildDetailRows groups them:
        ' exactly two characters, a three-character prefix for longer codes, or the whole code.
        Dim Checkheadtype1 = filteramt.Select(StringTable.ReadTextAt43298Len30())
        For Aa1 = 0 To Checkheadtype1.Length - 1
            If Checkheadtype1(Aa1)(1).ToString.Trim.Length > 1 Then
                If Checkheadtype1(Aa1)(1).ToString.Trim.Length = 2 Then
                    Dim ar0 As DataRow() = ImportedTable.Select(StringTable.ReadTextAt30646Len40() & Checkheadtype1(Aa1)(1).ToString.Trim.Substring(0, 2) & StringTable.ReadTextAt784Len2())
                    Dim Aa2 As Integer = 0
                    For Aa2 = 0 To ar0.Length - 1
                        ' Each matched row is reloaded with column 5 replaced by a string-table
                        ' value and column 6 by the logged-in user's id; its other columns keep
                        ' their trimmed values.
                        Dim x() As String = {ar0(Aa2)(0).ToString.Trim, ar0(Aa2)(1).ToString.Trim, ar0(Aa2)(2).ToString.Trim, ar0(Aa2)(3).ToString.Trim, ar0(Aa2)(4).ToString.Trim, StringTable.ReadTextAt62Len2(), Frmlogin.authorid, ar0(Aa2)(7).ToString.Trim, ar0(Aa2)(8).ToString.Trim, ar0(Aa2)(9).ToString.Trim, ar0(Aa2)(10).ToString.Trim}
                        ImportedTable.AcceptChanges()
                        ' LoadDataRow updates a row whose primary key matches, if the table has
                        ' one, and otherwise adds a row. With True the row is left Unchanged, and
                        ' the surrounding AcceptChanges calls commit any other pending edits as
                        ' well.
                        ImportedTable.LoadDataRow(x, True)
                        ImportedTable.AcceptChanges()
                    Next
                Else
                    Dim ar0 As DataRow() = ImportedTable.Select(StringTable.ReadTextAt29910Len40() & Checkheadtype1(Aa1)(1).ToString.Trim.Substring(0, 3) & StringTable.ReadTextAt784Len2())
                    Dim Aa2 As Integer = 0
                    For Aa2 = 0 To ar0.Length - 1
                        Dim x() As String = {ar0(Aa2)(0).ToString.Trim, ar0(Aa2)(1).ToString.Trim, ar0(Aa2)(2).ToString.Trim, ar0(Aa2)(3).ToString.Trim, ar0(Aa2)(4).ToString.Trim, StringTable.ReadTextAt62Len2(), Frmlogin.authorid, ar0(Aa2)(7).ToString.Trim, ar0(Aa2)(8).ToString.Trim, ar0(Aa2)(9).ToString.Trim, ar0(Aa2)(10).ToString.Trim}
                        ImportedTable.AcceptChanges()
                        ImportedTable.LoadDataRow(x, True)
                        ImportedTable.AcceptChanges()
                    Next
                End If
            Else
                Dim ar0 As DataRow() = ImportedTable.Select(StringTable.ReadTextAt28866Len10() & Checkheadtype1(Aa1)(1).ToString.Trim & StringTable.ReadTextAt784Len2())
                Dim Aa2 As Integer = 0
                For Aa2 = 0 To ar0.Length - 1
                    Dim x() As String = {ar0(Aa2)(0).ToString.Trim, ar0(Aa2)(1).ToString.Trim, ar0(Aa2)(2).ToString.Trim, ar0(Aa2)(3).ToString.Trim, ar0(Aa2)(4).ToString.Trim, StringTable.ReadTextAt62Len2(), Frmlogin.authorid, ar0(Aa2)(7).ToString.Trim, ar0(Aa2)(8).ToString.Trim, ar0(Aa2)(9).ToString.Trim, ar0(Aa2)(10).ToString.Trim}
                    ImportedTable.AcceptChanges()
                    ImportedTable.LoadDataRow(x, True)
                    ImportedTable.AcceptChanges()
                Next
            End If
        Next
        ' Collecamt is how many records remain once the five category counts are taken out. With a
        ' target of 5 and counts summing to 2, the three largest amounts in _amounts are added to
        ' Total.
        Dim Collecamt As Integer = TotalRecordsToBeFiltered1 - (CategoryOneCount + CategoryTwoCount + CategoryThreeCount + CategoryFourCount + CategoryFiveCount)
        If Collecamt > 0 Then

            For rank As Integer = 0 To Collecamt - 1

                ' Sort then Reverse leaves _amounts in descending order, so index rank picks the
                ' rank-th largest amount.
                _amounts.Sort()
                _amounts.Reverse()
                ' Repeating Sort and Reverse on every pass gives the same descending order each
                ' time, so successive ranks read successive positions.
                Total = Total + _amounts(rank).ToString
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the pattern of AddSummaryRow for _adjustmentTable and also records the sub-group.
    ''' The first amount seen for a group is kept and later ones are ignored.
    ''' </summary>
    Protected Sub AddAdjustmentRow(ByVal AccGroup As String, ByVal Accamount As Decimal, ByVal SubGroup As String)
        Dim hrw As DataRow
        hrw = _adjustmentTable.NewRow
        hrw(StringTable.ReadTextAt8464Len8()) = AccGroup
        hrw(StringTable.ReadTextAt9972Len32()) = Accamount
        hrw(StringTable.ReadTextAt8814Len20()) = SubGroup
        Dim drSrch() As DataRow = _adjustmentTable.Select(StringTable.ReadTextAt8464Len12() & AccGroup & StringTable.ReadTextAt784Len2())
        Try
            If drSrch.Length = 0 Then
                _adjustmentTable.Rows.Add(hrw)
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads CalcMode with a scalar query on the shared _command. The connection is opened first
    ''' because ExecuteScalar, unlike Fill, needs an open connection, and parameters are cleared
    ''' because LoadReport reuses the same command.
    ''' </summary>
    Private Sub LoadCalcMode()
        Database.OpenConnection()
        _command.Parameters.Clear()
        _command.CommandTimeout = 300
        _command.CommandType = CommandType.Text
        _command.CommandText = StringTable.ReadTextAt88432Len134()
        _dataAdapter.SelectCommand = _command
        _command.Connection = Database.sqlcon
        CalcMode = _command.ExecuteScalar
        Database.CloseConnection()
    End Sub
    ''' <summary>
    ''' Hovering over each of the three icons shows its help text in lbliconmessage, and leaving the
    ''' icon clears the label.
    ''' </summary>
    Private Sub OnFirstIconEnter(sender As System.Object, e As System.EventArgs)
        lbliconmessage.Text = StringTable.ReadTextAt27540Len54()
    End Sub
    Private Sub OnFirstIconLeave(sender As System.Object, e As System.EventArgs)
        lbliconmessage.Text = ""
    End Sub
    Private Sub OnSecondIconEnter(sender As System.Object, e As System.EventArgs)
        lbliconmessage.Text = StringTable.ReadTextAt58416Len66()
    End Sub
    Private Sub OnSecondIconLeave(sender As System.Object, e As System.EventArgs)
        lbliconmessage.Text = ""
    End Sub
    Private Sub OnThirdIconEnter(sender As System.Object, e As System.EventArgs)
        lbliconmessage.Text = StringTable.ReadTextAt83518Len52()
    End Sub
    Private Sub OnThirdIconLeave(sender As System.Object, e As System.EventArgs)
        lbliconmessage.Text = ""
    End Sub
    ''' <summary>
    ''' Shortcuts act only while the first valuation tab is selected; on other tabs this handler
    ''' does nothing.
    ''' </summary>
    Private Sub HandleShortcutKeys(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If TBValaution.SelectedIndex = 0 Then
            If e.Alt = True And e.KeyCode = Keys.Z Then
                ' Alt+Z rebuilds the page viewers from a property of PageViewer, read late-bound
                ' by name through CallByName and converted to a string.
                BuildPageViewers(CStr(CallByName(PageViewer, StringTable.ReadTextAt10Len8(), CallType.Get)))
            End If
            ' Alt+Q and Alt+A switch TBQuesAns to its first or second tab and give it focus.
            If e.Alt = True And e.KeyCode = Keys.Q Then ' question 
                TBQuesAns.SelectedIndex = 0
                TBQuesAns.Focus()
            End If
            If e.Alt = True And e.KeyCode = Keys.A Then
                TBQuesAns.SelectedIndex = 1
                TBQuesAns.Focus()
            End If
            ' Arrow and page keys navigate only when PBPage holds at least one control.
            If e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Down Then
                If PBPage.Controls.Count <> 0 Then
                    NavigatePage(StringTable.ReadTextAt78Len2())
                End If
            End If
            If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Up Then
                If PBPage.Controls.Count <> 0 Then
                    NavigatePage(StringTable.ReadTextAt74Len2())
                End If
            End If
            If e.Alt = True And e.KeyCode = Keys.S Then '' Save
                Btnaccept.Focus()
                BuildValuationRows()
            End If
            If e.KeyCode = Keys.PrintScreen Then
                My.Computer.Clipboard.Clear()
            End If
            ' The clipboard is cleared on every key handled while this tab is selected, not just
            ' on Print Screen.
            My.Computer.Clipboard.Clear()
        End If
    End Sub
    Public Sub ClearBoard()
        ScreenHelper.ClearClipboard(Me)
    End Sub

    ''' <summary>
    ''' Page Down / Down moves to the next page and Page Up / Up to the previous one, as the page
    ''' buttons do.
    ''' </summary>
    Private Sub NavigatePage(ByVal direction As String)
        ' Any value other than the next-page string goes to the previous page.
        If direction = StringTable.ReadTextAt78Len2() Then
            OnNextPageButton(Me, EventArgs.Empty)
        Else
            OnPreviousPageButton(Me, EventArgs.Empty)
        End If
    End Sub
End Class
