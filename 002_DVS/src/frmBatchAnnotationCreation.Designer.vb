<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchAnnotationCreation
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblAnswerScripts = New System.Windows.Forms.Label()
        Me.txtAnswerScriptIDs = New System.Windows.Forms.TextBox()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.lstResult = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(40, 30)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(156, 13)
        Me.lblTitle.Text = "Batch Annotation Creation"
        '
        'lblAnswerScripts
        '
        Me.lblAnswerScripts.AutoSize = True
        Me.lblAnswerScripts.Location = New System.Drawing.Point(40, 70)
        Me.lblAnswerScripts.Name = "lblAnswerScripts"
        Me.lblAnswerScripts.Size = New System.Drawing.Size(222, 13)
        Me.lblAnswerScripts.Text = "Answer script IDs (one on each line)"
        '
        'txtAnswerScriptIDs
        '
        Me.txtAnswerScriptIDs.Location = New System.Drawing.Point(40, 90)
        Me.txtAnswerScriptIDs.Multiline = True
        Me.txtAnswerScriptIDs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAnswerScriptIDs.Name = "txtAnswerScriptIDs"
        Me.txtAnswerScriptIDs.Size = New System.Drawing.Size(300, 394)
        Me.txtAnswerScriptIDs.TabIndex = 0
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(40, 500)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(90, 25)
        Me.btnCreate.TabIndex = 1
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'lstResult
        '
        Me.lstResult.FormattingEnabled = True
        Me.lstResult.Location = New System.Drawing.Point(370, 90)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(570, 394)
        Me.lstResult.TabIndex = 2
        '
        'frmBatchAnnotationCreation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 598)
        Me.Controls.Add(Me.lstResult)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.txtAnswerScriptIDs)
        Me.Controls.Add(Me.lblAnswerScripts)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmBatchAnnotationCreation"
        Me.Text = "Batch Annotation Creation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblAnswerScripts As System.Windows.Forms.Label
    Friend WithEvents txtAnswerScriptIDs As System.Windows.Forms.TextBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents lstResult As System.Windows.Forms.ListBox
End Class
