' Shows the logged-in evaluator's summary for a chosen exam series. On load, the center and
' exam-series combos are filled. Picking a series while a center is selected runs a stored
' procedure whose three result sets are linked into a three-band hierarchical grid, and a total is
' summed into a label. Every database call reuses one command, adapter and dataset held in fields,
' and opens and closes the Valuation object's connection around itself. While open, the form is
' registered as an application message filter that resets a shared counter on keyboard or mouse
' input, and it unregisters itself when closed.
Imports System.Data.SqlClient
Imports log4net
Public Class FrmSummaryForEvaluator
    Implements IMessageFilter

    ''' <summary>
    ''' Win32 message identifiers for key-down, mouse-move, button-down and wheel input, matched in
    ''' PreFilterMessage.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204
    Private Const WM_MBUTTONDOWN As Integer = &H207
    Private Const WM_XBUTTONDOWN As Integer = &H20B
    Private Const WM_MOUSEWHEEL As Integer = &H20A

    Dim SqlConnection As New SqlConnection
    ''' <summary>
    ''' The command, adapter and dataset are shared by LoadSummary, LoadExamSeries and
    ''' ReloadExamSeries, so each call resets the command's parameters, type, text and connection
    ''' before filling.
    ''' </summary>
    Dim SqlCommand As New SqlCommand
    Dim SqlDataAdapter As New SqlDataAdapter
    ''' <summary>
    ''' Holds both the "qpcode" table that the exam-series combo is bound to and the summary tables,
    ''' so LoadSummary's Tables.Clear also removes "qpcode".
    ''' </summary>
    Dim SQLdatasets As New DataSet
    Dim strUserName As String
    Dim objQPNumFetch As New QuestionNumber
    Dim objOBJValuation As New Valuation
    ''' <summary>
    ''' Captured once when the form instance is created, so later edits to the login box do not
    ''' change the user sent to the procedure.
    ''' </summary>
    Dim varFetchUserID As String = My.Forms.Frmlogin.txtUsername.Text.Trim
    Dim rowIndex As Integer
    Private ReadOnly myLogger As ILog = LogManager.GetLogger(CStr((ChrW(2488) + ChrW(2474) + ChrW(2509) + ChrW(2455) + ChrW(2495) + ChrW(2472) + ChrW(2478) + ChrW(2494) + ChrW(2480) + ChrW(2509) + ChrW(2453) + ChrW(2495) + ChrW(2434) + ChrW(2482))))

    ''' <summary>
    ''' Fetches the user's details for the selected exam series and shows them as three nested
    ''' bands. Top rows link to detail rows by payment_id, and detail rows link to marks rows
    ''' through a second relation. Errors are only logged, and the connection is closed in Finally
    ''' either way.
    ''' </summary>
    Protected Sub LoadSummary()
        Try


            objOBJValuation.OpenConnection()
            ' Clears leftover parameters from the previous call on the shared command so none are
            ' sent twice.
            SqlCommand.Parameters.Clear()
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.CommandText = "USP_FETCH_EVALUATORDETAILS"
            SqlCommand.Parameters.AddWithValue("@UserId", varFetchUserID)
            ' SelectedValue is the examid column, because LoadExamSeries sets it as the combo's
            ' ValueMember.
            SqlCommand.Parameters.AddWithValue("@ExamSeries", ddlexamseries.SelectedValue.ToString.Trim)
            SqlDataAdapter.SelectCommand = SqlCommand
            SqlCommand.Connection = objOBJValuation.sqlcon
            ' On a rerun, the relations and their constraints from the last run must be removed
            ' before the tables can be cleared, because a DataSet refuses to drop a table that a
            ' relation or constraint still refers to.
            If (SQLdatasets.Tables.Contains("evaluator_marks_auditing") = True) Then
                If (SQLdatasets.Relations.Contains("evaluator_marks_auditing") = True) Then
                    SQLdatasets.Relations.Remove("evaluator_marks_auditing")
                End If
                If (SQLdatasets.Relations.Contains("evaluator_marks_auditing_details") = True) Then
                    SQLdatasets.Relations.Remove("evaluator_marks_auditing_details")
                End If
                ' Adding a relation also creates a unique constraint on the parent and a
                ' foreign-key constraint on the child, so these are cleared per table as well.
                For varIndex As Integer = 0 To SQLdatasets.Tables.Count - 1
                    SQLdatasets.Tables(varIndex).Constraints.Clear()
                Next
                SQLdatasets.Relations.Clear()
                SQLdatasets.Tables.Clear()
            End If
            ' Fill names the second and third result sets "evaluator_marks_auditing1" and "2";
            ' the two relations below need them as "evaluator_marks_auditing_details" and
            ' "marks_details", or they throw.
            SqlDataAdapter.Fill(SQLdatasets, "evaluator_marks_auditing")
            ' The other two result sets are renamed and related only when the first one has rows,
            ' which assumes the procedure always returns all three in that case.
            If (SQLdatasets.Tables("evaluator_marks_auditing").Rows.Count <> 0) Then
                SQLdatasets.Tables("evaluator_marks_auditing1").TableName = "evaluator_marks_auditing_details"
                SQLdatasets.Tables("evaluator_marks_auditing2").TableName = "marks_details"
                PBCtl.Visible = True
                GVEvaluatedDetails.DataSource = SQLdatasets.Tables("evaluator_marks_auditing")
                GVEvaluatedDetails.Visible = True
                ' With constraints on by default, this throws if a detail row has a payment_id
                ' that no top row has.
                SQLdatasets.Relations.Add("evaluator_marks_auditing", SQLdatasets.Tables("evaluator_marks_auditing").Columns("payment_id"), SQLdatasets.Tables("evaluator_marks_auditing_details").Columns("payment_id"))
                SQLdatasets.Relations.Add("evaluator_marks_auditing_details", SQLdatasets.Tables("evaluator_marks_auditing_details").Columns("question_number_details_id"), SQLdatasets.Tables("marks_details").Columns(CStr((ChrW(2440) + ChrW(2509) + ChrW(2480) + ChrW(2486) + ChrW(2509) + ChrW(2472) + ChrW(2488) + ChrW(2478) + ChrW(2493) + ChrW(2489) + ChrW(2501)))))
                GVEvaluatedDetails.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand
                ' Bound again after the relations exist so that, in MultiBand view, the grid
                ' builds the child bands from them.
                GVEvaluatedDetails.DataSource = SQLdatasets.Tables("evaluator_marks_auditing")
                GVEvaluatedDetails.DataBind()


                ' Columns are hidden and styled by position, so this depends on each result set
                ' keeping its column order; the block is skipped if the grid did not form exactly
                ' three bands.
                If GVEvaluatedDetails.DisplayLayout.Bands.Count = 3 Then
                    GVEvaluatedDetails.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    GVEvaluatedDetails.DisplayLayout.Bands(0).Columns(2).Hidden = True

                    GVEvaluatedDetails.DisplayLayout.Bands(1).Columns(0).Hidden = True
                    GVEvaluatedDetails.DisplayLayout.Bands(1).Columns(2).Hidden = True

                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(0).Hidden = True
                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(1).Hidden = True

                    ' Clicking these cells selects them instead of entering edit mode.
                    GVEvaluatedDetails.DisplayLayout.Bands(0).Columns(1).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(0).Columns(1).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
                    GVEvaluatedDetails.DisplayLayout.Bands(0).Columns(3).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(0).Columns(3).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText

                    GVEvaluatedDetails.DisplayLayout.Bands(1).Columns(1).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(1).Columns(1).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
                    GVEvaluatedDetails.DisplayLayout.Bands(1).Columns(3).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(1).Columns(3).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText

                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(2).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(2).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(3).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(3).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(4).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                    GVEvaluatedDetails.DisplayLayout.Bands(2).Columns(4).CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
                End If

                GVEvaluatedDetails.Visible = True

                ' The running total lives in the label text and is re-parsed on each pass; for
                ' example, fourth-column values 12 and 30 give "42". A value CInt cannot convert
                ' throws into the Catch and leaves a partial sum.
                lbltotalANS.Text = "0"
                For rowIndex = 0 To SQLdatasets.Tables("evaluator_marks_auditing").Rows.Count - 1
                    lbltotalANS.Text = CInt(lbltotalANS.Text.Trim) + CInt(SQLdatasets.Tables("evaluator_marks_auditing").Rows(rowIndex).ItemArray(3).ToString.Trim)
                Next
            Else
                ' Setting the series index to 0 re-raises its SelectedIndexChanged, which does
                ' nothing at index 0, and the session reset fires ddlsession_SelectedIndexChanged.
                ddlexamseries.SelectedIndex = 0
                ddlsession.SelectedIndex = 0
                PBCtl.Visible = False
                GVEvaluatedDetails.Visible = False
                lbltotalANS.Text = "0"
                System.Windows.Forms.MessageBox.Show("Details not available", "DVS")
            End If
            ' Runs for both branches and styles whatever bands the grid currently has.
            GVEvaluatedDetails.SupportThemes = True
            GVEvaluatedDetails.FlatMode = True
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In Me.GVEvaluatedDetails.DisplayLayout.Bands
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                    col.Header.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
                    col.Header.Appearance.BackColor = System.Drawing.Color.Gray
                    col.Header.Appearance.BackColorDisabled = Color.Orange
                    col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    col.Header.Appearance.ForeColor = System.Drawing.Color.White
                    col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    col.CellAppearance.FontData.Name = CStr((ChrW(2453) + ChrW(2494) + ChrW(2472) + ChrW(2495) + ChrW(2453) + ChrW(2494)))

                Next
            Next
        Catch ex As Exception
            ' Failures are only logged with the login's author id; the user sees no message.
            myLogger.Error(Frmlogin.authorid & " fetchEvaluatorMarksDetails() " & ex.Message)
        Finally
            ' Runs on success and failure alike, so the shared connection is not left open between
            ' calls.
            If (objOBJValuation.sqlcon.State = ConnectionState.Open) Then
                objOBJValuation.CloseConnection()
            End If
        End Try
    End Sub
#Region "Form load event"
    Private Sub FrmSummaryForEvaluator_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' When offline, nothing is loaded and the message filter is never registered.
        If Frmlogin.isOffline = False Then
            Application.AddMessageFilter(Me)
            Try

                loadsession()
                LoadExamSeries()
                ' The session reset fires ddlsession_SelectedIndexChanged, which also sets the
                ' series index to 0, so neither handler loads a summary during form load.
                ddlsession.SelectedIndex = 0
                ddlexamseries.SelectedIndex = 0
            Catch ex As Exception
                myLogger.Error(Frmlogin.authorid & " FrmSummaryForEvaluator_Load() " & ex.Message)
            End Try
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Index 0 is a placeholder and index 1 is the university name; the handlers treat index 0 as
    ''' no center chosen. Any exception is swallowed.
    ''' </summary>
    Private Sub loadsession()
        Try
            ddlsession.Items.Clear()
            ddlsession.Items.Add(Valuation._SelectSession)
            ddlsession.Items.Add(Valuation.strUniversityname)
        Catch ex As Exception

        End Try
    End Sub

#Region "QPCode control events"
    ''' <summary>
    ''' Binds the exam-series combo to the USP_FETCH_EXAMID result, showing examserie and returning
    ''' examid. If there are no rows, the combo falls back to a single placeholder item.
    ''' </summary>
    Protected Sub LoadExamSeries()
        Try
            objOBJValuation.OpenConnection()
            SqlCommand.Parameters.Clear()
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.CommandText = "USP_FETCH_EXAMID"
            SqlDataAdapter.SelectCommand = SqlCommand
            SqlCommand.Connection = objOBJValuation.sqlcon
            ' Existing "qpcode" rows are removed first so the refill does not append to old rows.
            If SQLdatasets.Tables.Contains("qpcode") = True Then
                SQLdatasets.Tables("qpcode").Clear()
            End If
            SqlDataAdapter.Fill(SQLdatasets, "qpcode")
            If SQLdatasets.Tables("qpcode").Rows.Count <> 0 Then
                Me.ddlexamseries.DataSource = SQLdatasets.Tables("qpcode")
                Me.ddlexamseries.DisplayMember = "examserie"
                Me.ddlexamseries.ValueMember = "examid"
            Else
                ' The binding has to be removed before Items can be changed, because a data-bound
                ' ComboBox rejects direct edits to its Items.
                Me.ddlexamseries.DataSource = Nothing
                Me.ddlexamseries.Items.Clear()
                Me.ddlexamseries.Items.Add(Valuation._SelectQuestionPaper)
            End If

        Catch ex As Exception
            myLogger.Error(Frmlogin.authorid & " loadQPCode() " & ex.Message)
        Finally
            If (objOBJValuation.sqlcon.State = ConnectionState.Open) Then
                objOBJValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same steps as LoadExamSeries and differs only in the text it logs on error.
    ''' </summary>
    Protected Sub ReloadExamSeries()
        Try
            objOBJValuation.OpenConnection()
            SqlCommand.Parameters.Clear()
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.CommandText = "USP_FETCH_EXAMID"
            SqlDataAdapter.SelectCommand = SqlCommand
            SqlCommand.Connection = objOBJValuation.sqlcon
            If SQLdatasets.Tables.Contains("qpcode") = True Then
                SQLdatasets.Tables("qpcode").Clear()
            End If
            SqlDataAdapter.Fill(SQLdatasets, "qpcode")
            If SQLdatasets.Tables("qpcode").Rows.Count <> 0 Then
                Me.ddlexamseries.DataSource = SQLdatasets.Tables("qpcode")
                Me.ddlexamseries.DisplayMember = "examserie"
                Me.ddlexamseries.ValueMember = "examid"
            Else
                Me.ddlexamseries.DataSource = Nothing
                Me.ddlexamseries.Items.Clear()
                Me.ddlexamseries.Items.Add(Valuation._SelectQuestionPaper)
            End If

        Catch ex As Exception
            myLogger.Error(Frmlogin.authorid & " loadQPCodeCombo() " & ex.Message)
        Finally
            If (objOBJValuation.sqlcon.State = ConnectionState.Open) Then
                objOBJValuation.CloseConnection()
            End If
        End Try
    End Sub
#End Region

    Private Sub ddlexamseries_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ddlexamseries.SelectedIndexChanged
        If (Frmlogin.isOffline = False) Then
            Me.Cursor = Cursors.WaitCursor
            ' Index 0 counts as no series chosen. If no center is picked, the series is reset to
            ' 0, which re-enters this handler and stops at this check.
            If Me.ddlexamseries.SelectedIndex <> 0 Then
                If ddlsession.SelectedIndex = 0 Then
                    System.Windows.Forms.MessageBox.Show("Please select center", "DVS")
                    Me.ddlexamseries.SelectedIndex = 0
                Else
                    LoadSummary()
                End If

            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ddlsession_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlsession.SelectedIndexChanged
        ' Changing the center hides PBCtl and resets the series, so a new summary needs a series
        ' to be picked again.
        PBCtl.Visible = False
        ddlexamseries.SelectedIndex = 0
    End Sub


    Private Sub lnkReport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkReport.LinkClicked
        If (Frmlogin.isOffline = False) Then

        End If
    End Sub


    ''' <summary>
    ''' Always returns False, so every message still reaches normal dispatch. The filter only resets
    ''' NetworkStatus.intEventcount to 0 on the listed input messages.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_MOUSEMOVE, WM_KEYDOWN, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                App.Resources.NetworkStatus.intEventcount = 0
        End Select
        Return False
    End Function

    Private Sub FrmSummaryForEvaluator_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Unregisters the filter added on load so the application stops routing messages to the
        ' closed form.
        Application.RemoveMessageFilter(Me)
    End Sub

End Class
