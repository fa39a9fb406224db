<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEndSummary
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
        Me.tlpSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCourseName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblASID = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTotalMarks = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMaxMark = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblMarksInWords = New System.Windows.Forms.Label()
        Me.dgvMarks = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tlpSummary.SuspendLayout()
        CType(Me.dgvMarks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpSummary
        '
        Me.tlpSummary.AutoSize = True
        Me.tlpSummary.ColumnCount = 2
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSummary.Controls.Add(Me.Label1, 0, 0)
        Me.tlpSummary.Controls.Add(Me.lblCourseName, 1, 0)
        Me.tlpSummary.Controls.Add(Me.Label2, 0, 1)
        Me.tlpSummary.Controls.Add(Me.lblASID, 1, 1)
        Me.tlpSummary.Controls.Add(Me.Label3, 0, 2)
        Me.tlpSummary.Controls.Add(Me.lblTotalMarks, 1, 2)
        Me.tlpSummary.Controls.Add(Me.Label4, 0, 3)
        Me.tlpSummary.Controls.Add(Me.lblMaxMark, 1, 3)
        Me.tlpSummary.Controls.Add(Me.Label5, 0, 4)
        Me.tlpSummary.Controls.Add(Me.lblMarksInWords, 1, 4)
        Me.tlpSummary.Location = New System.Drawing.Point(12, 12)
        Me.tlpSummary.Name = "tlpSummary"
        Me.tlpSummary.RowCount = 5
        Me.tlpSummary.Size = New System.Drawing.Size(400, 110)
        Me.tlpSummary.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Course:"
        '
        'lblCourseName
        '
        Me.lblCourseName.AutoSize = True
        Me.lblCourseName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblCourseName.Name = "lblCourseName"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Answer Script:"
        '
        'lblASID
        '
        Me.lblASID.AutoSize = True
        Me.lblASID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblASID.Name = "lblASID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Total Marks:"
        '
        'lblTotalMarks
        '
        Me.lblTotalMarks.AutoSize = True
        Me.lblTotalMarks.ForeColor = System.Drawing.Color.Maroon
        Me.lblTotalMarks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblTotalMarks.Name = "lblTotalMarks"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Maximum Marks:"
        '
        'lblMaxMark
        '
        Me.lblMaxMark.AutoSize = True
        Me.lblMaxMark.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblMaxMark.Name = "lblMaxMark"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "In Words:"
        '
        'lblMarksInWords
        '
        Me.lblMarksInWords.AutoSize = True
        Me.lblMarksInWords.ForeColor = System.Drawing.Color.Maroon
        Me.lblMarksInWords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblMarksInWords.Name = "lblMarksInWords"
        '
        'dgvMarks
        '
        Me.dgvMarks.AllowUserToAddRows = False
        Me.dgvMarks.AllowUserToDeleteRows = False
        Me.dgvMarks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMarks.BackgroundColor = System.Drawing.Color.White
        Me.dgvMarks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMarks.Location = New System.Drawing.Point(12, 135)
        Me.dgvMarks.Name = "dgvMarks"
        Me.dgvMarks.ReadOnly = True
        Me.dgvMarks.Size = New System.Drawing.Size(760, 370)
        Me.dgvMarks.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(672, 517)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'FrmEndSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgvMarks)
        Me.Controls.Add(Me.tlpSummary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmEndSummary"
        Me.Text = "End Summary"
        Me.tlpSummary.ResumeLayout(False)
        Me.tlpSummary.PerformLayout()
        CType(Me.dgvMarks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpSummary As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCourseName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblASID As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTotalMarks As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMaxMark As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblMarksInWords As System.Windows.Forms.Label
    Friend WithEvents dgvMarks As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
