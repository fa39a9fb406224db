<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnnotationSelection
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
        Me.lblAnswerScript = New System.Windows.Forms.Label()
        Me.txtAnswerScriptID = New System.Windows.Forms.TextBox()
        Me.btnView = New System.Windows.Forms.Button()
        Me.lblPages = New System.Windows.Forms.Label()
        Me.dgvAnnotation = New System.Windows.Forms.DataGridView()
        CType(Me.dgvAnnotation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(40, 30)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(102, 13)
        Me.lblTitle.Text = "View Annotations"
        '
        'lblAnswerScript
        '
        Me.lblAnswerScript.AutoSize = True
        Me.lblAnswerScript.Location = New System.Drawing.Point(40, 80)
        Me.lblAnswerScript.Name = "lblAnswerScript"
        Me.lblAnswerScript.Size = New System.Drawing.Size(102, 13)
        Me.lblAnswerScript.Text = "Answer script ID"
        '
        'txtAnswerScriptID
        '
        Me.txtAnswerScriptID.Location = New System.Drawing.Point(200, 77)
        Me.txtAnswerScriptID.Name = "txtAnswerScriptID"
        Me.txtAnswerScriptID.Size = New System.Drawing.Size(250, 20)
        Me.txtAnswerScriptID.TabIndex = 0
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(470, 75)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(90, 25)
        Me.btnView.TabIndex = 1
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'lblPages
        '
        Me.lblPages.AutoSize = True
        Me.lblPages.Location = New System.Drawing.Point(40, 115)
        Me.lblPages.Name = "lblPages"
        Me.lblPages.Size = New System.Drawing.Size(6, 13)
        Me.lblPages.Text = ""
        '
        'dgvAnnotation
        '
        Me.dgvAnnotation.AllowUserToAddRows = False
        Me.dgvAnnotation.AllowUserToDeleteRows = False
        Me.dgvAnnotation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAnnotation.BackgroundColor = System.Drawing.Color.White
        Me.dgvAnnotation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAnnotation.Location = New System.Drawing.Point(40, 145)
        Me.dgvAnnotation.Name = "dgvAnnotation"
        Me.dgvAnnotation.MultiSelect = False
        Me.dgvAnnotation.ReadOnly = True
        Me.dgvAnnotation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAnnotation.Size = New System.Drawing.Size(900, 380)
        Me.dgvAnnotation.TabIndex = 2
        '
        'frmAnnotationSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 598)
        Me.Controls.Add(Me.dgvAnnotation)
        Me.Controls.Add(Me.lblPages)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.txtAnswerScriptID)
        Me.Controls.Add(Me.lblAnswerScript)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAnnotationSelection"
        Me.Text = "View Annotations"
        CType(Me.dgvAnnotation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblAnswerScript As System.Windows.Forms.Label
    Friend WithEvents txtAnswerScriptID As System.Windows.Forms.TextBox
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents lblPages As System.Windows.Forms.Label
    Friend WithEvents dgvAnnotation As System.Windows.Forms.DataGridView
End Class
