<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdminParentPage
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdminParentPage))
        Me.TSessionTime = New System.Windows.Forms.Timer(Me.components)
        Me.PBfrm = New System.Windows.Forms.Panel()
        Me.btnPDFConversion = New System.Windows.Forms.Button()
        Me.btnLogOut = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBatchApp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblQuestionDetails = New System.Windows.Forms.Label()
        Me.lblViewAS = New System.Windows.Forms.Label()
        Me.lblConfiguration = New System.Windows.Forms.Label()
        Me.lblVersionNo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblresetpassword = New System.Windows.Forms.Label()
        Me.lblAuthorUnlock = New System.Windows.Forms.Label()
        Me.LbtnRegistration = New System.Windows.Forms.LinkLabel()
        Me.lblcurrentdatetime = New System.Windows.Forms.Label()
        Me.lblauthorid = New System.Windows.Forms.Label()
        Me.PBfrm.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TSessionTime
        '
        Me.TSessionTime.Interval = 1000
        '
        'PBfrm
        '
        Me.PBfrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBfrm.AutoScroll = True
        Me.PBfrm.BackColor = System.Drawing.Color.White
        Me.PBfrm.Controls.Add(Me.btnPDFConversion)
        Me.PBfrm.Location = New System.Drawing.Point(0, 131)
        Me.PBfrm.Name = ChrW(111) & ChrW(111)
        Me.PBfrm.Size = New System.Drawing.Size(1024, 598)
        Me.PBfrm.TabIndex = 11
        '
        'btnPDFConversion
        '
        Me.btnPDFConversion.Location = New System.Drawing.Point(113, 49)
        Me.btnPDFConversion.Name = ChrW(119) & ChrW(119)
        Me.btnPDFConversion.Size = New System.Drawing.Size(75, 23)
        Me.btnPDFConversion.TabIndex = 0
        Me.btnPDFConversion.Text = "PDF Conversion"
        Me.btnPDFConversion.UseVisualStyleBackColor = True
        Me.btnPDFConversion.Visible = False
        '
        'btnLogOut
        '
        Me.btnLogOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogOut.BackColor = System.Drawing.Color.Transparent
        Me.btnLogOut.BackgroundImage = Global.DVS.My.Resources.Resources.logout
        Me.btnLogOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLogOut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogOut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLogOut.FlatAppearance.BorderSize = 0
        Me.btnLogOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLogOut.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogOut.ForeColor = System.Drawing.Color.Red
        Me.btnLogOut.Location = New System.Drawing.Point(994, 110)
        Me.btnLogOut.Name = ChrW(119) & ChrW(111)
        Me.btnLogOut.Size = New System.Drawing.Size(30, 23)
        Me.btnLogOut.TabIndex = 0
        Me.btnLogOut.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel1.BackgroundImage = Global.DVS.My.Resources.Resources.topbanner_quasatix
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.btnBatchApp)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblQuestionDetails)
        Me.Panel1.Controls.Add(Me.lblViewAS)
        Me.Panel1.Controls.Add(Me.lblConfiguration)
        Me.Panel1.Controls.Add(Me.lblVersionNo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblresetpassword)
        Me.Panel1.Controls.Add(Me.lblAuthorUnlock)
        Me.Panel1.Controls.Add(Me.btnLogOut)
        Me.Panel1.Controls.Add(Me.LbtnRegistration)
        Me.Panel1.Controls.Add(Me.lblcurrentdatetime)
        Me.Panel1.Controls.Add(Me.lblauthorid)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = ChrW(100) & ChrW(122) & ChrW(110)
        Me.Panel1.Size = New System.Drawing.Size(1024, 136)
        Me.Panel1.TabIndex = 9
        '
        'btnBatchApp
        '
        Me.btnBatchApp.AutoSize = True
        Me.btnBatchApp.Location = New System.Drawing.Point(777, 112)
        Me.btnBatchApp.Name = "lblBatchAppl"
        Me.btnBatchApp.Size = New System.Drawing.Size(65, 13)
        Me.btnBatchApp.TabIndex = 17
        Me.btnBatchApp.Text = "Batch App"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(654, 112)
        Me.Label2.Name = ChrW(101) & ChrW(97) & ChrW(107)
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Cache File Details"
        '
        'lblQuestionDetails
        '
        Me.lblQuestionDetails.AutoSize = True
        Me.lblQuestionDetails.Location = New System.Drawing.Point(403, 112)
        Me.lblQuestionDetails.Name = ChrW(108) & ChrW(98) & ChrW(108) & ChrW(81) & ChrW(117) & ChrW(101) & ChrW(115) & ChrW(116) & ChrW(105) & ChrW(111) & ChrW(110) & ChrW(68) & ChrW(101) & ChrW(116) & ChrW(97) & ChrW(105) & ChrW(108) & ChrW(115)
        Me.lblQuestionDetails.Size = New System.Drawing.Size(84, 13)
        Me.lblQuestionDetails.TabIndex = 15
        Me.lblQuestionDetails.Text = "Question Details"
        '
        'lblViewAS
        '
        Me.lblViewAS.AutoSize = True
        Me.lblViewAS.Location = New System.Drawing.Point(534, 112)
        Me.lblViewAS.Name = "lblViewAS"
        Me.lblViewAS.Size = New System.Drawing.Size(98, 13)
        Me.lblViewAS.TabIndex = 14
        Me.lblViewAS.Text = "Annotation Salves"
        '
        'lblConfiguration
        '
        Me.lblConfiguration.AutoSize = True
        Me.lblConfiguration.Location = New System.Drawing.Point(257, 112)
        Me.lblConfiguration.Name = ChrW(108) & ChrW(98) & ChrW(108) & ChrW(67) & ChrW(111) & ChrW(110) & ChrW(102) & ChrW(105) & ChrW(103) & ChrW(117) & ChrW(114) & ChrW(97) & ChrW(116) & ChrW(105) & ChrW(111) & ChrW(110)
        Me.lblConfiguration.Size = New System.Drawing.Size(99, 13)
        Me.lblConfiguration.TabIndex = 12
        Me.lblConfiguration.Text = "Configuration"
        '
        'lblVersionNo
        '
        Me.lblVersionNo.AutoSize = True
        Me.lblVersionNo.Location = New System.Drawing.Point(925, 112)
        Me.lblVersionNo.Name = ChrW(108) & ChrW(98) & ChrW(108) & ChrW(86) & ChrW(101) & ChrW(114) & ChrW(115) & ChrW(105) & ChrW(111) & ChrW(110) & ChrW(78) & ChrW(111)
        Me.lblVersionNo.Size = New System.Drawing.Size(10, 13)
        Me.lblVersionNo.TabIndex = 13
        Me.lblVersionNo.Text = "."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(863, 112)
        Me.Label1.Name = ChrW(76) & ChrW(97) & ChrW(98) & ChrW(101) & ChrW(108) & ChrW(49)
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Version No:"
        '
        'lblresetpassword
        '
        Me.lblresetpassword.AutoSize = True
        Me.lblresetpassword.Location = New System.Drawing.Point(110, 113)
        Me.lblresetpassword.Name = ChrW(108) & ChrW(98) & ChrW(108) & ChrW(114) & ChrW(101) & ChrW(115) & ChrW(101) & ChrW(116) & ChrW(112) & ChrW(97) & ChrW(115) & ChrW(115) & ChrW(119) & ChrW(111) & ChrW(114) & ChrW(100)
        Me.lblresetpassword.Size = New System.Drawing.Size(118, 13)
        Me.lblresetpassword.TabIndex = 11
        Me.lblresetpassword.Text = "Reset Operator Password"
        '
        'lblAuthorUnlock
        '
        Me.lblAuthorUnlock.AutoSize = True
        Me.lblAuthorUnlock.Location = New System.Drawing.Point(7, 113)
        Me.lblAuthorUnlock.Name = "lblAuthorUnlock"
        Me.lblAuthorUnlock.Size = New System.Drawing.Size(80, 13)
        Me.lblAuthorUnlock.TabIndex = 10
        Me.lblAuthorUnlock.Text = "Unlock Operator"
        '
        'LbtnRegistration
        '
        Me.LbtnRegistration.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbtnRegistration.AutoSize = True
        Me.LbtnRegistration.BackColor = System.Drawing.Color.Transparent
        Me.LbtnRegistration.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbtnRegistration.ForeColor = System.Drawing.Color.White
        Me.LbtnRegistration.LinkColor = System.Drawing.Color.White
        Me.LbtnRegistration.Location = New System.Drawing.Point(615, 85)
        Me.LbtnRegistration.Name = "lbtnregistration"
        Me.LbtnRegistration.Size = New System.Drawing.Size(147, 13)
        Me.LbtnRegistration.TabIndex = 9
        Me.LbtnRegistration.TabStop = True
        Me.LbtnRegistration.Text = "Access Point Registration"
        '
        'lblcurrentdatetime
        '
        Me.lblcurrentdatetime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcurrentdatetime.AutoSize = True
        Me.lblcurrentdatetime.BackColor = System.Drawing.Color.Transparent
        Me.lblcurrentdatetime.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcurrentdatetime.ForeColor = System.Drawing.Color.White
        Me.lblcurrentdatetime.Location = New System.Drawing.Point(777, 86)
        Me.lblcurrentdatetime.Name = ChrW(108) & ChrW(98) & ChrW(108) & ChrW(99) & ChrW(117) & ChrW(114) & ChrW(114) & ChrW(101) & ChrW(110) & ChrW(116) & ChrW(100) & ChrW(97) & ChrW(116) & ChrW(101) & ChrW(116) & ChrW(105) & ChrW(109) & ChrW(101)
        Me.lblcurrentdatetime.Size = New System.Drawing.Size(129, 13)
        Me.lblcurrentdatetime.TabIndex = 0
        Me.lblcurrentdatetime.Text = "lblcurrentdatetime"
        Me.lblcurrentdatetime.Visible = False
        '
        'lblauthorid
        '
        Me.lblauthorid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblauthorid.AutoSize = True
        Me.lblauthorid.BackColor = System.Drawing.Color.Transparent
        Me.lblauthorid.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblauthorid.ForeColor = System.Drawing.Color.Black
        Me.lblauthorid.Location = New System.Drawing.Point(809, 8)
        Me.lblauthorid.Name = ChrW(108) & ChrW(98) & ChrW(108) & ChrW(97) & ChrW(117) & ChrW(116) & ChrW(104) & ChrW(111) & ChrW(114) & ChrW(105) & ChrW(100)
        Me.lblauthorid.Size = New System.Drawing.Size(78, 14)
        Me.lblauthorid.TabIndex = 0
        Me.lblauthorid.Text = "lblauthorid"
        Me.lblauthorid.Visible = False
        '
        'AdminParentPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnLogOut
        Me.ClientSize = New System.Drawing.Size(1028, 732)
        Me.Controls.Add(Me.PBfrm)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(ChrW(101) & ChrW(100) & ChrW(110)), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = ChrW(102) & ChrW(114) & ChrW(109) & ChrW(79) & ChrW(112) & ChrW(101) & ChrW(114) & ChrW(97) & ChrW(116) & ChrW(111) & ChrW(114) & ChrW(65) & ChrW(112) & ChrW(112) & ChrW(108) & ChrW(105) & ChrW(99) & ChrW(97) & ChrW(116) & ChrW(105) & ChrW(111) & ChrW(110)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = ChrW(102) & ChrW(114) & ChrW(109) & ChrW(79) & ChrW(112) & ChrW(101) & ChrW(114) & ChrW(97) & ChrW(116) & ChrW(111) & ChrW(114) & ChrW(65) & ChrW(112) & ChrW(112) & ChrW(108) & ChrW(105) & ChrW(99) & ChrW(97) & ChrW(116) & ChrW(105) & ChrW(111) & ChrW(110)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PBfrm.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TSessionTime As System.Windows.Forms.Timer
    Friend WithEvents PBfrm As System.Windows.Forms.Panel
    Friend WithEvents btnLogOut As System.Windows.Forms.Button
    Friend WithEvents lblcurrentdatetime As System.Windows.Forms.Label
    Friend WithEvents lblauthorid As System.Windows.Forms.Label
    Friend WithEvents LbtnRegistration As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAuthorUnlock As System.Windows.Forms.Label
    Friend WithEvents lblresetpassword As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersionNo As System.Windows.Forms.Label
    Friend WithEvents lblConfiguration As System.Windows.Forms.Label
    Friend WithEvents lblViewAS As System.Windows.Forms.Label
    Friend WithEvents lblQuestionDetails As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBatchApp As System.Windows.Forms.Label
    Friend WithEvents btnPDFConversion As System.Windows.Forms.Button
End Class
