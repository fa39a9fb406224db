Public Class frmAnnotationSelection
    '*****************************************************************************************************/
    'frmAnnotationSelection.vb
    'Admin page: fetches the annotation archive that a marking screen stored for an answer script
    '(Store_Annotation_Stream_byte, zipped with the script id as password), unpacks it and lists the
    'annotation points by page
    '*****************************************************************************************************/
    Private Shared ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger("frmAnnotationSelection")

    ''' <summary>
    ''' Writes the stored archive to Annotation\&lt;id&gt;.zip, unpacks it to Annotation\&lt;id&gt; and
    ''' returns the annotation XML file, or Nothing when the script has no stored annotation. Also used
    ''' by frmBatchAnnotationCreation.
    ''' </summary>
    Friend Shared Function ExtractAnnotation(ByVal strAnswerID As String) As String
        Dim objValuation As New Valuation
        Dim sqlcmd As New SqlClient.SqlCommand
        Dim strFolder As String = AppDomain.CurrentDomain.BaseDirectory & "Annotation/"
        Dim strTarget As String = strFolder & strAnswerID
        Try
            objValuation.OpenWriterConnection()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "Fetch_Annotation_Stream_byte"
            sqlcmd.Parameters.AddWithValue("@stranswerid", strAnswerID)
            sqlcmd.Connection = objValuation.sqlcon
            Dim objStream As Object = sqlcmd.ExecuteScalar()
            If objStream Is Nothing OrElse IsDBNull(objStream) Then
                Return Nothing
            End If
            IO.Directory.CreateDirectory(strFolder)
            IO.File.WriteAllBytes(strTarget & ".zip", CType(objStream, Byte()))
            ' UnZip does not overwrite, so an earlier copy is removed first.
            If IO.Directory.Exists(strTarget) Then
                IO.Directory.Delete(strTarget, True)
            End If
            Annotation.Annotation_V_7.UnZip(strTarget & ".zip", strTarget, strAnswerID)
            Dim strFiles() As String = IO.Directory.GetFiles(strTarget, "*.xml", IO.SearchOption.AllDirectories)
            If strFiles.Length > 0 Then
                Return strFiles(0)
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to fetch the annotation of " & strAnswerID & ": " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
        Return Nothing
    End Function

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        dgvAnnotation.DataSource = Nothing
        lblPages.Text = ""
        If txtAnswerScriptID.Text.Trim = "" Then
            MessageBox.Show("Please enter the answer script ID", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim strXml As String = ExtractAnnotation(txtAnswerScriptID.Text.Trim)
        If strXml Is Nothing Then
            MessageBox.Show("No annotation is stored for this answer script", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim dsAnnotation As New DataSet
            Dim objSettings As New System.Xml.XmlReaderSettings
            objSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            objSettings.XmlResolver = Nothing
            Using objReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(strXml, objSettings)
                dsAnnotation.ReadXml(objReader)
            End Using
            ' Pen strokes (GraphicsDetails) and tick/cross stamps (ImageDetails) both name their page
            ' in PictureBoxID.
            Dim lstPages As New List(Of String)
            For Each dtAnnotation As DataTable In dsAnnotation.Tables
                If dtAnnotation.Columns.Contains("PictureBoxID") Then
                    For Each drPoint As DataRow In dtAnnotation.Rows
                        If Not lstPages.Contains(drPoint("PictureBoxID").ToString) Then
                            lstPages.Add(drPoint("PictureBoxID").ToString)
                        End If
                    Next
                End If
            Next
            lblPages.Text = "Pages with annotations: " & String.Join(", ", lstPages.ToArray)
            If dsAnnotation.Tables.Count > 0 Then
                dgvAnnotation.DataSource = dsAnnotation.Tables(0)
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & ": unable to read the annotation: " & ex.Message)
        End Try
    End Sub
End Class
