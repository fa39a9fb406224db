''' <summary>
''' Lets the examiner take a chosen number of answer scripts of a course. On load, the setting caps
''' the count spinner, and the shared LoadAllocationCourses fills the course list;
''' FrmAutomaticAllocation calls the same method. The allocate button sends the examiner, the
''' selected course id, the role and the count to sp_SelfAllocation on the writer connection, then
''' shows the number the procedure returns. Each database step opens its connection and closes it in
''' Finally, and any failure is logged but not shown to the examiner.
''' </summary>
Public Class FrmAllocation
    '*****************************************************************************************************/
    'FrmAllocation.vb
    'Self-allocation: the examiner takes a number of answer scripts of a course
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    Dim sqlcmd As New SqlClient.SqlCommand
    Private Shared ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("FrmAllocation")

    ''' <summary>
    ''' Fills a course list with the courses open for allocation to the examiner: column 0 of the
    ''' result is the course id, column 1 its name. Also used by FrmAutomaticAllocation.
    ''' </summary>
    Friend Shared Sub LoadAllocationCourses(ByVal ddlCourse As ComboBox)
        ' The method is Shared, so it uses its own Valuation instance and command instead of the
        ' form's fields.
        Dim objCourseValuation As New Valuation
        Dim sqlcmdCourses As New SqlClient.SqlCommand
        Dim sqlda As New SqlClient.SqlDataAdapter
        Dim dtCourses As New DataTable
        Try
            objCourseValuation.OpenConnection()
            sqlcmdCourses.CommandType = CommandType.StoredProcedure
            sqlcmdCourses.CommandText = "sp_GetAllocationCourses"
            sqlcmdCourses.Parameters.AddWithValue("@EDUID", Frmlogin.authorid)
            sqlcmdCourses.Parameters.AddWithValue("@RoleID", Valuation.strroleid)
            sqlcmdCourses.Connection = objCourseValuation.sqlcon
            sqlda.SelectCommand = sqlcmdCourses
            sqlda.Fill(dtCourses)
            ' The source is cleared before the display and value members are rebound to the new
            ' table. If the result has fewer than two columns, the list is left unbound.
            ddlCourse.DataSource = Nothing
            If dtCourses.Columns.Count > 1 Then
                ddlCourse.DisplayMember = dtCourses.Columns(1).ColumnName
                ddlCourse.ValueMember = dtCourses.Columns(0).ColumnName
                ddlCourse.DataSource = dtCourses
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to load the courses for allocation: " & ex.Message)
        Finally
            ' The State check keeps Finally from closing a connection that never opened.
            If objCourseValuation.sqlcon.State = ConnectionState.Open Then
                objCourseValuation.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub FrmAllocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The setting caps how many scripts one request may take.
        If Valuation.intMaxASAllowedForAllocation > 0 Then
            nudCount.Maximum = Valuation.intMaxASAllowedForAllocation
        End If
        LoadAllocationCourses(ddlCourse)
    End Sub

    Private Sub btnAllocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllocate.Click
        If ddlCourse.SelectedValue Is Nothing Then
            MessageBox.Show("Please select a course", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            objValuation.OpenWriterConnection()
            ' The command is a form field reused on every click. Without this clear, a second
            ' click would add each parameter again.
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_SelfAllocation"
            sqlcmd.Parameters.AddWithValue("@EDUID", Frmlogin.authorid)
            sqlcmd.Parameters.AddWithValue("@CourseID", ddlCourse.SelectedValue.ToString.Trim)
            sqlcmd.Parameters.AddWithValue("@RoleID", Valuation.strroleid)
            sqlcmd.Parameters.AddWithValue("@Count", CInt(nudCount.Value))
            sqlcmd.Connection = objValuation.sqlcon
            ' The procedure returns how many scripts it allocated.
            Dim objAllocated As Object = sqlcmd.ExecuteScalar()
            ' If() turns a missing result into 0, and Val turns the empty text of a DBNull into 0.
            ' A returned 5 shows "5 answer script(s) allocated".
            MessageBox.Show(CStr(Val(If(objAllocated, 0).ToString)) & " answer script(s) allocated", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to allocate answer scripts: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
End Class
