<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOfflineEvaluationDetails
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgvEvaluationDetails = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCourse = New System.Windows.Forms.Label()
        Me.SNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SrCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Marks = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvEvaluationDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.dgvEvaluationDetails)
        Me.Panel1.Location = New System.Drawing.Point(11, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(941, 272)
        Me.Panel1.TabIndex = 0
        '
        'dgvEvaluationDetails
        '
        Me.dgvEvaluationDetails.AllowUserToAddRows = False
        Me.dgvEvaluationDetails.AllowUserToDeleteRows = False
        Me.dgvEvaluationDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEvaluationDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SNO, Me.SrCode, Me.Marks})
        Me.dgvEvaluationDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEvaluationDetails.Location = New System.Drawing.Point(0, 0)
        Me.dgvEvaluationDetails.Name = "dgvEvaluationDetails"
        Me.dgvEvaluationDetails.Size = New System.Drawing.Size(941, 272)
        Me.dgvEvaluationDetails.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Uploaded by Course: "
        '
        'lblCourse
        '
        Me.lblCourse.AutoSize = True
        Me.lblCourse.Location = New System.Drawing.Point(164, 13)
        Me.lblCourse.Name = "lblCourse"
        Me.lblCourse.Size = New System.Drawing.Size(39, 13)
        Me.lblCourse.TabIndex = 2
        Me.lblCourse.Text = "Label2"
        '
        'SNO
        '
        Me.SNO.DataPropertyName = "SNO"
        Me.SNO.FillWeight = 200.0!
        Me.SNO.HeaderText = "S.No."
        Me.SNO.Name = "SNO"
        Me.SNO.ReadOnly = True
        '
        'SrCode
        '
        Me.SrCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.SrCode.DataPropertyName = "SrCode"
        Me.SrCode.HeaderText = "Student Registration No"
        Me.SrCode.Name = "SrCode"
        Me.SrCode.ReadOnly = True
        '
        'Marks
        '
        Me.Marks.DataPropertyName = "Marks"
        Me.Marks.HeaderText = "Marks"
        Me.Marks.Name = "Marks"
        Me.Marks.ReadOnly = True
        '
        'FrmOfflineEvaluationDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(959, 323)
        Me.Controls.Add(Me.lblCourse)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmOfflineEvaluationDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upload Marks Details"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvEvaluationDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgvEvaluationDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCourse As System.Windows.Forms.Label
    Friend WithEvents SNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SrCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Marks As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
