<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSummaryReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSummaryReport))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ddlCourses = New System.Windows.Forms.ComboBox()
        Me.crvreport = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.lnkBack = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnView = New System.Windows.Forms.Button()
        Me.ddlDates = New System.Windows.Forms.ComboBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cbExams = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbReportType = New System.Windows.Forms.ComboBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(62, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Subjects :"
        '
        'ddlCourses
        '
        Me.ddlCourses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCourses.FormattingEnabled = True
        Me.ddlCourses.Items.AddRange(New Object() {"All"})
        Me.ddlCourses.Location = New System.Drawing.Point(124, 142)
        Me.ddlCourses.Name = "ddlCourses"
        Me.ddlCourses.Size = New System.Drawing.Size(285, 21)
        Me.ddlCourses.TabIndex = 1
        '
        'crvreport
        '
        Me.crvreport.ActiveViewIndex = -1
        Me.crvreport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crvreport.DisplayGroupTree = False
        Me.crvreport.Location = New System.Drawing.Point(68, 171)
        Me.crvreport.Name = "crvreport"
        Me.crvreport.SelectionFormula = ""
        Me.crvreport.Size = New System.Drawing.Size(929, 481)
        Me.crvreport.TabIndex = 4
        Me.crvreport.ViewTimeSelectionFormula = ""
        '
        'lnkBack
        '
        Me.lnkBack.AutoSize = True
        Me.lnkBack.Enabled = False
        Me.lnkBack.Location = New System.Drawing.Point(862, 119)
        Me.lnkBack.Name = "lnkBack"
        Me.lnkBack.Size = New System.Drawing.Size(32, 13)
        Me.lnkBack.TabIndex = 48
        Me.lnkBack.TabStop = True
        Me.lnkBack.Text = "Back"
        Me.lnkBack.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lnkBack.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(439, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Date:"
        '
        'btnView
        '
        Me.btnView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.btnView.Location = New System.Drawing.Point(735, 143)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 23)
        Me.btnView.TabIndex = 3
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'ddlDates
        '
        Me.ddlDates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDates.FormattingEnabled = True
        Me.ddlDates.Location = New System.Drawing.Point(479, 145)
        Me.ddlDates.Name = "ddlDates"
        Me.ddlDates.Size = New System.Drawing.Size(104, 21)
        Me.ddlDates.TabIndex = 2
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.DVS.My.Resources.Resources.valsummaryreport
        Me.PictureBox2.Location = New System.Drawing.Point(68, 12)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(900, 48)
        Me.PictureBox2.TabIndex = 37
        Me.PictureBox2.TabStop = False
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(1, 2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(36, 650)
        Me.Panel6.TabIndex = 25
        '
        'cbExams
        '
        Me.cbExams.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExams.FormattingEnabled = True
        Me.cbExams.Location = New System.Drawing.Point(124, 75)
        Me.cbExams.Name = "cbExams"
        Me.cbExams.Size = New System.Drawing.Size(459, 21)
        Me.cbExams.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(81, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Exam:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(43, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Report Type:"
        '
        'cbReportType
        '
        Me.cbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReportType.FormattingEnabled = True
        Me.cbReportType.Location = New System.Drawing.Point(124, 111)
        Me.cbReportType.Name = "cbReportType"
        Me.cbReportType.Size = New System.Drawing.Size(459, 21)
        Me.cbReportType.TabIndex = 56
        '
        'FrmSummaryReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1007, 650)
        Me.Controls.Add(Me.cbReportType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbExams)
        Me.Controls.Add(Me.ddlDates)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lnkBack)
        Me.Controls.Add(Me.crvreport)
        Me.Controls.Add(Me.ddlCourses)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Panel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSummaryReport"
        Me.Text = "Summary Report"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ddlCourses As System.Windows.Forms.ComboBox
    Friend WithEvents crvreport As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents lnkBack As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents ddlDates As System.Windows.Forms.ComboBox
    Friend WithEvents cbExams As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbReportType As System.Windows.Forms.ComboBox
End Class
