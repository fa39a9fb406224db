Imports App.Resources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmValuation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmValuation))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlAnswerScript = New System.Windows.Forms.ComboBox()
        Me.ddlCourse = New System.Windows.Forms.ComboBox()
        Me.PBMain = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblUniversityName = New System.Windows.Forms.Label()
        Me.Btnstart = New System.Windows.Forms.Button()
        Me.lblcoursename = New System.Windows.Forms.Label()
        Me.lblprogramname = New System.Windows.Forms.Label()
        Me.lblexamname = New System.Windows.Forms.Label()
        Me.gbImageType = New System.Windows.Forms.GroupBox()
        Me.rbColor = New System.Windows.Forms.RadioButton()
        Me.rbBlack = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblminvaluationtime = New System.Windows.Forms.Label()
        Me.lblcontactnumber = New System.Windows.Forms.Label()
        Me.lblmaxvaluationtime = New System.Windows.Forms.Label()
        Me.lblauthorname = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.bgProgress = New System.ComponentModel.BackgroundWorker()
        Me.PBMain.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.gbImageType.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(406, 16)
        Me.Label2.Name = StringTable.ReadTextAt20998Len12()
        Me.Label2.Size = New System.Drawing.Size(157, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = StringTable.DecodeStringAt66972Length40()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Name = StringTable.DecodeStringAt35130Length12()
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = StringTable.DecodeStringAt66082Length28()
        '
        'ddlAnswerScript
        '
        Me.ddlAnswerScript.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlAnswerScript.FormattingEnabled = True
        Me.ddlAnswerScript.Items.AddRange(New Object() {StringTable.ReadTextAt35216Len24()})
        Me.ddlAnswerScript.Location = New System.Drawing.Point(569, 11)
        Me.ddlAnswerScript.Name = StringTable.DecodeStringAt2314Length30()
        Me.ddlAnswerScript.Size = New System.Drawing.Size(243, 21)
        Me.ddlAnswerScript.TabIndex = 1
        '
        'ddlCourse
        '
        Me.ddlCourse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCourse.FormattingEnabled = True
        Me.ddlCourse.Location = New System.Drawing.Point(118, 11)
        Me.ddlCourse.Name = StringTable.DecodeStringAt34260Length18()
        Me.ddlCourse.Size = New System.Drawing.Size(282, 21)
        Me.ddlCourse.TabIndex = 0
        '
        'PBMain
        '
        Me.PBMain.BackColor = System.Drawing.Color.White
        Me.PBMain.Controls.Add(Me.Panel5)
        Me.PBMain.Controls.Add(Me.gbImageType)
        Me.PBMain.Controls.Add(Me.ddlCourse)
        Me.PBMain.Controls.Add(Me.Panel4)
        Me.PBMain.Controls.Add(Me.ddlAnswerScript)
        Me.PBMain.Controls.Add(Me.Label2)
        Me.PBMain.Controls.Add(Me.Label1)
        Me.PBMain.Location = New System.Drawing.Point(37, 36)
        Me.PBMain.Name = StringTable.DecodeStringAt18956Length12()
        Me.PBMain.Size = New System.Drawing.Size(950, 590)
        Me.PBMain.TabIndex = 90
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = My.Resources.Resources.startvalbgborder1
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel5.Controls.Add(Me.lblUniversityName)
        Me.Panel5.Controls.Add(Me.Btnstart)
        Me.Panel5.Controls.Add(Me.lblcoursename)
        Me.Panel5.Controls.Add(Me.lblprogramname)
        Me.Panel5.Controls.Add(Me.lblexamname)
        Me.Panel5.Location = New System.Drawing.Point(55, 59)
        Me.Panel5.Name = StringTable.ReadTextAt64374Len12()
        Me.Panel5.Size = New System.Drawing.Size(523, 164)
        Me.Panel5.TabIndex = 123
        '
        'lblUniversityName
        '
        Me.lblUniversityName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUniversityName.AutoSize = True
        Me.lblUniversityName.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUniversityName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblUniversityName.Location = New System.Drawing.Point(179, 16)
        Me.lblUniversityName.Name = StringTable.DecodeStringAt64124Length34()
        Me.lblUniversityName.Size = New System.Drawing.Size(129, 14)
        Me.lblUniversityName.TabIndex = 92
        Me.lblUniversityName.Text = StringTable.DecodeStringAt64124Length34()
        Me.lblUniversityName.Visible = False
        '
        'Btnstart
        '
        Me.Btnstart.BackgroundImage = My.Resources.Resources.startbutton
        Me.Btnstart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Btnstart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btnstart.FlatAppearance.BorderSize = 0
        Me.Btnstart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btnstart.Location = New System.Drawing.Point(204, 126)
        Me.Btnstart.Name = StringTable.DecodeStringAt674Length16()
        Me.Btnstart.Size = New System.Drawing.Size(67, 26)
        Me.Btnstart.TabIndex = 119
        Me.Btnstart.UseVisualStyleBackColor = True
        Me.Btnstart.Visible = False
        '
        'lblcoursename
        '
        Me.lblcoursename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcoursename.AutoSize = True
        Me.lblcoursename.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcoursename.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblcoursename.Location = New System.Drawing.Point(22, 55)
        Me.lblcoursename.Name = StringTable.ReadTextAt64890Len26()
        Me.lblcoursename.Size = New System.Drawing.Size(0, 16)
        Me.lblcoursename.TabIndex = 94
        '
        'lblprogramname
        '
        Me.lblprogramname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblprogramname.AutoSize = True
        Me.lblprogramname.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprogramname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblprogramname.Location = New System.Drawing.Point(22, 32)
        Me.lblprogramname.Name = StringTable.DecodeStringAt63326Length28()
        Me.lblprogramname.Size = New System.Drawing.Size(0, 13)
        Me.lblprogramname.TabIndex = 95
        '
        'lblexamname
        '
        Me.lblexamname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblexamname.AutoSize = True
        Me.lblexamname.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexamname.ForeColor = System.Drawing.Color.Navy
        Me.lblexamname.Location = New System.Drawing.Point(21, 100)
        Me.lblexamname.Name = StringTable.DecodeStringAt62590Length22()
        Me.lblexamname.Size = New System.Drawing.Size(0, 13)
        Me.lblexamname.TabIndex = 122
        '
        'gbImageType
        '
        Me.gbImageType.Controls.Add(Me.rbColor)
        Me.gbImageType.Controls.Add(Me.rbBlack)
        Me.gbImageType.Location = New System.Drawing.Point(55, 240)
        Me.gbImageType.Name = StringTable.DecodeStringAt16258Length22()
        Me.gbImageType.Size = New System.Drawing.Size(523, 84)
        Me.gbImageType.TabIndex = 126
        Me.gbImageType.TabStop = False
        Me.gbImageType.Text = StringTable.DecodeStringAt61698Length20()
        Me.gbImageType.Visible = False
        '
        'rbColor
        '
        Me.rbColor.AutoSize = True
        Me.rbColor.Checked = True
        Me.rbColor.Location = New System.Drawing.Point(39, 32)
        Me.rbColor.Name = StringTable.DecodeStringAt61146Length14()
        Me.rbColor.Size = New System.Drawing.Size(81, 17)
        Me.rbColor.TabIndex = 125
        Me.rbColor.TabStop = True
        Me.rbColor.Text = StringTable.DecodeStringAt36784Length22()
        Me.rbColor.UseVisualStyleBackColor = True
        '
        'rbBlack
        '
        Me.rbBlack.AutoSize = True
        Me.rbBlack.Enabled = False
        Me.rbBlack.Location = New System.Drawing.Point(204, 32)
        Me.rbBlack.Name = StringTable.DecodeStringAt60252Length14()
        Me.rbBlack.Size = New System.Drawing.Size(104, 17)
        Me.rbBlack.TabIndex = 124
        Me.rbBlack.Text = StringTable.DecodeStringAt60034Length30()
        Me.rbBlack.UseVisualStyleBackColor = True
        Me.rbBlack.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackgroundImage = My.Resources.Resources.generalinstructions
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.lblminvaluationtime)
        Me.Panel4.Controls.Add(Me.lblcontactnumber)
        Me.Panel4.Controls.Add(Me.lblmaxvaluationtime)
        Me.Panel4.Controls.Add(Me.lblauthorname)
        Me.Panel4.Location = New System.Drawing.Point(600, 51)
        Me.Panel4.Name = StringTable.ReadTextAt17712Len12()
        Me.Panel4.Size = New System.Drawing.Size(336, 273)
        Me.Panel4.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(14, 48)
        Me.Label3.Name = StringTable.ReadTextAt31196Len12()
        Me.Label3.Size = New System.Drawing.Size(296, 143)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = resources.GetString(StringTable.DecodeStringAt58820Length22())
        '
        'lblminvaluationtime
        '
        Me.lblminvaluationtime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblminvaluationtime.AutoSize = True
        Me.lblminvaluationtime.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblminvaluationtime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblminvaluationtime.Location = New System.Drawing.Point(14, 225)
        Me.lblminvaluationtime.Name = StringTable.DecodeStringAt58044Length38()
        Me.lblminvaluationtime.Size = New System.Drawing.Size(157, 14)
        Me.lblminvaluationtime.TabIndex = 16
        Me.lblminvaluationtime.Text = StringTable.DecodeStringAt44416Length44()
        Me.lblminvaluationtime.Visible = False
        '
        'lblcontactnumber
        '
        Me.lblcontactnumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcontactnumber.AutoSize = True
        Me.lblcontactnumber.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcontactnumber.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblcontactnumber.Location = New System.Drawing.Point(177, 242)
        Me.lblcontactnumber.Name = StringTable.DecodeStringAt55794Length32()
        Me.lblcontactnumber.Size = New System.Drawing.Size(35, 13)
        Me.lblcontactnumber.TabIndex = 13
        Me.lblcontactnumber.Text = StringTable.DecodeStringAt55070Length10()
        Me.lblcontactnumber.Visible = False
        '
        'lblmaxvaluationtime
        '
        Me.lblmaxvaluationtime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblmaxvaluationtime.AutoSize = True
        Me.lblmaxvaluationtime.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmaxvaluationtime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblmaxvaluationtime.Location = New System.Drawing.Point(14, 242)
        Me.lblmaxvaluationtime.Name = StringTable.DecodeStringAt54886Length38()
        Me.lblmaxvaluationtime.Size = New System.Drawing.Size(161, 14)
        Me.lblmaxvaluationtime.TabIndex = 17
        Me.lblmaxvaluationtime.Text = StringTable.DecodeStringAt43100Length44()
        Me.lblmaxvaluationtime.Visible = False
        '
        'lblauthorname
        '
        Me.lblauthorname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblauthorname.AutoSize = True
        Me.lblauthorname.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblauthorname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblauthorname.Location = New System.Drawing.Point(177, 225)
        Me.lblauthorname.Name = StringTable.DecodeStringAt7162Length26()
        Me.lblauthorname.Size = New System.Drawing.Size(35, 13)
        Me.lblauthorname.TabIndex = 12
        Me.lblauthorname.Text = StringTable.DecodeStringAt55070Length10()
        Me.lblauthorname.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(0, 1)
        Me.Panel2.Name = StringTable.ReadTextAt41446Len12()
        Me.Panel2.Size = New System.Drawing.Size(36, 650)
        Me.Panel2.TabIndex = 91
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = My.Resources.Resources.startvaluationheading
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Location = New System.Drawing.Point(37, 0)
        Me.Panel1.Name = StringTable.ReadTextAt8052Len12()
        Me.Panel1.Size = New System.Drawing.Size(950, 36)
        Me.Panel1.TabIndex = 89
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject(StringTable.DecodeStringAt52730Length44()), System.Drawing.Image)
        Me.Panel3.Location = New System.Drawing.Point(0, 36)
        Me.Panel3.Name = StringTable.ReadTextAt16302Len12()
        Me.Panel3.Size = New System.Drawing.Size(36, 655)
        Me.Panel3.TabIndex = 25
        '
        'FrmValuation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1023, 650)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PBMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = StringTable.DecodeStringAt8714Length24()
        Me.Text = StringTable.DecodeStringAt51062Length56()
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PBMain.ResumeLayout(False)
        Me.PBMain.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.gbImageType.ResumeLayout(False)
        Me.gbImageType.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlAnswerScript As System.Windows.Forms.ComboBox
    Friend WithEvents ddlCourse As System.Windows.Forms.ComboBox
    Friend WithEvents PBMain As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblcontactnumber As System.Windows.Forms.Label
    Friend WithEvents lblauthorname As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblmaxvaluationtime As System.Windows.Forms.Label
    Friend WithEvents lblminvaluationtime As System.Windows.Forms.Label
    Friend WithEvents Btnstart As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblexamname As System.Windows.Forms.Label
    Friend WithEvents lblcoursename As System.Windows.Forms.Label
    Friend WithEvents lblprogramname As System.Windows.Forms.Label
    Friend WithEvents lblUniversityName As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents bgProgress As System.ComponentModel.BackgroundWorker
    Friend WithEvents gbImageType As System.Windows.Forms.GroupBox
    Friend WithEvents rbColor As System.Windows.Forms.RadioButton
    Friend WithEvents rbBlack As System.Windows.Forms.RadioButton

End Class
