<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewQuestionDetails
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
    Me.Label2 = New System.Windows.Forms.Label()
    Me.cbExams = New System.Windows.Forms.ComboBox()
    Me.ddlCourses = New System.Windows.Forms.ComboBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.PBmarkdetails = New System.Windows.Forms.Panel()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.lblqno = New System.Windows.Forms.Label()
    Me.PBDisplay = New System.Windows.Forms.Panel()
    Me.lbZoomIn = New System.Windows.Forms.LinkLabel()
    Me.pnlQuestionDetails = New System.Windows.Forms.Panel()
    Me.lblQuestionPaper = New System.Windows.Forms.LinkLabel()
    Me.lblAnswerKey = New System.Windows.Forms.LinkLabel()
    Me.pnlAKQ = New System.Windows.Forms.Panel()
    Me.PBmarkdetails.SuspendLayout
    Me.pnlQuestionDetails.SuspendLayout
    Me.pnlAKQ.SuspendLayout
    Me.SuspendLayout
    '
    'Label2
    '
    Me.Label2.AutoSize = true
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94,Byte),Integer), CType(CType(94,Byte),Integer), CType(CType(94,Byte),Integer))
    Me.Label2.Location = New System.Drawing.Point(99, 28)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(37, 13)
    Me.Label2.TabIndex = 58
    Me.Label2.Text = "Exam"
    '
    'cbExams
    '
    Me.cbExams.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbExams.FormattingEnabled = true
    Me.cbExams.Location = New System.Drawing.Point(142, 25)
    Me.cbExams.Name = "cbExams"
    Me.cbExams.Size = New System.Drawing.Size(459, 21)
    Me.cbExams.TabIndex = 55
    '
    'ddlCourses
    '
    Me.ddlCourses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ddlCourses.FormattingEnabled = true
    Me.ddlCourses.Items.AddRange(New Object() {"--Select--"})
    Me.ddlCourses.Location = New System.Drawing.Point(142, 66)
    Me.ddlCourses.Name = "ddlCourses"
    Me.ddlCourses.Size = New System.Drawing.Size(285, 21)
    Me.ddlCourses.TabIndex = 56
    '
    'Label5
    '
    Me.Label5.AutoSize = true
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94,Byte),Integer), CType(CType(94,Byte),Integer), CType(CType(94,Byte),Integer))
    Me.Label5.Location = New System.Drawing.Point(80, 72)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(56, 13)
    Me.Label5.TabIndex = 57
    Me.Label5.Text = "Subject"
    '
    'PBmarkdetails
    '
    Me.PBmarkdetails.AutoScroll = true
    Me.PBmarkdetails.BackColor = System.Drawing.Color.Transparent
    Me.PBmarkdetails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PBmarkdetails.Controls.Add(Me.Label3)
    Me.PBmarkdetails.Enabled = false
    Me.PBmarkdetails.Location = New System.Drawing.Point(142, 112)
    Me.PBmarkdetails.Name = "PBmarkdetails"
    Me.PBmarkdetails.Size = New System.Drawing.Size(946, 141)
    Me.PBmarkdetails.TabIndex = 118
    Me.PBmarkdetails.Visible = false
    '
    'Label3
    '
    Me.Label3.AutoSize = true
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Red
    Me.Label3.Location = New System.Drawing.Point(8, 30)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(0, 13)
    Me.Label3.TabIndex = 116
    '
    'lblqno
    '
    Me.lblqno.AutoSize = true
    Me.lblqno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.lblqno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94,Byte),Integer), CType(CType(94,Byte),Integer), CType(CType(94,Byte),Integer))
    Me.lblqno.Location = New System.Drawing.Point(8, 0)
    Me.lblqno.Name = "lblqno"
    Me.lblqno.Size = New System.Drawing.Size(64, 13)
    Me.lblqno.TabIndex = 119
    Me.lblqno.Text = "Question"
    '
    'PBDisplay
    '
    Me.PBDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
    Me.PBDisplay.AutoScroll = true
    Me.PBDisplay.BackColor = System.Drawing.Color.White
    Me.PBDisplay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.PBDisplay.Location = New System.Drawing.Point(7, 15)
    Me.PBDisplay.Name = "PBDisplay"
    Me.PBDisplay.Size = New System.Drawing.Size(932, 230)
    Me.PBDisplay.TabIndex = 120
    '
    'lbZoomIn
    '
    Me.lbZoomIn.AutoSize = true
    Me.lbZoomIn.Location = New System.Drawing.Point(878, 0)
    Me.lbZoomIn.Name = "lbZoomIn"
    Me.lbZoomIn.Size = New System.Drawing.Size(46, 13)
    Me.lbZoomIn.TabIndex = 104
    Me.lbZoomIn.TabStop = true
    Me.lbZoomIn.Text = "Zoom In"
    Me.lbZoomIn.Visible = false
    '
    'pnlQuestionDetails
    '
    Me.pnlQuestionDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
    Me.pnlQuestionDetails.AutoScroll = true
    Me.pnlQuestionDetails.BackColor = System.Drawing.Color.White
    Me.pnlQuestionDetails.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pnlQuestionDetails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.pnlQuestionDetails.Controls.Add(Me.PBDisplay)
    Me.pnlQuestionDetails.Controls.Add(Me.lbZoomIn)
    Me.pnlQuestionDetails.Controls.Add(Me.lblqno)
    Me.pnlQuestionDetails.Location = New System.Drawing.Point(142, 304)
    Me.pnlQuestionDetails.Name = "pnlQuestionDetails"
    Me.pnlQuestionDetails.Size = New System.Drawing.Size(946, 263)
    Me.pnlQuestionDetails.TabIndex = 121
    Me.pnlQuestionDetails.Visible = false
    '
    'lblQuestionPaper
    '
    Me.lblQuestionPaper.AutoSize = true
    Me.lblQuestionPaper.Location = New System.Drawing.Point(649, 15)
    Me.lblQuestionPaper.Name = "lblQuestionPaper"
    Me.lblQuestionPaper.Size = New System.Drawing.Size(80, 13)
    Me.lblQuestionPaper.TabIndex = 122
    Me.lblQuestionPaper.TabStop = true
    Me.lblQuestionPaper.Text = "Question Paper"
    '
    'lblAnswerKey
    '
    Me.lblAnswerKey.AutoSize = true
    Me.lblAnswerKey.Location = New System.Drawing.Point(797, 15)
    Me.lblAnswerKey.Name = "lblAnswerKey"
    Me.lblAnswerKey.Size = New System.Drawing.Size(63, 13)
    Me.lblAnswerKey.TabIndex = 123
    Me.lblAnswerKey.TabStop = true
    Me.lblAnswerKey.Text = "Answer Key"
    '
    'pnlAKQ
    '
    Me.pnlAKQ.Controls.Add(Me.lblQuestionPaper)
    Me.pnlAKQ.Controls.Add(Me.lblAnswerKey)
    Me.pnlAKQ.Location = New System.Drawing.Point(142, 259)
    Me.pnlAKQ.Name = "pnlAKQ"
    Me.pnlAKQ.Size = New System.Drawing.Size(946, 39)
    Me.pnlAKQ.TabIndex = 124
    Me.pnlAKQ.Visible = false
    '
    'frmViewQuestionDetails
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(1100, 579)
    Me.Controls.Add(Me.pnlAKQ)
    Me.Controls.Add(Me.pnlQuestionDetails)
    Me.Controls.Add(Me.PBmarkdetails)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.cbExams)
    Me.Controls.Add(Me.ddlCourses)
    Me.Controls.Add(Me.Label5)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "frmViewQuestionDetails"
    Me.Text = "frmViewQuestionDetails"
    Me.PBmarkdetails.ResumeLayout(false)
    Me.PBmarkdetails.PerformLayout
    Me.pnlQuestionDetails.ResumeLayout(false)
    Me.pnlQuestionDetails.PerformLayout
    Me.pnlAKQ.ResumeLayout(false)
    Me.pnlAKQ.PerformLayout
    Me.ResumeLayout(false)
    Me.PerformLayout

End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbExams As System.Windows.Forms.ComboBox
    Friend WithEvents ddlCourses As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PBmarkdetails As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblqno As System.Windows.Forms.Label
    Public WithEvents PBDisplay As System.Windows.Forms.Panel
    Friend WithEvents lbZoomIn As System.Windows.Forms.LinkLabel
    Public WithEvents pnlQuestionDetails As System.Windows.Forms.Panel
    Friend WithEvents lblQuestionPaper As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAnswerKey As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlAKQ As System.Windows.Forms.Panel
End Class
