''' <summary>
''' Lists and deletes the files that DVS keeps for offline use, working over the fixed path list
''' that OfflinePaths builds from the application folder. ShowFiles gives each path one grid row
''' with its file count and size in whole KB, and a path that doesn't exist shows 0 files. Clear
''' asks once. For each folder it then calls Valuation.FileDeletion and deletes the subfolders, or
''' it deletes the single file. A failure is logged and the next path is tried. Finally it runs
''' deletefiles and lists the paths again.
''' </summary>
Public Class frmClearOfflineFiles
    '*****************************************************************************************************/
    'frmClearOfflineFiles.vb
    'Admin page ("Cache File Details"): shows the files that DVS keeps on this machine for offline use
    'and clears them
    '*****************************************************************************************************/
    Dim objValuation As New Valuation
    Private ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("frmClearOfflineFiles")

    ''' <summary>
    ''' The cache and offline folders that the login prepares, the offline valuation data and the
    ''' offline login file.
    ''' </summary>
    Private Function OfflinePaths() As String()
        Dim strBase As String = AppDomain.CurrentDomain.BaseDirectory
        ' OfflineDB.xml is the only entry that is a file, which is why both listing and clearing
        ' test for a folder before a file.
        Return New String() {strBase & "Cache/", strBase & "BackUp/", strBase & "XMLChanges/", strBase & "xml_Valuationdata\", strBase & "OfflineDB.xml"}
    End Function

    Private Sub frmClearOfflineFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowFiles()
    End Sub

    Private Sub ShowFiles()
        Dim dtFiles As New DataTable
        dtFiles.Columns.Add("Location")
        dtFiles.Columns.Add("Files", GetType(Integer))
        dtFiles.Columns.Add("Size (KB)", GetType(Long))
        Try
            For Each strPath As String In OfflinePaths()
                Dim strFiles() As String = New String() {}
                If IO.Directory.Exists(strPath) Then
                    strFiles = IO.Directory.GetFiles(strPath, "*", IO.SearchOption.AllDirectories)
                ElseIf IO.File.Exists(strPath) Then
                    strFiles = New String() {strPath}
                End If
                Dim lngSize As Long = 0
                For Each strFile As String In strFiles
                    lngSize = lngSize + New IO.FileInfo(strFile).Length
                Next
                ' Integer division truncates, so 1,500 bytes show as 1 KB and anything under 1,024
                ' bytes shows as 0.
                dtFiles.Rows.Add(strPath, strFiles.Length, lngSize \ 1024)
            Next
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to list the offline files: " & ex.Message)
        End Try
        dgvFiles.DataSource = dtFiles
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        If MessageBox.Show("Delete all the files listed?", "DVS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        ' Each path has its own Try, so a file that can't be deleted stops only that path.
        For Each strPath As String In OfflinePaths()
            Try
                If IO.Directory.Exists(strPath) Then
                    objValuation.FileDeletion(strPath)
                    For Each strSubFolder As String In IO.Directory.GetDirectories(strPath)
                        IO.Directory.Delete(strSubFolder, True)
                    Next
                ElseIf IO.File.Exists(strPath) Then
                    IO.File.Delete(strPath)
                End If
            Catch ex As Exception
                Log.Error(Frmlogin.authorid & ": unable to clear " & strPath & ": " & ex.Message)
            End Try
        Next
        ' The program's own cache cleanup.
        objValuation.deletefiles("")
        ShowFiles()
    End Sub
End Class
