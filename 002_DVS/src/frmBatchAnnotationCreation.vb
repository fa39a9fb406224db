Public Class frmBatchAnnotationCreation
    '*****************************************************************************************************/
    'frmBatchAnnotationCreation.vb
    'Admin page: creates the annotation files of a list of answer scripts from their stored archives
    '(frmAnnotationSelection.ExtractAnnotation), one script ID on each line
    '*****************************************************************************************************/

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        lstResult.Items.Clear()
        For Each strLine As String In txtAnswerScriptIDs.Lines
            If strLine.Trim <> "" Then
                Dim strXml As String = frmAnnotationSelection.ExtractAnnotation(strLine.Trim)
                If strXml Is Nothing Then
                    lstResult.Items.Add(strLine.Trim & " : no annotation stored")
                Else
                    lstResult.Items.Add(strLine.Trim & " : " & strXml)
                End If
                lstResult.Refresh()
            End If
        Next
        MessageBox.Show("Batch annotation creation is complete", "DVS", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
