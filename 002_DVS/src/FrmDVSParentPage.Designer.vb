Imports App.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDVSParentPage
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDVSParentPage))
        Me.TSessionTime = New System.Windows.Forms.Timer(Me.components)
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FaqButton = New System.Windows.Forms.Button()
        Me.wbScrollingNews = New System.Windows.Forms.WebBrowser()
        Me.lblIPAddress = New System.Windows.Forms.Label()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblauthorname = New System.Windows.Forms.Label()
        Me.lblcollege = New System.Windows.Forms.Label()
        Me.lbldepartment = New System.Windows.Forms.Label()
        Me.lbldesignation = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDeAllocation = New System.Windows.Forms.Button()
        Me.btnChangePassword = New System.Windows.Forms.Button()
        Me.PBHome = New System.Windows.Forms.PictureBox()
        Me.LbtnRegistration = New System.Windows.Forms.LinkLabel()
        Me.lblcurrentdatetime = New System.Windows.Forms.Label()
        Me.BtnStartValuation = New System.Windows.Forms.Button()
        Me.BtnAllocation = New System.Windows.Forms.Button()
        Me.BtnSummary = New System.Windows.Forms.Button()
        Me.BtnProfile = New System.Windows.Forms.Button()
        Me.lblauthorid = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PBHome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TSessionTime
        '
        Me.TSessionTime.Interval = 1000
        '
        'ContentPanel
        '
        Me.ContentPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Location = New System.Drawing.Point(0, 131)
        Me.ContentPanel.Name = "PBfrm"
        Me.ContentPanel.Size = New System.Drawing.Size(1024, 598)
        Me.ContentPanel.TabIndex = 11
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.BackgroundImage = My.Resources.Resources.logout
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt73548Len40()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Red
        Me.Button4.Location = New System.Drawing.Point(997, 80)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(30, 22)
        Me.Button4.TabIndex = 0
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel1.BackgroundImage = My.Resources.Resources.topbanner_quasatix
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.FaqButton)
        Me.Panel1.Controls.Add(Me.wbScrollingNews)
        Me.Panel1.Controls.Add(Me.lblIPAddress)
        Me.Panel1.Controls.Add(Me.btnDownload)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.btnDeAllocation)
        Me.Panel1.Controls.Add(Me.btnChangePassword)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.PBHome)
        Me.Panel1.Controls.Add(Me.LbtnRegistration)
        Me.Panel1.Controls.Add(Me.lblcurrentdatetime)
        Me.Panel1.Controls.Add(Me.BtnStartValuation)
        Me.Panel1.Controls.Add(Me.BtnAllocation)
        Me.Panel1.Controls.Add(Me.BtnSummary)
        Me.Panel1.Controls.Add(Me.BtnProfile)
        Me.Panel1.Controls.Add(Me.lblauthorid)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1024, 136)
        Me.Panel1.TabIndex = 9
        '
        'FaqButton
        '
        Me.FaqButton.BackgroundImage = My.Resources.Resources.faq1
        Me.FaqButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.FaqButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FaqButton.FlatAppearance.BorderSize = 0
        Me.FaqButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FaqButton.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FaqButton.Location = New System.Drawing.Point(684, 107)
        Me.FaqButton.Name = "blbFAQ"
        Me.FaqButton.Size = New System.Drawing.Size(28, 20)
        Me.FaqButton.TabIndex = 18
        Me.FaqButton.UseVisualStyleBackColor = True
        Me.FaqButton.Visible = False
        '
        'wbScrollingNews
        '
        Me.wbScrollingNews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbScrollingNews.Location = New System.Drawing.Point(727, 107)
        Me.wbScrollingNews.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbScrollingNews.Name = "wbScrollingNews"
        Me.wbScrollingNews.ScrollBarsEnabled = False
        Me.wbScrollingNews.Size = New System.Drawing.Size(264, 20)
        Me.wbScrollingNews.TabIndex = 17
        '
        'lblIPAddress
        '
        Me.lblIPAddress.AutoSize = True
        Me.lblIPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblIPAddress.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt73548Len40()), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPAddress.ForeColor = System.Drawing.Color.White
        Me.lblIPAddress.Location = New System.Drawing.Point(72, 85)
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.Size = New System.Drawing.Size(10, 13)
        Me.lblIPAddress.TabIndex = 16
        Me.lblIPAddress.Text = "-"
        '
        'btnDownload
        '
        Me.btnDownload.BackgroundImage = CType(resources.GetObject("btnDownload.BackgroundImage"), System.Drawing.Image)
        Me.btnDownload.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDownload.FlatAppearance.BorderSize = 0
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownload.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownload.Location = New System.Drawing.Point(620, 108)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(53, 18)
        Me.btnDownload.TabIndex = 14
        Me.btnDownload.UseVisualStyleBackColor = True
        Me.btnDownload.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.lblauthorname)
        Me.Panel2.Controls.Add(Me.lblcollege)
        Me.Panel2.Controls.Add(Me.lbldepartment)
        Me.Panel2.Controls.Add(Me.lbldesignation)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(558, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(343, 74)
        Me.Panel2.TabIndex = 0
        '
        'lblauthorname
        '
        Me.lblauthorname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblauthorname.AutoSize = True
        Me.lblauthorname.BackColor = System.Drawing.Color.Transparent
        Me.lblauthorname.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblauthorname.ForeColor = System.Drawing.Color.White
        Me.lblauthorname.Location = New System.Drawing.Point(79, 11)
        Me.lblauthorname.Name = "lblauthorname"
        Me.lblauthorname.Size = New System.Drawing.Size(102, 14)
        Me.lblauthorname.TabIndex = 1
        Me.lblauthorname.Text = "lblauthorname"
        '
        'lblcollege
        '
        Me.lblcollege.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcollege.AutoSize = True
        Me.lblcollege.BackColor = System.Drawing.Color.Transparent
        Me.lblcollege.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcollege.ForeColor = System.Drawing.Color.White
        Me.lblcollege.Location = New System.Drawing.Point(6, 60)
        Me.lblcollege.Name = "lblcollege"
        Me.lblcollege.Size = New System.Drawing.Size(12, 13)
        Me.lblcollege.TabIndex = 5
        Me.lblcollege.Text = ":"
        '
        'lbldepartment
        '
        Me.lbldepartment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbldepartment.AutoSize = True
        Me.lbldepartment.BackColor = System.Drawing.Color.Transparent
        Me.lbldepartment.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartment.ForeColor = System.Drawing.Color.White
        Me.lbldepartment.Location = New System.Drawing.Point(6, 43)
        Me.lbldepartment.Name = "lbldepartment"
        Me.lbldepartment.Size = New System.Drawing.Size(12, 13)
        Me.lbldepartment.TabIndex = 4
        Me.lbldepartment.Text = ":"
        '
        'lbldesignation
        '
        Me.lbldesignation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbldesignation.AutoSize = True
        Me.lbldesignation.BackColor = System.Drawing.Color.Transparent
        Me.lbldesignation.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldesignation.ForeColor = System.Drawing.Color.White
        Me.lbldesignation.Location = New System.Drawing.Point(5, 26)
        Me.lbldesignation.Name = "lbldesignation"
        Me.lbldesignation.Size = New System.Drawing.Size(12, 13)
        Me.lbldesignation.TabIndex = 3
        Me.lbldesignation.Text = ":"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = CStr(StringTable.DecodeText5748Len14())
        '
        'btnDeAllocation
        '
        Me.btnDeAllocation.BackgroundImage = CType(resources.GetObject("btnDeAllocation.BackgroundImage"), System.Drawing.Image)
        Me.btnDeAllocation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDeAllocation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeAllocation.FlatAppearance.BorderSize = 0
        Me.btnDeAllocation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeAllocation.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeAllocation.Location = New System.Drawing.Point(424, 109)
        Me.btnDeAllocation.Name = "btnDeAllocation"
        Me.btnDeAllocation.Size = New System.Drawing.Size(80, 18)
        Me.btnDeAllocation.TabIndex = 14
        Me.btnDeAllocation.UseVisualStyleBackColor = False
        Me.btnDeAllocation.Visible = False
        '
        'btnChangePassword
        '
        Me.btnChangePassword.BackgroundImage = CType(resources.GetObject("btnChangePassword.BackgroundImage"), System.Drawing.Image)
        Me.btnChangePassword.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnChangePassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChangePassword.FlatAppearance.BorderSize = 0
        Me.btnChangePassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePassword.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangePassword.Location = New System.Drawing.Point(512, 110)
        Me.btnChangePassword.Name = "btnChangePassword"
        Me.btnChangePassword.Size = New System.Drawing.Size(98, 18)
        Me.btnChangePassword.TabIndex = 13
        Me.btnChangePassword.UseVisualStyleBackColor = True
        Me.btnChangePassword.Visible = False
        '
        'PBHome
        '
        Me.PBHome.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBHome.BackColor = System.Drawing.Color.Transparent
        Me.PBHome.BackgroundImage = My.Resources.Resources.homebutton
        Me.PBHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PBHome.Location = New System.Drawing.Point(997, 106)
        Me.PBHome.Name = "PBHome"
        Me.PBHome.Size = New System.Drawing.Size(26, 25)
        Me.PBHome.TabIndex = 8
        Me.PBHome.TabStop = False
        '
        'LbtnRegistration
        '
        Me.LbtnRegistration.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbtnRegistration.AutoSize = True
        Me.LbtnRegistration.BackColor = System.Drawing.Color.Transparent
        Me.LbtnRegistration.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbtnRegistration.ForeColor = System.Drawing.Color.White
        Me.LbtnRegistration.LinkColor = System.Drawing.Color.White
        Me.LbtnRegistration.Location = New System.Drawing.Point(561, 85)
        Me.LbtnRegistration.Name = "LbtnRegistration"
        Me.LbtnRegistration.Size = New System.Drawing.Size(147, 13)
        Me.LbtnRegistration.TabIndex = 9
        Me.LbtnRegistration.TabStop = True
        Me.LbtnRegistration.Text = CStr(StringTable.DecodeText58608Len42())
        Me.LbtnRegistration.Visible = False
        '
        'lblcurrentdatetime
        '
        Me.lblcurrentdatetime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcurrentdatetime.AutoSize = True
        Me.lblcurrentdatetime.BackColor = System.Drawing.Color.Transparent
        Me.lblcurrentdatetime.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt73548Len40()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcurrentdatetime.ForeColor = System.Drawing.Color.White
        Me.lblcurrentdatetime.Location = New System.Drawing.Point(724, 85)
        Me.lblcurrentdatetime.Name = "lblcurrentdatetime"
        Me.lblcurrentdatetime.Size = New System.Drawing.Size(11, 13)
        Me.lblcurrentdatetime.TabIndex = 0
        Me.lblcurrentdatetime.Text = "-"
        '
        'BtnStartValuation
        '
        Me.BtnStartValuation.BackgroundImage = My.Resources.Resources.startvaluation1
        Me.BtnStartValuation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnStartValuation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnStartValuation.FlatAppearance.BorderSize = 0
        Me.BtnStartValuation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStartValuation.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnStartValuation.Location = New System.Drawing.Point(329, 109)
        Me.BtnStartValuation.Name = "BtnStartValuation"
        Me.BtnStartValuation.Size = New System.Drawing.Size(85, 18)
        Me.BtnStartValuation.TabIndex = 0
        Me.BtnStartValuation.UseVisualStyleBackColor = True
        Me.BtnStartValuation.Visible = False
        '
        'BtnAllocation
        '
        Me.BtnAllocation.BackgroundImage = My.Resources.Resources.todayallocation1
        Me.BtnAllocation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnAllocation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAllocation.FlatAppearance.BorderSize = 0
        Me.BtnAllocation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAllocation.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAllocation.Location = New System.Drawing.Point(8, 109)
        Me.BtnAllocation.Name = "BtnAllocation"
        Me.BtnAllocation.Size = New System.Drawing.Size(100, 18)
        Me.BtnAllocation.TabIndex = 0
        Me.BtnAllocation.UseVisualStyleBackColor = True
        Me.BtnAllocation.Visible = False
        '
        'BtnSummary
        '
        Me.BtnSummary.BackgroundImage = My.Resources.Resources.valuationsummary1
        Me.BtnSummary.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnSummary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSummary.FlatAppearance.BorderSize = 0
        Me.BtnSummary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSummary.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSummary.Location = New System.Drawing.Point(215, 109)
        Me.BtnSummary.Name = "BtnSummary"
        Me.BtnSummary.Size = New System.Drawing.Size(104, 18)
        Me.BtnSummary.TabIndex = 0
        Me.BtnSummary.UseVisualStyleBackColor = True
        Me.BtnSummary.Visible = False
        '
        'BtnProfile
        '
        Me.BtnProfile.BackgroundImage = My.Resources.Resources.eval1
        Me.BtnProfile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnProfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnProfile.FlatAppearance.BorderSize = 0
        Me.BtnProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnProfile.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnProfile.Location = New System.Drawing.Point(114, 109)
        Me.BtnProfile.Name = "BtnProfile"
        Me.BtnProfile.Size = New System.Drawing.Size(93, 18)
        Me.BtnProfile.TabIndex = 0
        Me.BtnProfile.UseVisualStyleBackColor = True
        Me.BtnProfile.Visible = False
        '
        'lblauthorid
        '
        Me.lblauthorid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblauthorid.AutoSize = True
        Me.lblauthorid.BackColor = System.Drawing.Color.Transparent
        Me.lblauthorid.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblauthorid.ForeColor = System.Drawing.Color.Black
        Me.lblauthorid.Location = New System.Drawing.Point(809, 8)
        Me.lblauthorid.Name = "lblauthorid"
        Me.lblauthorid.Size = New System.Drawing.Size(78, 14)
        Me.lblauthorid.TabIndex = 0
        Me.lblauthorid.Text = "lblauthorid"
        Me.lblauthorid.Visible = False
        '
        'FrmDVSParentPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Button4
        Me.ClientSize = New System.Drawing.Size(1028, 732)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "FrmDVSParentPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FrmDVSParentPage"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PBHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TSessionTime As System.Windows.Forms.Timer
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents lblcurrentdatetime As System.Windows.Forms.Label
    Friend WithEvents PBHome As System.Windows.Forms.PictureBox
    Friend WithEvents BtnProfile As System.Windows.Forms.Button
    Friend WithEvents BtnSummary As System.Windows.Forms.Button
    Friend WithEvents BtnStartValuation As System.Windows.Forms.Button
    Friend WithEvents BtnAllocation As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblauthorname As System.Windows.Forms.Label
    Friend WithEvents lblauthorid As System.Windows.Forms.Label
    Friend WithEvents LbtnRegistration As System.Windows.Forms.LinkLabel
    Friend WithEvents lblcollege As System.Windows.Forms.Label
    Friend WithEvents lbldepartment As System.Windows.Forms.Label
    Friend WithEvents lbldesignation As System.Windows.Forms.Label
    Friend WithEvents btnChangePassword As System.Windows.Forms.Button
    Friend WithEvents btnDeAllocation As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents lblIPAddress As System.Windows.Forms.Label
    Friend WithEvents wbScrollingNews As System.Windows.Forms.WebBrowser
    Friend WithEvents FaqButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
