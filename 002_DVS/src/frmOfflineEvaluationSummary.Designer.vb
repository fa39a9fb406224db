<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOfflineEvaluationSummary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTotalPapers = New System.Windows.Forms.Label()
        Me.lblFacultyName = New System.Windows.Forms.Label()
        Me.lblNoOFSubjects = New System.Windows.Forms.Label()
        Me.lblFacultyID = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvEvaluationSummary = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.View = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.CourseID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Subject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Allocated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Evaluated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pending = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvEvaluationSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblTotalPapers)
        Me.Panel1.Controls.Add(Me.lblFacultyName)
        Me.Panel1.Controls.Add(Me.lblNoOFSubjects)
        Me.Panel1.Controls.Add(Me.lblFacultyID)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(12, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(777, 103)
        Me.Panel1.TabIndex = 0
        '
        'lblTotalPapers
        '
        Me.lblTotalPapers.AutoSize = True
        Me.lblTotalPapers.Location = New System.Drawing.Point(522, 70)
        Me.lblTotalPapers.Name = "lblTotalPapers"
        Me.lblTotalPapers.Size = New System.Drawing.Size(39, 13)
        Me.lblTotalPapers.TabIndex = 7
        Me.lblTotalPapers.Text = "Label6"
        '
        'lblFacultyName
        '
        Me.lblFacultyName.AutoSize = True
        Me.lblFacultyName.Location = New System.Drawing.Point(522, 31)
        Me.lblFacultyName.Name = "lblFacultyName"
        Me.lblFacultyName.Size = New System.Drawing.Size(39, 13)
        Me.lblFacultyName.TabIndex = 6
        Me.lblFacultyName.Text = "Label5"
        '
        'lblNoOFSubjects
        '
        Me.lblNoOFSubjects.AutoSize = True
        Me.lblNoOFSubjects.Location = New System.Drawing.Point(309, 72)
        Me.lblNoOFSubjects.Name = "lblNoOFSubjects"
        Me.lblNoOFSubjects.Size = New System.Drawing.Size(39, 13)
        Me.lblNoOFSubjects.TabIndex = 5
        Me.lblNoOFSubjects.Text = "Label4"
        '
        'lblFacultyID
        '
        Me.lblFacultyID.AutoSize = True
        Me.lblFacultyID.Location = New System.Drawing.Point(309, 31)
        Me.lblFacultyID.Name = "lblFacultyID"
        Me.lblFacultyID.Size = New System.Drawing.Size(39, 13)
        Me.lblFacultyID.TabIndex = 4
        Me.lblFacultyID.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(428, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Papers Count :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(422, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Faculty Name :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(218, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Faculty ID  :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(188, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Courses Count:"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.dgvEvaluationSummary)
        Me.Panel2.Location = New System.Drawing.Point(12, 130)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(777, 207)
        Me.Panel2.TabIndex = 1
        '
        'dgvEvaluationSummary
        '
        Me.dgvEvaluationSummary.AllowUserToAddRows = False
        Me.dgvEvaluationSummary.AllowUserToDeleteRows = False
        Me.dgvEvaluationSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEvaluationSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.View, Me.CourseID, Me.Subject, Me.Allocated, Me.Evaluated, Me.Pending})
        Me.dgvEvaluationSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEvaluationSummary.Location = New System.Drawing.Point(0, 0)
        Me.dgvEvaluationSummary.Name = "dgvEvaluationSummary"
        Me.dgvEvaluationSummary.Size = New System.Drawing.Size(773, 203)
        Me.dgvEvaluationSummary.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(343, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(162, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Evaluation Summary Details"
        '
        'View
        '
        Me.View.HeaderText = "View"
        Me.View.Name = "View"
        Me.View.ReadOnly = True
        Me.View.Text = "View"
        Me.View.UseColumnTextForLinkValue = True
        '
        'CourseID
        '
        Me.CourseID.DataPropertyName = "CourseID"
        Me.CourseID.HeaderText = "CourseID"
        Me.CourseID.Name = "CourseID"
        Me.CourseID.ReadOnly = True
        Me.CourseID.Visible = False
        '
        'Subject
        '
        Me.Subject.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Subject.DataPropertyName = "Subject"
        Me.Subject.HeaderText = "Subject"
        Me.Subject.Name = "Subject"
        Me.Subject.ReadOnly = True
        '
        'Allocated
        '
        Me.Allocated.DataPropertyName = "Allocated"
        Me.Allocated.HeaderText = "Allocated"
        Me.Allocated.Name = "Allocated"
        Me.Allocated.ReadOnly = True
        '
        'Evaluated
        '
        Me.Evaluated.DataPropertyName = "Evaluated"
        Me.Evaluated.HeaderText = "Evaluated"
        Me.Evaluated.Name = "Evaluated"
        Me.Evaluated.ReadOnly = True
        '
        'Pending
        '
        Me.Pending.DataPropertyName = "Pending"
        Me.Pending.HeaderText = "Pending"
        Me.Pending.Name = "Pending"
        Me.Pending.ReadOnly = True
        '
        'frmOfflineEvaluationSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(804, 354)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmOfflineEvaluationSummary"
        Me.Text = "frmOfflineEvaluationSummary"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvEvaluationSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTotalPapers As System.Windows.Forms.Label
    Friend WithEvents lblFacultyName As System.Windows.Forms.Label
    Friend WithEvents lblNoOFSubjects As System.Windows.Forms.Label
    Friend WithEvents lblFacultyID As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgvEvaluationSummary As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents View As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents CourseID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Subject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Allocated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Evaluated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pending As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
