' Builds a Crystal Reports summary for one exam, report type, course and evaluation date, and
' shows it in the form's viewer. Loading the form fills the exam list. Picking an exam loads its
' courses and report types, and picking a course loads its dates. btnView checks that all four are
' chosen, then picks the evaluation report or the summary report. Both report routines ask
' GetVisualSlotNo for a stored procedure name and a report file, run that procedure and bind the
' result to objReport. All queries share one SqlCommand, one adapter and one connection held by
' objval, so each routine clears the parameters and closes the connection in its Finally block.
Imports System.Data.SqlClient
Imports log4net
Imports DVS.AppConfiguration
Imports App.Resources

Public Class FrmSummaryReport
    Implements IMessageFilter

    ''' <summary>
    ''' Windows message codes for keyboard, mouse-move, button and wheel input, checked in
    ''' PreFilterMessage.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = 256
    Private Const WM_MOUSEMOVE As Integer = 512
    Private Const WM_LBUTTONDOWN As Integer = 513
    Private Const WM_RBUTTONDOWN As Integer = 516
    Private Const WM_MBUTTONDOWN As Integer = 519
    Private Const WM_XBUTTONDOWN As Integer = 523
    Private Const WM_MOUSEWHEEL As Integer = 522

    ''' <summary>
    ''' One report document reused for every display; each view loads a report file into it again
    ''' before binding new data.
    ''' </summary>
    Public objReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' The command, adapter and dataset are shared by every load routine, so each routine resets
    ''' the parameters, command text and connection before use.
    ''' </summary>
    Dim sqlcom As New SqlCommand()
    Dim myAdapter As New SqlDataAdapter
    Dim mydataset As New DataSet
    Dim obj As New QuestionNumber
    Dim objval As New Valuation
    ''' <summary>
    ''' The user id is captured once when the form is created; later changes to Frmlogin.authorid do
    ''' not reach the stored-procedure parameters that use userid1.
    ''' </summary>
    Dim userid1 As String = Frmlogin.authorid
    Dim intCount As Integer

    ''' <summary>
    ''' Treats any key press, mouse move, button press or wheel turn in the application as activity
    ''' and resets NetworkStatus.intEventcount to zero. Returning False lets every message continue
    ''' to its normal handler.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_MOUSEMOVE, WM_KEYDOWN, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                NetworkStatus.intEventcount = 0
        End Select
        Return False
    End Function

    Private Sub FrmSummaryReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The filter is registered here and removed in FormClosed; the pair must stay together, or
        ' the application keeps calling this form after it closes.
        Application.AddMessageFilter(Me)
        Try

            Call FillExam()
            ' When FillExam found no rows it leaves no data source, so a single placeholder item
            ' is added, giving index 0 something to select.
            If cbExams.DataSource Is Nothing Then
                cbExams.Items.Add(AppConfiguration.CmbTextAppendAll)
            End If
            ' Index 0 means "nothing chosen" for every combo on this form. If this raises
            ' cbExams_SelectedIndexChanged, that handler takes its reset branch and leaves the
            ' course list holding only the placeholder.
            cbExams.SelectedIndex = 0

            cbExams.SelectedIndex = 0

        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in FrmSummaryReport_Load Function " + ex.Message)
        End Try
    End Sub
    Private Sub FrmSummaryReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Undoes the AddMessageFilter call made in Load.
        Application.RemoveMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' Fills cbReportType with the report categories of the selected exam. It needs
    ''' cbExams.SelectedValue to be set, so it is called only after an exam above index 0 has been
    ''' picked.
    ''' </summary>
    Protected Sub LoadReportTypes()
        Try
            objval.OpenWriterConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = AppConfiguration.UspGetExamReportCategory
            sqlcom.Parameters.AddWithValue("@exam_Id", cbExams.SelectedValue.ToString.Trim())
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            ' SqlDataAdapter.Fill appends to an existing table of the same name, so the old rows
            ' are cleared first; otherwise report types from an earlier exam would remain.
            If mydataset.Tables.Contains(AppConfiguration.TableReportType) Then
                mydataset.Tables(AppConfiguration.TableReportType).Clear()
            End If
            myAdapter.Fill(mydataset, AppConfiguration.TableReportType)
            ' With no rows the combo is unbound and given only the placeholder, so SelectedIndex >
            ' 0 can never pass in btnView.
            If mydataset.Tables(AppConfiguration.TableReportType).Rows.Count <> 0 Then


                cbReportType.DataSource = mydataset.Tables(AppConfiguration.TableReportType)
                cbReportType.DisplayMember = AppConfiguration.ExamReportCategoryName
                cbReportType.ValueMember = AppConfiguration.ExamReportCategory
            Else
                cbReportType.DataSource = Nothing
                cbReportType.Items.Clear()
                cbReportType.Items.Add(AppConfiguration.CmbTextAppendAll)

            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in GetReportType Function " + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills ddlCourses with the subjects the current user may see for the selected exam, filtered
    ''' by user id, exam and role.
    ''' </summary>
    Protected Sub LoadCourses()
        Try
            objval.OpenConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = AppConfiguration.UpsfetchSubjectRel_final
            sqlcom.Parameters.AddWithValue("@VCH_USERID", userid1)
            sqlcom.Parameters.AddWithValue("@exam_Id", cbExams.SelectedValue.ToString.Trim())
            sqlcom.Parameters.AddWithValue("@strroleid", Valuation.strroleid)
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            ' Clearing first keeps courses from an earlier exam out of the list, since Fill would
            ' otherwise add to the table ddlCourses is bound to.
            If mydataset.Tables.Contains(AppConfiguration.TableSubject) Then
                mydataset.Tables(AppConfiguration.TableSubject).Clear()
            End If
            myAdapter.Fill(mydataset, AppConfiguration.TableSubject)
            If mydataset.Tables(AppConfiguration.TableSubject).Rows.Count <> 0 Then


                ddlCourses.DataSource = mydataset.Tables(AppConfiguration.TableSubject)
                ddlCourses.DisplayMember = AppConfiguration.SubjectName
                ddlCourses.ValueMember = AppConfiguration.SubjectId
            Else
                ddlCourses.DataSource = Nothing
                ddlCourses.Items.Clear()
                ddlCourses.Items.Add(AppConfiguration.CmbTextAppendAll)

            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in FillSubject Function " + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A real course (index above 0) loads its dates. Index 0 resets the date list to the
    ''' placeholder. Either way the viewer is cleared and hidden, so a report never stays on screen
    ''' under a changed selection.
    ''' </summary>
    Private Sub ddlCourses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCourses.SelectedIndexChanged

        If ddlCourses.SelectedIndex > 0 Then
            Me.crvreport.ReportSource = Nothing
            crvreport.Hide()
            FillDates(ddlCourses.SelectedValue.ToString())
        Else
            ddlDates.DataSource = Nothing
            ddlDates.Items.Clear()
            ddlDates.Items.Add(AppConfiguration.CmbTextAppendAll)
            Me.crvreport.ReportSource = Nothing
            crvreport.Hide()
        End If

    End Sub
    ''' <summary>
    ''' Loads the evaluation dates for one course, user and role into ddlDates.
    ''' </summary>
    Public Sub FillDates(strCourseID As Object)
        Try
            ' A new dataset is used because the dates table has the same name as the courses table
            ' in mydataset; filling that one would replace the rows ddlCourses is bound to.
            Dim mydataset1 As New DataSet
            objval.OpenConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = AppConfiguration.UspGetEvaluationDateReportNewPan
            sqlcom.Parameters.AddWithValue("@vch_auserid", userid1)
            sqlcom.Parameters.AddWithValue("@intcourseid", strCourseID)
            sqlcom.Parameters.AddWithValue("@strroleid", Valuation.strroleid)
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            If mydataset1.Tables.Contains(AppConfiguration.TableSubject) Then
                mydataset1.Tables(AppConfiguration.TableSubject).Clear()
            End If
            myAdapter.Fill(mydataset1, AppConfiguration.TableSubject)
            If mydataset1.Tables(AppConfiguration.TableSubject).Rows.Count <> 0 Then


                ddlDates.DataSource = mydataset1.Tables(AppConfiguration.TableSubject)
                ' Display and value use the same column, so SelectedValue is the date text as
                ' shown; the report routines pass it as @date.
                ddlDates.DisplayMember = AppConfiguration.ExamDateNamepan
                ddlDates.ValueMember = AppConfiguration.ExamDateNamepan
            Else
                ddlDates.DataSource = Nothing
                ddlDates.Items.Clear()
                ddlDates.Items.Add(AppConfiguration.CmbTextAppendAll)

            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in FillBatch Function " + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the exams for the logged-in user into cbExams. The procedure name, parameter name,
    ''' table name, column names, placeholder and log text all come from StringTable lookups. The
    ''' empty and error paths match the other load routines.
    ''' </summary>
    Public Sub FillExam()
        Try
            objval.OpenConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = CStr(StringTable.StringAt11244Len112())
            sqlcom.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Frmlogin.authorid)
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            If mydataset.Tables.Contains(CStr(StringTable.StringAt58482Len20())) Then
                mydataset.Tables(CStr(StringTable.StringAt58482Len20())).Clear()
            End If
            myAdapter.Fill(mydataset, CStr(StringTable.StringAt58482Len20()))
            If mydataset.Tables(CStr(StringTable.StringAt58482Len20())).Rows.Count <> 0 Then
                cbExams.DataSource = mydataset.Tables(CStr(StringTable.StringAt58482Len20()))
                cbExams.DisplayMember = CStr(StringTable.StringAt40248Len16())
                cbExams.ValueMember = CStr(StringTable.StringAt57442Len28())
            Else
                cbExams.DataSource = Nothing
                cbExams.Items.Clear()
                cbExams.Items.Add(StringTable.ReadTextAt35216Len24())
            End If

        Catch ex As Exception
            log.Error(Frmlogin.authorid + CStr(StringTable.StringAt8280Len26()) + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the report type's settings row and returns two of its fields, a page-set value and
    ''' an end-time value, joined by AppConfiguration.TimeSlotSeparator. Callers split this result
    ''' on '&amp;' and use the first part as a stored procedure name and the second as a report file
    ''' name. For example, a row holding "uspX" and "R.rpt" becomes "uspX&amp;R.rpt" if the
    ''' separator is '&amp;'.
    ''' </summary>
    Private Function GetVisualSlotNo(ByVal strDate As String) As String
        Try

            Dim strVisualSlotNo As String = Nothing
            Dim intViewBorderSetId As String
            Dim nEndexamdate As String

            objval.OpenWriterConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = AppConfiguration.UspGetVisualizerSlotNo
            sqlcom.Parameters.AddWithValue("@VCH_TimeSlotName", cbReportType.Text.Trim())
            sqlcom.Parameters.AddWithValue("@VCH_USERID", userid1)
            sqlcom.Parameters.AddWithValue("@strExamSubjectTypeId", cbReportType.SelectedValue.ToString.Trim())
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            If mydataset.Tables.Contains(AppConfiguration.TableName) Then
                mydataset.Tables(AppConfiguration.TableName).Clear()
            End If
            myAdapter.Fill(mydataset, AppConfiguration.TableName)
            ' Only the first row is read; any further rows returned by the procedure are ignored.
            If mydataset.Tables(AppConfiguration.TableName).Rows.Count <> 0 Then
                intViewBorderSetId = mydataset.Tables(AppConfiguration.TableName).Rows(0)(AppConfiguration.FiledViewPageSetNo).ToString()
                nEndexamdate = mydataset.Tables(AppConfiguration.TableName).Rows(0)(AppConfiguration.FieldExamEndtime).ToString()
            End If
            strVisualSlotNo = intViewBorderSetId & AppConfiguration.TimeSlotSeparator & nEndexamdate
            Return strVisualSlotNo

        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in GetVisualSlotNo Function " + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Shows the summary report. It runs the procedure named by GetVisualSlotNo for the chosen
    ''' course and date, then binds the rows to the report file it named and passes the exam name as
    ''' the "Exam" parameter.
    ''' </summary>
    Protected Sub ShowSummaryReport()
        Try
            Dim strVisualSlotNo As String = GetVisualSlotNo(ConstDVSSummaryReportForStage3).ToString()
            ' Element 0 becomes the command text and element 1 the report file name; a result
            ' without '&' leaves no element 1, and the report load then throws into the Catch
            ' below.
            Dim str_Array() As String = strVisualSlotNo.Split("&"c)
            Dim myds As New DataSet
            objval.OpenWriterConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = str_Array(0).Trim()
            sqlcom.Parameters.AddWithValue("@vch_auserid", userid1)
            sqlcom.Parameters.AddWithValue("@subjectId", ddlCourses.SelectedValue.ToString().Trim())
            sqlcom.Parameters.AddWithValue("@date", ddlDates.SelectedValue.ToString().Trim())
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            If myds.Tables.Contains(AppConfiguration.TableStudent) Then
                myds.Tables(AppConfiguration.TableStudent).Clear()
            End If
            ' Results always land in TableNameEvaluation, and the report is bound to that table.
            myAdapter.Fill(myds, AppConfiguration.TableNameEvaluation)
            ' With no rows nothing is loaded, and the viewer stays hidden as the selection
            ' handlers left it.
            If myds.Tables(AppConfiguration.TableNameEvaluation).Rows.Count <> 0 Then
                ' The report file path is the application base directory plus the report folder
                ' setting plus the file name from the lookup.
                objReport.Load(AppDomain.CurrentDomain.BaseDirectory + AppConfiguration.ROOTSubjectWiseBEReport + str_Array(1).Trim())
                objReport.SetDataSource(myds.Tables(AppConfiguration.TableNameEvaluation))
                ' The viewer's source is cleared before the parameter is set and assigned again
                ' afterwards, so the viewer binds to the report once its parameters are in place.
                Me.crvreport.ReportSource = Nothing
                objReport.SetParameterValue("Exam", cbExams.Text.ToString())
                Me.crvreport.ReportSource = objReport
                crvreport.Show()
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in FillReportForSubjectWiseBE Function " + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same path as ShowSummaryReport, but it also passes the image centre id. It then fills the
    ''' TimeSlot, PagesetNo and ExamDate parameters from the first row that matches
    ''' AppConfiguration.strcheck.
    ''' </summary>
    Protected Sub ShowEvaluationReport()
        Try

            Dim strVisualSlotNo As String = GetVisualSlotNo(ConstDVSSummaryReportForStage2andStage1).ToString()
            Dim str_Array() As String = strVisualSlotNo.Split("&"c)
            Dim myds As New DataSet
            objval.OpenWriterConnection()
            sqlcom.Parameters.Clear()
            sqlcom.CommandTimeout = 300
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.CommandText = str_Array(0).Trim()
            sqlcom.Parameters.AddWithValue("@vch_auserid", userid1)
            sqlcom.Parameters.AddWithValue("@subjectId", ddlCourses.SelectedValue.ToString().Trim())
            sqlcom.Parameters.AddWithValue("@date", ddlDates.SelectedValue.ToString().Trim())
            sqlcom.Parameters.AddWithValue("@strCenterId", AppConfiguration.strStudentImageCenterID)
            myAdapter.SelectCommand = sqlcom
            sqlcom.Connection = objval.sqlcon
            If myds.Tables.Contains(AppConfiguration.TableStudent) Then
                myds.Tables(AppConfiguration.TableStudent).Clear()
            End If
            myAdapter.Fill(myds, AppConfiguration.TableNameEvaluation)
            If myds.Tables(AppConfiguration.TableNameEvaluation).Rows.Count <> 0 Then
                ' DataTable.Select applies the filter expression in strcheck and returns the
                ' matching rows, or an empty array.
                Dim dr() As DataRow = myds.Tables(AppConfiguration.TableNameEvaluation).Select(AppConfiguration.strcheck)
                objReport.Load(AppDomain.CurrentDomain.BaseDirectory + AppConfiguration.ROOTSubjectWiseBEReport + str_Array(1).Trim())
                objReport.SetDataSource(myds.Tables(AppConfiguration.TableNameEvaluation))
                Me.crvreport.ReportSource = Nothing

                objReport.SetParameterValue("Exam", cbExams.Text.ToString())
                If dr.Length <> 0 Then
                    ' Columns are read by position (11, 8 and 12), so the procedure's column order
                    ' must keep these positions. When no row matches, all three parameters are set
                    ' to empty strings so the report still has values for them.
                    objReport.SetParameterValue("TimeSlot", dr(0)(11).ToString().Trim())
                    objReport.SetParameterValue("PagesetNo", dr(0)(8).ToString().Trim())
                    objReport.SetParameterValue("ExamDate", dr(0)(12).ToString().Trim())
                Else
                    objReport.SetParameterValue("TimeSlot", "")
                    objReport.SetParameterValue("PagesetNo", "")
                    objReport.SetParameterValue("ExamDate", "")
                End If

                Me.crvreport.ReportSource = objReport
                crvreport.Show()
            End If


        Catch ex As Exception
            log.Error(Frmlogin.authorid + ":" + " Error in FillReportForSubjectWiseStage2BE Function " + ex.Message)
        Finally
            If objval.sqlcon.State = ConnectionState.Open Then
                objval.CloseConnection()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns to FrmSummaryForEvaluator: the new form is made an MDI child and maximized, and it
    ''' replaces everything in the parent's PBfrm panel, including this form if it is hosted there.
    ''' </summary>
    Private Sub lnkBack_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkBack.LinkClicked
        Dim objForm As New FrmSummaryForEvaluator
        objForm.MdiParent = FrmDVSParentPage
        objForm.WindowState = FormWindowState.Maximized
        FrmDVSParentPage.PBfrm.Controls.Clear()
        FrmDVSParentPage.PBfrm.Controls.Add(objForm)
        objForm.Show()
    End Sub

    ''' <summary>
    ''' Checks the four combos in order (exam, report type, course, date) and shows the message for
    ''' the first one still at index 0.
    ''' </summary>
    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click

        If cbExams.SelectedIndex > 0 Then

            If cbReportType.SelectedIndex > 0 Then

                If ddlCourses.SelectedIndex > 0 Then

                    If ddlDates.SelectedIndex > 0 Then

                        ' Picks the evaluation report only when the exam value equals
                        ' strViewBEReport, the upper-cased role is not the reviewer login, and the
                        ' report type value equals the upper-cased stage-two setting. Otherwise a
                        ' non-reviewer gets the summary report.
                        If cbExams.SelectedValue.ToString.Trim() = Valuation.strViewBEReport And UCase(Valuation.strroleid) <> Valuation.strReviwerlogin And cbReportType.SelectedValue.ToString.Trim() = UCase(AppConfiguration.strStage2) Then
                            ShowEvaluationReport()

                        Else

                            If UCase(Valuation.strroleid) <> Valuation.strReviwerlogin Then
                                ShowSummaryReport()
                            Else
                                ' A reviewer gets the summary report only when
                                ' strAllowReviwerToAllocate equals the allow setting; otherwise
                                ' the message Chkbox_meg21 is shown and no report is produced.
                                If Valuation.strAllowReviwerToAllocate = AppConfiguration.allowreviewerStr Then
                                    ShowSummaryReport()
                                Else
                                    MessageBox.Show(AppConfiguration.Chkbox_meg21)
                                End If
                            End If

                        End If

                    Else
                        MessageBox.Show(AppConfiguration.chkdate)

                    End If
                Else
                    MessageBox.Show(AppConfiguration.chksubject)
                End If
            Else
                MessageBox.Show(AppConfiguration.chkReporttype)
            End If
        Else
            MessageBox.Show(AppConfiguration.chkexam)
        End If

    End Sub

    ''' <summary>
    ''' A real exam loads courses and report types for it; index 0 resets the course list to the
    ''' placeholder. The viewer is hidden in both cases.
    ''' </summary>
    Private Sub cbExams_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbExams.SelectedIndexChanged
        If cbExams.SelectedIndex > 0 Then
            Me.crvreport.ReportSource = Nothing
            crvreport.Hide()
            ' Courses load before report types. If rebinding cbReportType raises its change
            ' handler, that handler resets the new course list to index 0.
            LoadCourses()
            LoadReportTypes()
        Else
            ddlCourses.DataSource = Nothing
            ddlCourses.Items.Clear()
            ddlCourses.Items.Add(AppConfiguration.CmbTextAppendAll)
            Me.crvreport.ReportSource = Nothing
            crvreport.Hide()
        End If
    End Sub

    ''' <summary>
    ''' A new report type sends course and date back to index 0 so they must be chosen again. Both
    ''' lists must hold at least one item, or setting index 0 throws.
    ''' </summary>
    Private Sub cbReportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbReportType.SelectedIndexChanged

        ddlCourses.SelectedIndex = 0
        ddlDates.SelectedIndex = 0
        Me.crvreport.ReportSource = Nothing
        crvreport.Hide()

    End Sub

    ''' <summary>
    ''' Any date change hides the current report until View is pressed again.
    ''' </summary>
    Private Sub ddlDates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlDates.SelectedIndexChanged
        Me.crvreport.ReportSource = Nothing
        crvreport.Hide()
    End Sub
End Class
