'*****************************************************************************************************/
'frmGraphViewer.vb
'Shows one answer-script page (a graph or drawing sheet) at full size with scroll bars. The page is
'read from imagePath when that file exists (an encrypted page file is decrypted with the key the
'screens encrypt it with); otherwise from the page table, whose page controls are named by 1-based
'page number, so page "1" is row 0.
'*****************************************************************************************************/
Public Class frmGraphViewer
    Private ReadOnly logger As log4net.ILog = log4net.LogManager.GetLogger("frmGraphViewer")

    Public Sub New(ByVal imagePath As String, ByVal pageName As String, ByVal graphTable As DataTable)

        ' This call is required by the designer.
        InitializeComponent()

        Dim pageBytes As Byte() = Nothing
        Try
            If imagePath <> "" AndAlso System.IO.File.Exists(imagePath) Then
                If imagePath.ToLower.EndsWith(CStr(App.Resources.StringTable.ReadTextAt62092Len8())) Then
                    Dim plainPath As String = System.IO.Path.GetTempFileName()
                    EncDecFIles.CryptoHelp.DecryptFile(imagePath, plainPath, CStr(App.Resources.StringTable.ReadTextAt202Len6()))
                    pageBytes = System.IO.File.ReadAllBytes(plainPath)
                    System.IO.File.Delete(plainPath)
                Else
                    pageBytes = System.IO.File.ReadAllBytes(imagePath)
                End If
            ElseIf IsNumeric(pageName) AndAlso graphTable IsNot Nothing AndAlso CInt(pageName) >= 1 AndAlso CInt(pageName) <= graphTable.Rows.Count Then
                pageBytes = graphTable.Rows(CInt(pageName) - 1).Item(CStr(App.Resources.StringTable.ReadTextAt72380Len18()))
            End If
            ' Read from bytes so that no page file stays locked while the viewer is open.
            If pageBytes IsNot Nothing Then PBGraph.Image = New Bitmap(New System.IO.MemoryStream(pageBytes))
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & ":" & ex.Message)
        End Try
    End Sub

    Private Sub frmGraphViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If PBGraph.Image IsNot Nothing Then PBGraph.Image.Dispose()
    End Sub
End Class
