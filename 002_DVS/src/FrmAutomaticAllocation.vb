Public Class FrmAutomaticAllocation
    '*****************************************************************************************************/
    'FrmAutomaticAllocation.vb
    'Automatic allocation: DVS allocates the next answer script of the chosen course, then the course
    'and script screen (FrmValuation) opens with that course chosen, where valuation starts
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    Dim sqlcmd As New SqlClient.SqlCommand
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("FrmAutomaticAllocation")

    Private Sub FrmAutomaticAllocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FrmAllocation.LoadAllocationCourses(ddlCourse)
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim objAllocated As Object = Nothing
        If ddlCourse.SelectedValue Is Nothing Then
            MessageBox.Show("Please select a course", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            objValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_AutomaticAllocation"
            sqlcmd.Parameters.AddWithValue("@EDUID", Frmlogin.authorid)
            sqlcmd.Parameters.AddWithValue("@CourseID", ddlCourse.SelectedValue.ToString.Trim)
            sqlcmd.Parameters.AddWithValue("@RoleID", Valuation.strroleid)
            sqlcmd.Connection = objValuation.sqlcon
            ' The procedure returns the allocation id of the script it gave, or nothing when none is left.
            objAllocated = sqlcmd.ExecuteScalar()
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to allocate an answer script: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
        If objAllocated Is Nothing OrElse IsDBNull(objAllocated) OrElse objAllocated.ToString.Trim = "" Then
            MessageBox.Show("No answer script is available for allocation", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' FrmValuation's Shown picks Frmlogin.strCourseCode and its first script.
        Frmlogin.strCourseCode = ddlCourse.SelectedValue.ToString.Trim
        Dim objHost As Control = Me.Parent
        Dim objFrmValuation As New FrmValuation
        objFrmValuation.MdiParent = Me.MdiParent
        objFrmValuation.WindowState = FormWindowState.Maximized
        objHost.Controls.Add(objFrmValuation)
        objFrmValuation.Show()
        Me.Close()
    End Sub
End Class
