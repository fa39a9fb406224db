' Drives a three-step choice of exam, then course, then date for the logged-in author, and then
' shows the answer sheets that match that choice in a grid. Each combo box's change handler fills
' the next list from a stored procedure, or resets it to the select placeholder, so data moves
' exam → course → date → grid. The query methods all reuse one command and one adapter, and each
' opens the connection in vData and closes it in Finally. The form also registers itself as an
' application message filter while it is open, so that keyboard and mouse input resets the network
' idle counter.
Imports System.Data.SqlClient
Imports log4net
Imports DVS.CoreBase.Validations
Imports CoreBase.Managers
Imports CoreBase.Types
Imports CoreBase.Forms
Imports App.Resources

Public Class frmEvaluationSummary
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Win32 message IDs for keyboard and mouse input, which PreFilterMessage treats as user
    ''' activity.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100 'Key down
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204
    Private Const WM_MBUTTONDOWN As Integer = &H207
    Private Const WM_XBUTTONDOWN As Integer = &H20B
    Private Const WM_MOUSEWHEEL As Integer = &H20A

    Private ReadOnly Log As ILog = LogManager.GetLogger(SharedConst.ApplicationName)
    Dim sqlcon As New SqlClient.SqlConnection
    ''' <summary>
    ''' Every query method shares this command and adapter; before each use it clears the
    ''' parameters, resets the command type, text and connection, and assigns the command to the
    ''' adapter.
    ''' </summary>
    Dim Sqlcommand As New SqlClient.SqlCommand
    Dim sqladp As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Holds the "ExamNames" and "Coursedateslots" tables across calls, so each is cleared before
    ''' it is refilled.
    ''' </summary>
    Dim sqldtset As New DataSet
    Dim concept As String
    Dim qNo As New QuestionNumber
    Dim vData As Valuation = New Valuation
    ''' <summary>
    ''' Captured from Frmlogin when the form is constructed; FillExam reads Frmlogin.authorid
    ''' directly instead.
    ''' </summary>
    Dim authorId As String = Frmlogin.authorid

    ''' <summary>
    ''' Any input message resets NetworkStatus.intEventcount; returning False lets every message,
    ''' input or not, carry on to its normal handling.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = WM_MOUSEMOVE OrElse m.Msg = WM_KEYDOWN OrElse m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_RBUTTONDOWN OrElse m.Msg = WM_MBUTTONDOWN OrElse m.Msg = WM_XBUTTONDOWN OrElse m.Msg = WM_MOUSEWHEEL Then
            NetworkStatus.intEventcount = 0
        End If
        Return False
    End Function

    Private Sub frmEvaluationSummary_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        ' Paired with RemoveMessageFilter in FormClosed, so the filter stops receiving messages
        ' once the form closes.
        Application.AddMessageFilter(Me)
        Try
            FillExam()
            ' If FillExam failed before binding, the list is empty and SelectedIndex = 0 would
            ' throw, so a placeholder item is added first.
            If cbExams.Items.Count = 0 Then
                cbExams.Items.Add(ValidationSpecial.StrSelect)
            End If
            cbExams.SelectedIndex = 0
            cbExams.SelectedIndex = 0

        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ":AutoEvaluation:frmAutoEvaluation_Load:" & ex.Message)
        End Try

    End Sub

    Private Sub frmEvaluationSummary_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Application.RemoveMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' Inserts a placeholder row at index 0, so real exams start at index 1; this is why the
    ''' handlers test SelectedIndex &gt; 0. For example, 3 exams returned become 4 rows, and index 2
    ''' is the second exam.
    ''' </summary>
    Public Sub FillExam()
        Try
            vData.OpenConnection()
            Sqlcommand.Parameters.Clear()
            Sqlcommand.CommandType = Data.CommandType.StoredProcedure
            Sqlcommand.CommandText = "Proc_GetSetExam"
            Sqlcommand.Parameters.AddWithValue("@author", Frmlogin.authorid)
            sqladp.SelectCommand = Sqlcommand
            Sqlcommand.Connection = vData.sqlcon
            ' Fill appends to an existing table, so without this clear the rows from a previous
            ' load would be listed twice.
            If sqldtset.Tables.Contains("ExamNames") Then
                sqldtset.Tables("ExamNames").Clear()
            End If
            sqladp.Fill(sqldtset, "ExamNames")
            If sqldtset.Tables("ExamNames").Rows.Count <> 0 Then
                ' The placeholder sets only SetExam_Name; its SetExam_Id stays DBNull and is never
                ' sent to a query because index 0 is filtered out.
                Dim examSelectRow As DataRow = sqldtset.Tables("ExamNames").NewRow()
                examSelectRow("SetExam_Name") = ValidationSpecial.StrSelect
                sqldtset.Tables("ExamNames").Rows.InsertAt(examSelectRow, 0)

                cbExams.DataSource = sqldtset.Tables("ExamNames")
                cbExams.DisplayMember = "SetExam_Name"
                cbExams.ValueMember = "SetExam_Id"
            Else

                ' A bound ComboBox does not allow its Items to be changed, so the data source is
                ' detached before the list is cleared.
                cbExams.DataSource = Nothing
                cbExams.Items.Clear()
                cbExams.Items.Add(ValidationSpecial.StrSelect)
            End If

        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ":AutoEvaluation:btnSchedule_Click:" & ex.Message)
        Finally
            ' The connection may never have opened if OpenConnection threw, so it is closed only
            ' when it is open.
            If vData.sqlcon.State = ConnectionState.Open Then
                vData.CloseConnection()
            End If
        End Try

    End Sub

    Private Sub cbExams_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbExams.SelectedIndexChanged
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        ' In offline mode no list is reloaded or reset, and the course list keeps whatever it
        ' held.
        If Frmlogin.isOffline = False Then
            If cbExams.SelectedIndex > 0 Then
                LoadCourses()
            Else
                ddlCourses.DataSource = Nothing
                ddlCourses.Items.Clear()
                ddlCourses.Items.Add(ValidationSpecial.StrSelect)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the courses of the selected exam for this author and role, with the same index-0
    ''' placeholder scheme as FillExam.
    ''' </summary>
    Protected Sub LoadCourses()
        Try
            vData.OpenConnection()
            Sqlcommand.Parameters.Clear()
            Sqlcommand.CommandType = Data.CommandType.StoredProcedure
            Sqlcommand.CommandText = "Proc_getcoursename_Valuation"
            Sqlcommand.Parameters.AddWithValue("@author", authorId)
            ' The caller only reaches this with SelectedIndex > 0, so SelectedValue is a real
            ' SetExam_Id and not the DBNull placeholder.
            Sqlcommand.Parameters.AddWithValue("@examid", cbExams.SelectedValue.ToString.Trim)
            'for role id pass
            Sqlcommand.Parameters.AddWithValue("@roleid", Valuation.strroleid)
            sqladp.SelectCommand = Sqlcommand
            Sqlcommand.Connection = vData.sqlcon
            If sqldtset.Tables.Contains("Coursedateslots") Then
                sqldtset.Tables("Coursedateslots").Clear()
            End If
            sqladp.Fill(sqldtset, "Coursedateslots")
            If sqldtset.Tables("Coursedateslots").Rows.Count <> 0 Then
                Dim courseSelectRow As DataRow = sqldtset.Tables("Coursedateslots").NewRow()
                courseSelectRow("Courses_Name") = ValidationSpecial.StrSelect
                sqldtset.Tables("Coursedateslots").Rows.InsertAt(courseSelectRow, 0)

                ddlCourses.DataSource = sqldtset.Tables("Coursedateslots")
                ddlCourses.DisplayMember = "Courses_Name"
                ddlCourses.ValueMember = "Courses_Id"
            Else
                ' No courses for the exam: the grid is hidden so it does not keep showing results
                ' from a previous exam.
                dgvEvaluationDetails.Visible = False
                ddlCourses.DataSource = Nothing
                ddlCourses.Items.Clear()
                ddlCourses.Items.Add(ValidationSpecial.StrSelect)
            End If

        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ":AutoEvaluation:FillCourses:" & ex.Message)
        Finally
            If vData.sqlcon.State = ConnectionState.Open Then
                vData.CloseConnection()
            End If
        End Try
    End Sub


    Private Sub ddlCourses_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ddlCourses.SelectedIndexChanged
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        If Frmlogin.isOffline = False Then
            If ddlCourses.SelectedIndex > 0 Then
                ' Results in the grid belong to the previous course, so the grid is hidden before
                ' the dates are reloaded.
                dgvEvaluationDetails.Visible = False
                FillDates()
            Else
                ddlDates.DataSource = Nothing
                ddlDates.Items.Clear()
                ddlDates.Items.Add(ValidationSpecial.StrSelect)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the exam and course lists, no placeholder row is inserted, so index 0 is already a
    ''' real date. btnView therefore accepts SelectedIndex &gt;= 0 and uses DataSource to tell a
    ''' loaded list from the placeholder.
    ''' </summary>
    Public Sub FillDates()
        Try
            ' A new DataSet is created on each call, so the dates table never holds rows from an
            ' earlier course.
            Dim dsDate As New DataSet
            vData.OpenWriterConnection()
            Sqlcommand.Parameters.Clear()
            Sqlcommand.CommandType = Data.CommandType.StoredProcedure
            Sqlcommand.CommandText = "Proc_getdates_to_slotids_Valuation"
            Sqlcommand.Parameters.AddWithValue("@author", authorId)
            Sqlcommand.Parameters.AddWithValue("@courseid", ddlCourses.SelectedValue.ToString.Trim)

            Sqlcommand.Parameters.AddWithValue("@roleid", Valuation.strroleid)
            sqladp.SelectCommand = Sqlcommand
            Sqlcommand.Connection = vData.sqlcon
            If dsDate.Tables.Contains("Dates") Then
                dsDate.Tables("Dates").Clear()
            End If
            sqladp.Fill(dsDate, "Dates")
            If dsDate.Tables("Dates").Rows.Count <> 0 Then
                ddlDates.DataSource = dsDate.Tables("Dates")
                ' The date text serves as both the display and the value; btnView passes it to the
                ' query as @Dates.
                ddlDates.DisplayMember = "dates"
                ddlDates.ValueMember = "dates"
            Else
                ' A list holding only the placeholder has no DataSource, which makes btnView
                ' report "Select Date".
                ddlDates.DataSource = Nothing
                ddlDates.Items.Clear()
                ddlDates.Items.Add(ValidationSpecial.StrSelect)
            End If

        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ":AutoEvaluation:FillDates:" & ex.Message)
        Finally
            If vData.sqlcon.State = ConnectionState.Open Then
                vData.CloseConnection()
            End If
        End Try
    End Sub



    Private Sub btnView_Click(sender As System.Object, e As System.EventArgs) Handles btnView.Click
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            My.Forms.frmConnectionFailure.ShowDialog()
        End If
        If Frmlogin.isOffline = False Then
            ' Exam and course must each be past index 0 and a date must come from the loaded
            ' list; the first one missing is the only one reported.
            If cbExams.SelectedIndex > 0 Then
                If ddlCourses.SelectedIndex > 0 Then
                    If ddlDates.DataSource IsNot Nothing AndAlso ddlDates.SelectedIndex >= 0 Then
                        Try
                            Dim Dtsetevaldetails As New DataSet
                            vData.OpenWriterConnection()
                            Sqlcommand.Parameters.Clear()
                            Sqlcommand.CommandType = Data.CommandType.StoredProcedure
                            ' Results go into a table named "ExamNames" in the local DataSet,
                            ' which is separate from the exam list table of the same name in
                            ' sqldtset.
                            Sqlcommand.CommandText = "usp_GetAnswerSheetID_Evaluation"
                            Sqlcommand.Parameters.AddWithValue("@author", authorId)
                            Sqlcommand.Parameters.AddWithValue("@courseid", ddlCourses.SelectedValue.ToString.Trim)
                            Sqlcommand.Parameters.AddWithValue("@Dates", ddlDates.SelectedValue.ToString.Trim)
                            'for role id pass
                            Sqlcommand.Parameters.AddWithValue("@roleid", Valuation.strroleid)
                            sqladp.SelectCommand = Sqlcommand
                            Sqlcommand.Connection = vData.sqlcon
                            If Dtsetevaldetails.Tables.Contains("AnswersheetTable") Then
                                Dtsetevaldetails.Tables("AnswersheetTable").Clear()
                            End If
                            sqladp.Fill(Dtsetevaldetails, "ExamNames")
                            If Dtsetevaldetails.Tables("ExamNames").Rows.Count <> 0 Then
                                ' The grid is shown only when rows came back; otherwise it stays
                                ' hidden by the earlier change handlers.
                                dgvEvaluationDetails.DataSource = Dtsetevaldetails.Tables("ExamNames")
                                dgvEvaluationDetails.Visible = True
                                dgvEvaluationDetails.AutoGenerateColumns = False
                            Else
                                MsgBox("No Records found for this exam and course on particular date", MsgBoxStyle.OkOnly, "DVS")
                                ' Leaving from inside Try still runs Finally, so the connection is
                                ' closed on this path too.
                                Exit Sub
                            End If

                        Catch ex As Exception
                            ' Query failures are only logged; the user gets no message and the
                            ' grid stays as it was.
                            Log.Error(Frmlogin.authorid & ":AutoEvaluation:btnContinue_Click:" & ex.Message)
                        Finally
                            If vData.sqlcon.State = ConnectionState.Open Then
                                vData.CloseConnection()
                            End If
                        End Try
                    Else
                        MessageBox.Show("Select Date", "DVS")

                    End If
                Else
                    MessageBox.Show("Select course", "DVS")

                End If
            Else
                MessageBox.Show("Select Exam", "DVS")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Numbers the row headers 1 to n and skips the last row, which is taken to be the new-row
    ''' placeholder. For example, Rows.Count 5 gives i = 0..3 and headers "1" to "4". The format
    ''' string has no placeholders, so String.Format returns the number text unchanged.
    ''' </summary>
    Public Sub AutoNumberRowsForGridView(ByVal dataGridView As DataGridView)
        If (Not dataGridView Is Nothing) Then
            Dim i As Integer = 0
            While i <= dataGridView.Rows.Count - 2 'No Data Added Row
                dataGridView.Rows(i).HeaderCell.Value = String.Format((i + 1).ToString(), "0")
                i += 1
            End While
        End If
    End Sub
   
    ''' <summary>
    ''' A new date makes the shown results stale, so the grid is hidden until View is pressed again.
    ''' </summary>
    Private Sub ddlDates_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ddlDates.SelectedIndexChanged
        dgvEvaluationDetails.Visible = False
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub
End Class
