'*****************************************************************************************************/
'FrmTotalQuestionUI.vb
'Shows the whole question paper of the script's course: the decrypted question-paper file that the
'marking screen passes in, in the same PDF control its question-paper tab uses. The caption is the
'one the screens look for among the open forms, so only one copy is opened.
'*****************************************************************************************************/
Public Class FrmTotalQuestionUI
    Dim strQuestionPaper As String

    Public Sub New(ByVal strQPID As String, ByVal strcoursename As String, ByVal strQuestionPaper As String)

        ' This call is required by the designer.
        InitializeComponent()

        lblCourseName.Text = strcoursename
        Me.strQuestionPaper = strQuestionPaper
    End Sub

    Private Sub FrmTotalQuestionUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.File.Exists(strQuestionPaper) Then
            AxAcroPDF1.src = strQuestionPaper
            AxAcroPDF1.setShowToolbar(False)
        Else
            MessageBox.Show(CStr(App.Resources.StringTable.ReadTextAt82692Len54()), CStr(App.Resources.StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.Close()
        End If
    End Sub
End Class
