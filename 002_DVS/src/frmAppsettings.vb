''' <summary>
''' Shows the settings table from Valuation.getConfigurationSettings in a grid and saves the rows
''' the user changed. Save first commits the grid's pending edit, then calls
''' sp_UpdateConfigurationSettings once for each modified row. Every column goes as a parameter
''' named "@" plus the column name, so the table's column names must match the procedure's
''' parameters. The form keeps one Valuation and one SqlCommand for its whole life, and each load or
''' save closes the connection in Finally. getAppsettingsValues runs after every save attempt,
''' including a failed one.
''' </summary>
Public Class frmAppsettings
    '*****************************************************************************************************/
    'frmAppsettings.vb
    'Admin page: the application settings that Valuation.getConfigurationSettings reads, edited in a
    'grid; each changed row is saved with its columns as parameters, then the settings are reloaded
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    Dim sqlcmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Bound to the grid; stays Nothing until a load succeeds, which btnSave_Click checks before
    ''' reading changes.
    ''' </summary>
    Dim dtSettings As DataTable
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("frmAppsettings")

    Private Sub frmAppsettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
    End Sub

    Private Sub LoadSettings()
        Try
            ' The fresh Valuation's DataSet holds only the settings table.
            dtSettings = objValuation.getConfigurationSettings().Tables(0)
            dgvSettings.DataSource = dtSettings
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to load the settings: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        LoadSettings()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        dgvSettings.EndEdit()
        ' The edited row stays pending in the table until its binding commits it.
        If dtSettings IsNot Nothing Then BindingContext(dtSettings).EndCurrentEdit()
        ' GetChanges returns Nothing rather than an empty table when no row is modified; added or
        ' deleted rows are never sent.
        If dtSettings Is Nothing OrElse dtSettings.GetChanges(DataRowState.Modified) Is Nothing Then
            MessageBox.Show("No setting has been changed", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            objValuation.OpenWriterConnection()
            For Each drSetting As DataRow In dtSettings.GetChanges(DataRowState.Modified).Rows
                ' The shared command is reused for each row, so the previous row's parameters are
                ' cleared before the new ones are added.
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = "sp_UpdateConfigurationSettings"
                For Each dcSetting As DataColumn In dtSettings.Columns
                    sqlcmd.Parameters.AddWithValue("@" & dcSetting.ColumnName, drSetting(dcSetting.ColumnName))
                Next
                sqlcmd.Connection = objValuation.sqlcon
                sqlcmd.ExecuteNonQuery()
            Next
            ' Runs only after every update has succeeded; after a failure the rows stay Modified,
            ' and the next Save sends all of them again, including those already written.
            dtSettings.AcceptChanges()
            MessageBox.Show("The settings have been saved", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to save the settings: " & ex.Message)
            MessageBox.Show("The settings could not be saved", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
        ' The shared settings of this session follow the saved values.
        objValuation.getAppsettingsValues()
    End Sub
End Class
