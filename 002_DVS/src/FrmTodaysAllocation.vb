''' <summary>
''' Fills a grid from a stored procedure keyed on the logged-in examiner's id and role. On a
''' confirmed button click, it sends the current row's first cell to a second procedure over the
''' writer connection and then reloads the grid. Both paths share one command and adapter held as
''' fields, so each one clears the parameters and resets the type, text and connection before use.
''' Failures are logged, not shown, and Finally closes the connection whenever it is still open.
''' </summary>
Public Class FrmTodaysAllocation
    '*****************************************************************************************************/
    'FrmTodaysAllocation.vb
    'Self de-allocation: lists the answer scripts allocated to the examiner today and gives back the
    'selected one (column 0 of the list is its allocation id)
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    Dim sqlcmd As New SqlClient.SqlCommand
    Dim sqlda As New SqlClient.SqlDataAdapter
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("FrmTodaysAllocation")

    Private Sub FrmTodaysAllocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadAllocation()
    End Sub

    Private Sub LoadAllocation()
        Dim dtAllocation As New DataTable
        Try
            objValuation.OpenConnection()
            ' Without this, parameters added by the previous call would stay on the shared command
            ' and be sent again.
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_GetTodaysAllocation"
            sqlcmd.Parameters.AddWithValue("@EDUID", Frmlogin.authorid)
            sqlcmd.Parameters.AddWithValue("@RoleID", Valuation.strroleid)
            sqlcmd.Connection = objValuation.sqlcon
            sqlda.SelectCommand = sqlcmd
            ' Each load fills a new table, so the grid holds only this call's rows; if the call
            ' fails first, the grid keeps its earlier source.
            sqlda.Fill(dtAllocation)
            dgvAllocation.DataSource = dtAllocation
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to load today's allocation: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub btnDeAllocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeAllocate.Click
        ' CurrentRow is Nothing when the grid has no rows, for example after a load that returned
        ' nothing.
        If dgvAllocation.CurrentRow Is Nothing Then
            MessageBox.Show("Please select an answer script", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If MessageBox.Show("De-allocate the selected answer script?", "DVS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        Try
            objValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_SelfDeAllocation"
            sqlcmd.Parameters.AddWithValue("@EDUID", Frmlogin.authorid)
            sqlcmd.Parameters.AddWithValue("@RoleID", Valuation.strroleid)
            ' The id goes to the procedure as trimmed text, whatever type the cell holds.
            sqlcmd.Parameters.AddWithValue("@ASALID", dgvAllocation.CurrentRow.Cells(0).Value.ToString.Trim)
            sqlcmd.Connection = objValuation.sqlcon
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to de-allocate the answer script: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
        ' The reload runs after Finally whether or not the procedure succeeded, and it opens its
        ' own connection.
        LoadAllocation()
    End Sub
End Class
