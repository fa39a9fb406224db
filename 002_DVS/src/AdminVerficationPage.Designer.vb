<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdminVerficationPage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdminVerficationPage))
        Me.TSessionTime = New System.Windows.Forms.Timer(Me.components)
        Me.PBfrm = New System.Windows.Forms.Panel()
        Me.btnLogOut = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblViewAS = New System.Windows.Forms.Label()
        Me.lblVersionNo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblcurrentdatetime = New System.Windows.Forms.Label()
        Me.lblauthorid = New System.Windows.Forms.Label()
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
        Me.PBfrm.Location = New System.Drawing.Point(0, 131)
        Me.PBfrm.Name = "PBfrm"
        Me.PBfrm.Size = New System.Drawing.Size(1024, 598)
        Me.PBfrm.TabIndex = 11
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
        Me.btnLogOut.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogOut.ForeColor = System.Drawing.Color.Red
        Me.btnLogOut.Location = New System.Drawing.Point(994, 110)
        Me.btnLogOut.Name = "btnLogOut"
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
        Me.Panel1.Controls.Add(Me.lblViewAS)
        Me.Panel1.Controls.Add(Me.lblVersionNo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnLogOut)
        Me.Panel1.Controls.Add(Me.lblcurrentdatetime)
        Me.Panel1.Controls.Add(Me.lblauthorid)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1024, 136)
        Me.Panel1.TabIndex = 9
        '
        'lblViewAS
        '
        Me.lblViewAS.AutoSize = True
        Me.lblViewAS.Location = New System.Drawing.Point(17, 112)
        Me.lblViewAS.Name = "lblViewAS"
        Me.lblViewAS.Size = New System.Drawing.Size(98, 13)
        Me.lblViewAS.TabIndex = 14
        Me.lblViewAS.Text = "View Annotations"
        '
        'lblVersionNo
        '
        Me.lblVersionNo.AutoSize = True
        Me.lblVersionNo.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionNo.Location = New System.Drawing.Point(814, 110)
        Me.lblVersionNo.Name = "lblVersionNo"
        Me.lblVersionNo.Size = New System.Drawing.Size(10, 13)
        Me.lblVersionNo.TabIndex = 13
        Me.lblVersionNo.Text = "1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(743, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Version No:"
        '
        'lblcurrentdatetime
        '
        Me.lblcurrentdatetime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcurrentdatetime.AutoSize = True
        Me.lblcurrentdatetime.BackColor = System.Drawing.Color.Transparent
        Me.lblcurrentdatetime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcurrentdatetime.ForeColor = System.Drawing.Color.White
        Me.lblcurrentdatetime.Location = New System.Drawing.Point(777, 86)
        Me.lblcurrentdatetime.Name = "lblcurrentdatetime"
        Me.lblcurrentdatetime.Size = New System.Drawing.Size(129, 13)
        Me.lblcurrentdatetime.TabIndex = 0
        Me.lblcurrentdatetime.Text = "Friday 28 July,2006"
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
        Me.lblauthorid.Name = "lblauthorid"
        Me.lblauthorid.Size = New System.Drawing.Size(78, 14)
        Me.lblauthorid.TabIndex = 0
        Me.lblauthorid.Text = "lblauthorid"
        Me.lblauthorid.Visible = False
        '
        'AdminVerficationPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnLogOut
        Me.ClientSize = New System.Drawing.Size(1028, 732)
        Me.Controls.Add(Me.PBfrm)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "AdminVerficationPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Department Verification"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersionNo As System.Windows.Forms.Label
    Friend WithEvents lblViewAS As System.Windows.Forms.Label
End Class
