'*****************************************************************************************************/
'FrmEndSummary.vb
'Summary of the answer script just submitted, shown in the parent page once the server has taken
'the marks: course, script, the marks table the screen sent, the total with the maximum marks, and
'the total in words.
'*****************************************************************************************************/
Public Class FrmEndSummary
    Dim WordConverter As New Number_to_Word_Conversion.NTWC
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger("FrmEndSummary")

    ''' <summary>
    ''' strkey (ValuationKey, bundletype or QuestionId, as the screen has it), strQPID and
    ''' strTemplateID are taken as the screens pass them; the summary shows what the screen sent.
    ''' </summary>
    Public Sub New(ByVal strcoursename As String, ByVal strasid As String, ByVal strcourseid As String, ByVal dtMarks As DataTable, ByVal totalmarks As Double, ByVal strkey As String, ByVal strQPID As String, ByVal strTemplateID As String, ByVal strMaxMark As String)

        ' This call is required by the designer.
        InitializeComponent()

        lblCourseName.Text = strcoursename
        lblASID.Text = strasid
        lblTotalMarks.Text = CStr(totalmarks)
        lblMaxMark.Text = strMaxMark
        dgvMarks.DataSource = dtMarks
        Try
            lblMarksInWords.Text = WordConverter.GetWordOfNumber(totalmarks)
        Catch ex As Exception
            log.Error(Frmlogin.authorid & ":" & ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
