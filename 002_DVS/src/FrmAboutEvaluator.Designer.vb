Imports App.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAboutEvaluator
    Inherits Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAboutEvaluator))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblauthorid = New System.Windows.Forms.Label
        Me.lblqualification = New System.Windows.Forms.Label
        Me.lbldesignation = New System.Windows.Forms.Label
        Me.lblmailid = New System.Windows.Forms.Label
        Me.lbladdress = New System.Windows.Forms.Label
        Me.lblbcollegename = New System.Windows.Forms.Label
        Me.lblcity = New System.Windows.Forms.Label
        Me.lblstate = New System.Windows.Forms.Label
        Me.lblcountry = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LBCourse = New System.Windows.Forms.ListBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(97, 85)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = StringTable.DecodeStringAt35130Length12()
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = StringTable.DecodeString277()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(97, 117)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = StringTable.ReadTextAt20998Len12()
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = StringTable.DecodeString278()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(97, 151)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = StringTable.ReadTextAt31196Len12()
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = StringTable.DecodeString279()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(97, 185)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = StringTable.ReadTextAt44624Len12()
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = StringTable.DecodeString280()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(97, 219)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = StringTable.DecodeStringAt57770Length12()
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = StringTable.DecodeString281()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(97, 328)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = StringTable.ReadTextAt43072Len12()
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = StringTable.DecodeString282()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Gray
        Me.Label7.Location = New System.Drawing.Point(197, 83)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = StringTable.ReadTextAt56064Len12()
        Me.Label7.Size = New System.Drawing.Size(13, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = StringTable.ReadTextAt3140Len2()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(197, 118)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = StringTable.ReadTextAt55760Len12()
        Me.Label8.Size = New System.Drawing.Size(13, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = StringTable.ReadTextAt3140Len2()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(197, 150)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = StringTable.DecodeText55558Len12()
        Me.Label9.Size = New System.Drawing.Size(13, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = StringTable.ReadTextAt3140Len2()
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Gray
        Me.Label10.Location = New System.Drawing.Point(197, 184)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = StringTable.ReadTextAt55094Len14()
        Me.Label10.Size = New System.Drawing.Size(13, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = StringTable.ReadTextAt3140Len2()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Gray
        Me.Label11.Location = New System.Drawing.Point(197, 218)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = StringTable.ReadTextAt41202Len14()
        Me.Label11.Size = New System.Drawing.Size(13, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = StringTable.ReadTextAt3140Len2()
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Gray
        Me.Label12.Location = New System.Drawing.Point(197, 327)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = StringTable.DecodeText54732Len14()
        Me.Label12.Size = New System.Drawing.Size(13, 16)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = StringTable.ReadTextAt3140Len2()
        '
        'lblauthorid
        '
        Me.lblauthorid.AutoSize = True
        Me.lblauthorid.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblauthorid.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblauthorid.Location = New System.Drawing.Point(235, 87)
        Me.lblauthorid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblauthorid.Name = StringTable.DecodeText55376Len22()
        Me.lblauthorid.Size = New System.Drawing.Size(58, 13)
        Me.lblauthorid.TabIndex = 12
        Me.lblauthorid.Text = StringTable.DecodeText54234Len14()
        Me.lblauthorid.Visible = False
        '
        'lblqualification
        '
        Me.lblqualification.AutoSize = True
        Me.lblqualification.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblqualification.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblqualification.Location = New System.Drawing.Point(235, 121)
        Me.lblqualification.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblqualification.Name = StringTable.DecodeString283()
        Me.lblqualification.Size = New System.Drawing.Size(58, 13)
        Me.lblqualification.TabIndex = 13
        Me.lblqualification.Text = StringTable.DecodeString284()
        Me.lblqualification.Visible = False
        '
        'lbldesignation
        '
        Me.lbldesignation.AutoSize = True
        Me.lbldesignation.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldesignation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lbldesignation.Location = New System.Drawing.Point(235, 154)
        Me.lbldesignation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldesignation.Name = StringTable.DecodeText38788Len28()
        Me.lbldesignation.Size = New System.Drawing.Size(58, 13)
        Me.lbldesignation.TabIndex = 14
        Me.lbldesignation.Text = StringTable.ReadTextAt51792Len14()
        Me.lbldesignation.Visible = False
        '
        'lblmailid
        '
        Me.lblmailid.AutoSize = True
        Me.lblmailid.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmailid.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblmailid.Location = New System.Drawing.Point(235, 187)
        Me.lblmailid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblmailid.Name = StringTable.DecodeString285()
        Me.lblmailid.Size = New System.Drawing.Size(58, 13)
        Me.lblmailid.TabIndex = 15
        Me.lblmailid.Text = StringTable.DecodeText50996Len14()
        Me.lblmailid.Visible = False
        '
        'lbladdress
        '
        Me.lbladdress.AutoSize = True
        Me.lbladdress.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbladdress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lbladdress.Location = New System.Drawing.Point(235, 224)
        Me.lbladdress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbladdress.Name = StringTable.DecodeString286()
        Me.lbladdress.Size = New System.Drawing.Size(58, 13)
        Me.lbladdress.TabIndex = 16
        Me.lbladdress.Text = StringTable.DecodeString287()
        Me.lbladdress.Visible = False
        '
        'lblbcollegename
        '
        Me.lblbcollegename.AutoSize = True
        Me.lblbcollegename.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbcollegename.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblbcollegename.Location = New System.Drawing.Point(232, 330)
        Me.lblbcollegename.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbcollegename.Name = StringTable.DecodeString288()
        Me.lblbcollegename.Size = New System.Drawing.Size(58, 13)
        Me.lblbcollegename.TabIndex = 17
        Me.lblbcollegename.Text = StringTable.ReadTextAt35130Len14()
        Me.lblbcollegename.Visible = False
        '
        'lblcity
        '
        Me.lblcity.AutoSize = True
        Me.lblcity.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblcity.Location = New System.Drawing.Point(235, 249)
        Me.lblcity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcity.Name = StringTable.DecodeString289()
        Me.lblcity.Size = New System.Drawing.Size(58, 13)
        Me.lblcity.TabIndex = 19
        Me.lblcity.Text = StringTable.DecodeString287()
        Me.lblcity.Visible = False
        '
        'lblstate
        '
        Me.lblstate.AutoSize = True
        Me.lblstate.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblstate.Location = New System.Drawing.Point(235, 271)
        Me.lblstate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblstate.Name = StringTable.DecodeString290()
        Me.lblstate.Size = New System.Drawing.Size(58, 13)
        Me.lblstate.TabIndex = 20
        Me.lblstate.Text = StringTable.DecodeString287()
        Me.lblstate.Visible = False
        '
        'lblcountry
        '
        Me.lblcountry.AutoSize = True
        Me.lblcountry.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcountry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblcountry.Location = New System.Drawing.Point(235, 296)
        Me.lblcountry.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcountry.Name = StringTable.DecodeString291()
        Me.lblcountry.Size = New System.Drawing.Size(58, 13)
        Me.lblcountry.TabIndex = 21
        Me.lblcountry.Text = StringTable.DecodeString287()
        Me.lblcountry.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.evaluatorprofile
        Me.PictureBox1.Location = New System.Drawing.Point(91, 14)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PictureBox1.Name = StringTable.StringAt42334Len22()
        Me.PictureBox1.Size = New System.Drawing.Size(900, 48)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(1, 0)
        Me.Panel1.Name = StringTable.ReadTextAt8052Len12()
        Me.Panel1.Size = New System.Drawing.Size(36, 655)
        Me.Panel1.TabIndex = 24
        '
        'LBCourse
        '
        Me.LBCourse.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.LBCourse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBCourse.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBCourse.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.LBCourse.FormattingEnabled = True
        Me.LBCourse.Location = New System.Drawing.Point(231, 356)
        Me.LBCourse.Name = StringTable.DecodeString292()
        Me.LBCourse.Size = New System.Drawing.Size(623, 93)
        Me.LBCourse.TabIndex = 25
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(97, 356)
        Me.Label15.Name = StringTable.ReadTextAt51792Len14()
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = StringTable.DecodeString293()
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Gray
        Me.Label16.Location = New System.Drawing.Point(197, 354)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = StringTable.DecodeText50996Len14()
        Me.Label16.Size = New System.Drawing.Size(13, 16)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = StringTable.ReadTextAt3140Len2()
        '
        'FrmAboutEvaluator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 655)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.LBCourse)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblcountry)
        Me.Controls.Add(Me.lblstate)
        Me.Controls.Add(Me.lblcity)
        Me.Controls.Add(Me.lblbcollegename)
        Me.Controls.Add(Me.lbladdress)
        Me.Controls.Add(Me.lblmailid)
        Me.Controls.Add(Me.lbldesignation)
        Me.Controls.Add(Me.lblqualification)
        Me.Controls.Add(Me.lblauthorid)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject(StringTable.ReadTextAt54996Len20()), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = StringTable.DecodeString294()
        Me.Text = StringTable.DecodeString294()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblauthorid As System.Windows.Forms.Label
    Friend WithEvents lblqualification As System.Windows.Forms.Label
    Friend WithEvents lbldesignation As System.Windows.Forms.Label
    Friend WithEvents lblmailid As System.Windows.Forms.Label
    Friend WithEvents lbladdress As System.Windows.Forms.Label
    Friend WithEvents lblbcollegename As System.Windows.Forms.Label
    Friend WithEvents lblcity As System.Windows.Forms.Label
    Friend WithEvents lblstate As System.Windows.Forms.Label
    Friend WithEvents lblcountry As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBCourse As System.Windows.Forms.ListBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
End Class
