' Rebuilds the form's navigation totals from the pages table. For each row returned by a template
' query, it sums amounts per billing cycle into ResultTable and SourceTable. It then asks a stored
' procedure how many source rows belong to the matched group, adds those rows' amounts to the
' shared Total and parks the rest in PendingFilters. Next it re-loads matching MarksTable rows
' stamped with the current author id. Finally it tops Total up with the largest pending amounts
' until the record total the procedure reported is reached. State moves through form fields such
' as the group counts, PendingFilters and Total, not through return values.
Imports System.Data.SqlClient
Imports System.Windows.Forms.MessageBox
Imports DVSComponents.Utils
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports log4net
Imports App.Resources


Partial Public Class FrmValuationNavigation
    Inherits Form
    Implements IMessageFilter


    ''' <summary>
    ''' Shared by every instance of the form and only ever added to in this file. RebuildNavigation
    ''' does not reset it, so repeated rebuilds keep adding onto the previous value.
    ''' </summary>
    Public Shared Total As Double

    ''' <summary>
    ''' Adds one billing cycle and its summed amount to ResultTable, but only when a Select on that
    ''' cycle finds no existing row. The first total written for a cycle therefore wins, and later
    ''' calls for the same cycle are ignored. A failure while adding is logged with the current
    ''' author id instead of being raised.
    ''' </summary>
    Protected Sub AddValuationRow(ByVal billingcycle As String, ByVal totalamount As Decimal)
        Dim drBillingycle As DataRow
        Dim drBillingCyclrs() As DataRow
        drBillingycle = ResultTable.NewRow()
        drBillingycle(StringTable.ReadTextAt8464Len6()) = billingcycle
        drBillingycle(StringTable.ReadTextAt9972Len30()) = totalamount
        ' This lookup runs before the Try, so an error in the filter expression reaches the
        ' caller; only Rows.Add is guarded.
        drBillingCyclrs = ResultTable.Select(StringTable.ReadTextAt41408Len10() & billingcycle & StringTable.ReadTextAt784Len2())
        Try
            If drBillingCyclrs.Length = 0 Then
                ResultTable.Rows.Add(drBillingycle)
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt24732Len28() & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Only PendingFilters, TotalRecordsToBeFiltered1 and ScaleFactor are reset here. The five
    ''' group counts and Total keep their values from earlier calls and earlier passes until a
    ''' stored-procedure row overwrites a count.
    ''' </summary>
    Protected Sub RebuildNavigation()
        Dim amountforaddingtogrid As Decimal
        PendingFilters.Clear()
        TotalRecordsToBeFiltered1 = 0
        GroupMarkRows()
        ScaleFactor = 0
        Dim row1 As DataRow()
        Dim dtvaluation As DataTable
        ' DataTable is a reference type, so dtvaluation and PagesTable name the same table and see
        ' the same rows.
        dtvaluation = PagesTable
        _valuation.OpenConnection()
        ' Opening connection

        _command.Parameters.Clear()
        _command.CommandType = CommandType.Text
        ' Single quotes in the template id are doubled so the value stays inside the quoted
        ' literal of the query text.
        _command.CommandText = StringTable.ReadTextAt56940Len200() & Replace(strTemplateID, "'", "''") & StringTable.ReadTextAt784Len2()
        _adapter.SelectCommand = _command
        _command.Connection = _valuation.sqlcon
        ' The connection is closed again before Fill runs. SqlDataAdapter.Fill opens a closed
        ' connection itself and closes it when done.
        _valuation.CloseConnection()

        Dim pendingIndex As Integer
        Dim remainingCount As Integer

        Dim Columnvalue As Integer


        ' Clearing the existing table before Fill stops rows from an earlier rebuild from being
        ' merged with the new result.
        If _dataSet.Tables.Contains(StringTable.ReadTextAt63392Len30()) Then
            _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Clear()
        End If
        _adapter.Fill(_dataSet, StringTable.ReadTextAt63392Len30())
        If _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
            ' Each template row drives one pass. LoadValuationStatus and CreateResultSchema run at
            ' the start of every pass, before any valuation rows are added.
            For AnswerCount = 0 To _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count - 1
                Dim whereclausepolicyyear As String = StringTable.ReadTextAt19266Len24() & _dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(AnswerCount).Item(0).ToString() & StringTable.ReadTextAt784Len2()
                Dim strasc1 As String = StringTable.ReadTextAt18750Len40()
                Dim strdsc As String = StringTable.ReadTextAt18114Len14()
                Dim rowarray1 As DataRow()
                Dim rowarray2 As DataRow()
                LoadValuationStatus()
                CreateResultSchema()
                rowarray1 = dtvaluation.Select(whereclausepolicyyear)
                ' For every matching page row, the amount is summed over all page rows that share
                ' its cycle key; for example, rows holding 10, 20 and 5.5 give 35.5. If the same
                ' cycle appears again later in rowarray1, the sum is recomputed, but both
                ' AddValuationRow overloads drop it as a duplicate.
                For rowIndex As Integer = 0 To rowarray1.Length - 1
                    Dim cycleKey As String = rowarray1(rowIndex).Item(StringTable.ReadTextAt1682Len20()).ToString()
                    Dim sourceInfo As String = rowarray1(rowIndex).Item(StringTable.ReadTextAt17756Len20()).ToString()
                    Dim cycleRows As DataRow() = dtvaluation.Select(StringTable.ReadTextAt1682Len24() & cycleKey & StringTable.ReadTextAt784Len2())
                    For amountIndex As Integer = 0 To cycleRows.Length - 1
                        amountforaddingtogrid += Convert.ToDecimal(cycleRows(amountIndex).Item(StringTable.ReadTextAt9972Len30()).ToString())
                    Next
                    AddValuationRow(cycleKey, amountforaddingtogrid)
                    AddValuationRow(cycleKey, amountforaddingtogrid, sourceInfo)
                    ' Reset so the next cycle's sum starts from zero.
                    amountforaddingtogrid = 0
                Next
                ' CurrentFilter equal to 1 picks the first sort expression, and any other numeric
                ' value picks the second. CDbl throws if CurrentFilter is not numeric.
                If CDbl(CurrentFilter) = 1 Then
                    rowarray2 = dtvaluation.Select(whereclausepolicyyear, strasc1)
                Else
                    rowarray2 = dtvaluation.Select(whereclausepolicyyear, strdsc)
                End If
                Columnvalue = 0
                ' SourceTable is read in sorted order. Its first row supplies both the
                ' stored-procedure key and the suffix tested below, so SourceTable must hold at
                ' least one row here.
                Dim sourceRows As DataRow() = SourceTable.Select("", StringTable.ReadTextAt16430Len42())
                Dim sourceKey As String = sourceRows(0).Item(2).ToString()
                Dim dsFilter As New DataSet
                Dim cmdFilter As New SqlCommand
                Dim adpFilter As New SqlDataAdapter
                _valuation.OpenConnection()
                cmdFilter.Parameters.Clear()
                cmdFilter.CommandType = CommandType.StoredProcedure
                cmdFilter.CommandText = StringTable.ReadTextAt15314Len54()
                cmdFilter.Parameters.AddWithValue(StringTable.ReadTextAt14398Len20(), sourceKey)
                adpFilter.SelectCommand = cmdFilter
                cmdFilter.Connection = _valuation.sqlcon
                _valuation.CloseConnection()
                If dsFilter.Tables.Contains(StringTable.ReadTextAt13990Len10()) Then
                    dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Clear()
                End If
                adpFilter.Fill(dsFilter, StringTable.ReadTextAt13990Len10())
                ' Only the first row of the procedure result is inspected. Its first column picks
                ' which of the five group counts is set from the second column, and its third
                ' column is added to TotalRecordsToBeFiltered1. A code that matches none of the
                ' five leaves every count and the total unchanged.
                If dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows.Count > 0 Then
                    If dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(0).ToString() = StringTable.ReadTextAt13716Len12() Then
                        FilteredCount = CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(1))
                        TotalRecordsToBeFiltered1 += CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(2))
                    End If
                    If dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(0).ToString() = StringTable.ReadTextAt45894Len12() Then
                        GroupTwoCount = CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(1))
                        TotalRecordsToBeFiltered1 += CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(2))
                    End If
                    If dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(0).ToString() = StringTable.ReadTextAt12802Len12() Then
                        GroupThreeCount = CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(1))
                        TotalRecordsToBeFiltered1 += CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(2))
                    End If
                    If dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(0).ToString() = StringTable.ReadTextAt12652Len12() Then
                        GroupFourCount = CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(1))
                        TotalRecordsToBeFiltered1 += CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(2))
                    End If
                    If dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(0).ToString() = StringTable.ReadTextAt12468Len12() Then
                        GroupFiveCount = CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(1))
                        TotalRecordsToBeFiltered1 += CInt(dsFilter.Tables(StringTable.ReadTextAt13990Len10()).Rows(0).Item(2))
                    End If
                End If
                Dim lastSource As String = sourceRows(0).Item(2).ToString()
                ' The last two characters of the same key sent to the procedure choose the group.
                ' The key therefore needs at least two characters, or Substring throws.
                Dim suffix As String = lastSource.Substring(lastSource.Length - 2, 2)
                ' Rows are split at the group count. With six sorted source rows and a count of 4,
                ' rows 0 to 3 add their amounts to Total and rows 4 and 5 go to PendingFilters. A
                ' count larger than the number of rows throws when indexing.
                If suffix = StringTable.ReadTextAt2000Len4() Then
                    For filterIndex As Integer = 0 To FilteredCount - 1
                        Total += CDbl(sourceRows(filterIndex).Item(1).ToString())
                    Next
                    For filterIndex As Integer = FilteredCount To sourceRows.Length - 1
                        ' CDbl keeps the fraction, as Total does, so 7.5 stays 7.5.
                        PendingFilters.Add(CDbl(sourceRows(filterIndex).Item(1)))
                    Next
                End If
                ' Same split as above, using the second group count; the three blocks that follow
                ' use the third, fourth and fifth counts.
                If suffix = StringTable.ReadTextAt35566Len4() Then
                    For filterIndex As Integer = 0 To GroupTwoCount - 1
                        Total += CDbl(sourceRows(filterIndex).Item(1).ToString())
                    Next
                    For filterIndex As Integer = GroupTwoCount To sourceRows.Length - 1
                        PendingFilters.Add(CDbl(sourceRows(filterIndex).Item(1)))
                    Next
                End If
                If suffix = StringTable.ReadTextAt41194Len4() Then
                    For filterIndex As Integer = 0 To GroupThreeCount - 1
                        Total += CDbl(sourceRows(filterIndex).Item(1).ToString())
                    Next
                    For filterIndex As Integer = GroupThreeCount To sourceRows.Length - 1
                        PendingFilters.Add(CDbl(sourceRows(filterIndex).Item(1)))
                    Next
                End If
                If suffix = StringTable.ReadTextAt62142Len4() Then
                    For filterIndex As Integer = 0 To GroupFourCount - 1
                        Total += CDbl(sourceRows(filterIndex).Item(1).ToString())
                    Next
                    For filterIndex As Integer = GroupFourCount To sourceRows.Length - 1
                        PendingFilters.Add(CDbl(sourceRows(filterIndex).Item(1)))
                    Next
                End If
                If suffix = StringTable.ReadTextAt2018Len4() Then
                    For filterIndex As Integer = 0 To GroupFiveCount - 1
                        Total += CDbl(sourceRows(filterIndex).Item(1).ToString())
                    Next
                    For filterIndex As Integer = GroupFiveCount To sourceRows.Length - 1
                        PendingFilters.Add(CDbl(sourceRows(filterIndex).Item(1)))
                    Next
                End If
                Dim resultRows As DataRow()
                If CDbl(CurrentFilter) = 1 Then
                    resultRows = ResultTable.Select("", StringTable.ReadTextAt12058Len40())
                Else
                    resultRows = ResultTable.Select("", StringTable.ReadTextAt11524Len14())
                End If
                If resultRows.Length <> 0 Then
                End If
            Next

        End If


        Dim c As Integer = 0
        Dim p As Integer = 0
        ' For each selected page row, MarksTable rows whose key matches the page row's second
        ' column are re-loaded with a fixed sixth value and the current author id.
        row1 = dtvaluation.Select(StringTable.ReadTextAt43298Len30())

        For c = 0 To row1.Length - 1
            ' The match key depends on the trimmed length. Exactly two characters are used as they
            ' are, and three or more are cut to the first three, so ABCD becomes ABC. Zero or one
            ' character is used whole, with a different filter prefix.
            If row1(c).Item(1).ToString.Trim.Length > 1 Then
                If row1(c).Item(1).ToString.Trim.Length = 2 Then
                    Dim rowsource As DataRow()

                    rowsource = MarksTable.Select(StringTable.ReadTextAt30646Len40() & row1(c).Item(1).ToString.Trim.Substring(0, 2) & StringTable.ReadTextAt784Len2())

                    For p = 0 To rowsource.Length - 1
                        ' Columns 0 to 4 and 7 to 10 are copied from the matched row, so
                        ' MarksTable needs at least eleven columns. Column 5 gets the fixed text
                        ' and column 6 the author id.
                        Dim ar() As String = {rowsource(p).Item(0).ToString.Trim, rowsource(p).Item(1).ToString.Trim, rowsource(p).Item(2).ToString.Trim(), rowsource(p).Item(3).ToString.Trim(), rowsource(p).Item(4).ToString.Trim(), StringTable.ReadTextAt62Len2(), Frmlogin.authorid, rowsource(p).Item(7).ToString.Trim, rowsource(p).Item(8).ToString.Trim(), rowsource(p).Item(9).ToString.Trim(), rowsource(p).Item(10).ToString.Trim()}
                        MarksTable.AcceptChanges() 'This applies all changes
                        ' With acceptChanges set to True, LoadDataRow updates the row whose
                        ' primary key matches the array and otherwise appends a new row. The
                        ' matches were collected before the loop, so appended rows are not visited
                        ' again.
                        MarksTable.LoadDataRow(ar, True) 'Add required data as an array which represent a row into datatable
                        MarksTable.AcceptChanges()
                    Next

                Else
                    Dim rowsource As DataRow()
                    rowsource = MarksTable.Select(StringTable.ReadTextAt29910Len40() & row1(c).Item(1).ToString.Trim.Substring(0, 3) & StringTable.ReadTextAt784Len2())
                    For p = 0 To rowsource.Length - 1
                        Dim ar() As String = {rowsource(p).Item(0).ToString.Trim, rowsource(p).Item(1).ToString.Trim, rowsource(p).Item(2).ToString.Trim(), rowsource(p).Item(3).ToString.Trim(), rowsource(p).Item(4).ToString.Trim(), StringTable.ReadTextAt62Len2(), Frmlogin.authorid, rowsource(p).Item(7).ToString.Trim, rowsource(p).Item(8).ToString.Trim(), rowsource(p).Item(9).ToString.Trim(), rowsource(p).Item(10).ToString.Trim()}
                        MarksTable.AcceptChanges() 'This applies all changes
                        MarksTable.LoadDataRow(ar, True) 'Add required data as an array which represent a row into datatable
                        MarksTable.AcceptChanges()
                    Next

                End If

            Else
                Dim rowsource As DataRow()
                rowsource = MarksTable.Select(StringTable.ReadTextAt28866Len10() & row1(c).Item(1).ToString.Trim & StringTable.ReadTextAt784Len2())
                For p = 0 To rowsource.Length - 1
                    Dim ar() As String = {rowsource(p).Item(0).ToString.Trim, rowsource(p).Item(1).ToString.Trim, rowsource(p).Item(2).ToString.Trim(), rowsource(p).Item(3).ToString.Trim(), rowsource(p).Item(4).ToString.Trim(), StringTable.ReadTextAt62Len2(), Frmlogin.authorid, rowsource(p).Item(7).ToString.Trim, rowsource(p).Item(8).ToString.Trim(), rowsource(p).Item(9).ToString.Trim(), rowsource(p).Item(10).ToString.Trim()}
                    MarksTable.AcceptChanges() 'This applies all changes
                    MarksTable.LoadDataRow(ar, True) 'Add required data as an array which represent a row into datatable
                    MarksTable.AcceptChanges()
                Next

            End If
        Next

        ' Counts the records the procedure reported beyond those already summed into Total. For
        ' example, a reported total of 10 with group counts 3, 2, 0, 0 and 1 leaves 4, so the four
        ' largest pending amounts are added.
        remainingCount = TotalRecordsToBeFiltered1 - (FilteredCount + GroupTwoCount + GroupThreeCount + GroupFourCount + GroupFiveCount)
        If remainingCount > 0 Then
            For pendingIndex = 0 To remainingCount - 1
                'select detail which are not at total level but for big 5 but with highest amount values

                PendingFilters.Sort()
                ' Sort followed by Reverse orders PendingFilters largest first, and repeating it
                ' on each pass gives the same order. remainingCount must not exceed the number of
                ' pending amounts, or indexing throws.
                PendingFilters.Reverse()

                Total += CDbl(PendingFilters(pendingIndex).ToString)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Writes the cycle, its summed amount and its source info into SourceTable, again skipping a
    ''' cycle that is already present. RebuildNavigation reads this table's first sorted row to
    ''' choose the stored-procedure key and the group suffix.
    ''' </summary>
    Protected Sub AddValuationRow(ByVal billingcycle As String, ByVal totalamount As Decimal, ByVal sourcetypeinfo As String)

        Dim drBillingycle As DataRow
        Dim drBillingCyclrs() As DataRow
        drBillingycle = SourceTable.NewRow()
        drBillingycle(StringTable.ReadTextAt8464Len8()) = billingcycle
        drBillingycle(StringTable.ReadTextAt9972Len32()) = totalamount
        drBillingycle(StringTable.ReadTextAt8814Len20()) = sourcetypeinfo
        drBillingCyclrs = SourceTable.Select(StringTable.ReadTextAt8464Len12() & billingcycle & StringTable.ReadTextAt784Len2())
        Try
            If drBillingCyclrs.Length = 0 Then
                SourceTable.Rows.Add(drBillingycle)
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        End Try


    End Sub


End Class
