Imports DVS.CoreBase.Validations

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvaluationSummary
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbExams = New System.Windows.Forms.ComboBox()
        Me.ddlDates = New System.Windows.Forms.ComboBox()
        Me.btnView = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlCourses = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.dgvEvaluationDetails = New System.Windows.Forms.DataGridView()
        Me.sno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ASID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Marks = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEvaluationDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(39, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Exam:"
        '
        'cbExams
        '
        Me.cbExams.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExams.FormattingEnabled = True
        Me.cbExams.Location = New System.Drawing.Point(82, 63)
        Me.cbExams.Name = "cbExams"
        Me.cbExams.Size = New System.Drawing.Size(459, 21)
        Me.cbExams.TabIndex = 61
        '
        'ddlDates
        '
        Me.ddlDates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDates.FormattingEnabled = True
        Me.ddlDates.Location = New System.Drawing.Point(437, 106)
        Me.ddlDates.Name = "ddlDates"
        Me.ddlDates.Size = New System.Drawing.Size(104, 21)
        Me.ddlDates.TabIndex = 63
        '
        'btnView
        '
        Me.btnView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.btnView.Location = New System.Drawing.Point(579, 109)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 23)
        Me.btnView.TabIndex = 64
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(397, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Date:"
        '
        'ddlCourses
        '
        Me.ddlCourses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCourses.FormattingEnabled = True
        Me.ddlCourses.Items.AddRange(New Object() {ValidationSpecial.StrSelect})
        Me.ddlCourses.Location = New System.Drawing.Point(82, 103)
        Me.ddlCourses.Name = "ddlCourses"
        Me.ddlCourses.Size = New System.Drawing.Size(285, 21)
        Me.ddlCourses.TabIndex = 62
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(20, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "Course :"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.valsummaryreport
        Me.PictureBox2.Location = New System.Drawing.Point(25, 12)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(900, 48)
        Me.PictureBox2.TabIndex = 65
        Me.PictureBox2.TabStop = False
        '
        'dgvEvaluationDetails
        '
        Me.dgvEvaluationDetails.AllowUserToAddRows = False
        Me.dgvEvaluationDetails.AllowUserToDeleteRows = False
        Me.dgvEvaluationDetails.AllowUserToResizeColumns = False
        Me.dgvEvaluationDetails.AllowUserToResizeRows = False
        Me.dgvEvaluationDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvEvaluationDetails.BackgroundColor = System.Drawing.Color.White
        Me.dgvEvaluationDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvEvaluationDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEvaluationDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sno, Me.ASID, Me.Marks})
        Me.dgvEvaluationDetails.Location = New System.Drawing.Point(82, 148)
        Me.dgvEvaluationDetails.Name = "dgvEvaluationDetails"
        Me.dgvEvaluationDetails.Size = New System.Drawing.Size(572, 315)
        Me.dgvEvaluationDetails.TabIndex = 70
        Me.dgvEvaluationDetails.Visible = False
        '
        'sno
        '
        Me.sno.DataPropertyName = "sno"
        Me.sno.HeaderText = "S.No"
        Me.sno.Name = "sno"
        Me.sno.ReadOnly = True
        '
        'ASID
        '
        Me.ASID.DataPropertyName = "Value"
        Me.ASID.HeaderText = "ASID"
        Me.ASID.Name = "ASID"
        Me.ASID.ReadOnly = True
        Me.ASID.Width = 250
        '
        'Marks
        '
        Me.Marks.DataPropertyName = "Marks"
        Me.Marks.HeaderText = "Marks"
        Me.Marks.Name = "Marks"
        Me.Marks.ReadOnly = True
        '
        'frmEvaluationSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(921, 475)
        Me.Controls.Add(Me.dgvEvaluationDetails)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbExams)
        Me.Controls.Add(Me.ddlDates)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ddlCourses)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEvaluationSummary"
        Me.Text = "frmEvaluationSummary"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEvaluationDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbExams As System.Windows.Forms.ComboBox
    Friend WithEvents ddlDates As System.Windows.Forms.ComboBox
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlCourses As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents dgvEvaluationDetails As System.Windows.Forms.DataGridView
    Friend WithEvents sno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ASID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Marks As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
