<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvaluatorRemarkEntry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvaluatorRemarkEntry))
        Me.ddlReviewerRemarksCategory = New System.Windows.Forms.ComboBox()
        Me.btnCancelRemarks = New System.Windows.Forms.Button()
        Me.btnSubmitRemarks = New System.Windows.Forms.Button()
        Me.txtReviewerRemarksValues = New System.Windows.Forms.TextBox()
        Me.lblReviewerRemarksCategory = New System.Windows.Forms.Label()
        Me.lblReviewerRemarksValues = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ddlReviewerRemarksCategory
        '
        Me.ddlReviewerRemarksCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlReviewerRemarksCategory.FormattingEnabled = True
        Me.ddlReviewerRemarksCategory.Location = New System.Drawing.Point(175, 28)
        Me.ddlReviewerRemarksCategory.Name = "ddlReviewerRemarksCategory"
        Me.ddlReviewerRemarksCategory.Size = New System.Drawing.Size(383, 21)
        Me.ddlReviewerRemarksCategory.TabIndex = 15
        '
        'btnCancelRemarks
        '
        Me.btnCancelRemarks.Location = New System.Drawing.Point(353, 185)
        Me.btnCancelRemarks.Name = "btnCancelRemarks"
        Me.btnCancelRemarks.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelRemarks.TabIndex = 13
        Me.btnCancelRemarks.Text = "Cancel"
        Me.btnCancelRemarks.UseVisualStyleBackColor = True
        '
        'btnSubmitRemarks
        '
        Me.btnSubmitRemarks.BackColor = System.Drawing.Color.Transparent
        Me.btnSubmitRemarks.Location = New System.Drawing.Point(272, 185)
        Me.btnSubmitRemarks.Name = "btnSubmitRemarks"
        Me.btnSubmitRemarks.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmitRemarks.TabIndex = 12
        Me.btnSubmitRemarks.Text = "Submit"
        Me.btnSubmitRemarks.UseVisualStyleBackColor = False
        '
        'txtReviewerRemarksValues
        '
        Me.txtReviewerRemarksValues.Location = New System.Drawing.Point(175, 65)
        Me.txtReviewerRemarksValues.MaxLength = 250
        Me.txtReviewerRemarksValues.Multiline = True
        Me.txtReviewerRemarksValues.Name = "txtReviewerRemarksValues"
        Me.txtReviewerRemarksValues.Size = New System.Drawing.Size(381, 101)
        Me.txtReviewerRemarksValues.TabIndex = 11
        '
        'lblReviewerRemarksCategory
        '
        Me.lblReviewerRemarksCategory.AutoSize = True
        Me.lblReviewerRemarksCategory.Font = New System.Drawing.Font("Calibri", 9.75!)
        Me.lblReviewerRemarksCategory.ForeColor = System.Drawing.Color.Black
        Me.lblReviewerRemarksCategory.Location = New System.Drawing.Point(33, 31)
        Me.lblReviewerRemarksCategory.Name = "lblReviewerRemarksCategory"
        Me.lblReviewerRemarksCategory.Size = New System.Drawing.Size(141, 16)
        Me.lblReviewerRemarksCategory.TabIndex = 9
        Me.lblReviewerRemarksCategory.Text = "Evaluator Comment Type"
        '
        'lblReviewerRemarksValues
        '
        Me.lblReviewerRemarksValues.AutoSize = True
        Me.lblReviewerRemarksValues.Font = New System.Drawing.Font("Calibri", 9.75!)
        Me.lblReviewerRemarksValues.ForeColor = System.Drawing.Color.Black
        Me.lblReviewerRemarksValues.Location = New System.Drawing.Point(33, 68)
        Me.lblReviewerRemarksValues.Name = "lblReviewerRemarksValues"
        Me.lblReviewerRemarksValues.Size = New System.Drawing.Size(131, 16)
        Me.lblReviewerRemarksValues.TabIndex = 10
        Me.lblReviewerRemarksValues.Text = "Evaluator Remarks *"
        '
        'frmEvaluatorRemarkEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(580, 238)
        Me.Controls.Add(Me.ddlReviewerRemarksCategory)
        Me.Controls.Add(Me.btnCancelRemarks)
        Me.Controls.Add(Me.btnSubmitRemarks)
        Me.Controls.Add(Me.txtReviewerRemarksValues)
        Me.Controls.Add(Me.lblReviewerRemarksCategory)
        Me.Controls.Add(Me.lblReviewerRemarksValues)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEvaluatorRemarkEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Evaluator Remarks"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ddlReviewerRemarksCategory As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancelRemarks As System.Windows.Forms.Button
    Friend WithEvents btnSubmitRemarks As System.Windows.Forms.Button
    Friend WithEvents txtReviewerRemarksValues As System.Windows.Forms.TextBox
    Friend WithEvents lblReviewerRemarksCategory As System.Windows.Forms.Label
    Friend WithEvents lblReviewerRemarksValues As System.Windows.Forms.Label
End Class
