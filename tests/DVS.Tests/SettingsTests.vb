'*****************************************************************************************************/
'SettingsTests.vb
'The admin settings page: a value typed into the grid reaches the settings table when Save is pressed
'*****************************************************************************************************/
Public Class SettingsTests

    <Fact>
    Public Sub Save_ValueStillBeingTyped_IsSaved()
        Dim page As New DVS.frmAppsettings()
        page.Show()
        Dim settings As New DataTable()
        settings.Columns.Add("Key")
        settings.Columns.Add("Value")
        settings.Rows.Add("a", "1")
        settings.AcceptChanges()
        GetType(DVS.frmAppsettings).GetField("dtSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(page, settings)
        page.dgvSettings.DataSource = settings
        Application.DoEvents()
        page.dgvSettings.CurrentCell = page.dgvSettings.Rows(0).Cells(1)
        page.dgvSettings.BeginEdit(True)
        page.dgvSettings.EditingControl.Text = "42"
        Dim thrown As Exception = Nothing
        'No database here: the changed row is found, and its save then fails
        Dim shown = CloseEach(Sub() page.btnSave.PerformClick(), thrown)
        Assert.Equal({"The settings could not be saved"}, shown)
        Assert.Equal("42", settings.Rows(0)("Value"))
        page.Dispose()
    End Sub
End Class
