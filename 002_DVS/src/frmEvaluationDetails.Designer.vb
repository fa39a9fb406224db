<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvaluationDetails
    Inherits frmEvaluationDetailsRechecking

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'GrpRecheckingSummary
        '
        Me.GrpRecheckingSummary.Visible = False
        '
        'btnRecheck
        '
        Me.btnRecheck.Visible = False
        '
        'frmEvaluationDetails
        '
        Me.ClientSize = New System.Drawing.Size(465, 328)
        Me.Name = "frmEvaluationDetails"
        Me.ResumeLayout(False)

    End Sub
End Class
