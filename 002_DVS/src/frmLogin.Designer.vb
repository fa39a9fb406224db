<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmlogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmlogin))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnlogin = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TEventTrack = New System.Windows.Forms.Timer(Me.components)
        Me.bwUploadMarks = New System.ComponentModel.BackgroundWorker()
        Me.lblversion = New System.Windows.Forms.Label()
        Me.bwUpdateSession = New System.ComponentModel.BackgroundWorker()
        Me.tmeSessionManagement = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(Global.App.Resources.StringTable.StringAt48698Len10(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(357, 274)
        Me.Label1.Name = Global.App.Resources.StringTable.DecodeStringAt35130Length12()
        Me.Label1.Size = New System.Drawing.Size(48, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = Global.App.Resources.StringTable.StringAt3126Len14()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font(Global.App.Resources.StringTable.StringAt48698Len10(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(341, 305)
        Me.Label2.Name = Global.App.Resources.StringTable.ReadTextAt20998Len12()
        Me.Label2.Size = New System.Drawing.Size(65, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = Global.App.Resources.StringTable.DecodeStringAt738Length16()
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(412, 271)
        Me.txtUsername.MaxLength = 30
        Me.txtUsername.Name = Global.App.Resources.StringTable.StringAt87136Len22()
        Me.txtUsername.Size = New System.Drawing.Size(148, 20)
        Me.txtUsername.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(412, 300)
        Me.txtPassword.MaxLength = 12
        Me.txtPassword.Name = Global.App.Resources.StringTable.StringAt86650Len22()
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(148, 20)
        Me.txtPassword.TabIndex = 3
        '
        'btnlogin
        '
        Me.btnlogin.BackColor = System.Drawing.Color.Transparent
        Me.btnlogin.BackgroundImage = Global.DVS.My.Resources.Resources.enterbutton
        Me.btnlogin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnlogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnlogin.FlatAppearance.BorderSize = 0
        Me.btnlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlogin.Location = New System.Drawing.Point(449, 329)
        Me.btnlogin.Name = Global.App.Resources.StringTable.StringAt43362Len16()
        Me.btnlogin.Size = New System.Drawing.Size(60, 28)
        Me.btnlogin.TabIndex = 4
        Me.btnlogin.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(12, 457)
        Me.Button1.Name = Global.App.Resources.StringTable.DecodeStringAt26624Length14()
        Me.Button1.Size = New System.Drawing.Size(10, 10)
        Me.Button1.TabIndex = 5
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TEventTrack
        '
        Me.TEventTrack.Interval = 1000
        '
        'lblversion
        '
        Me.lblversion.AutoSize = True
        Me.lblversion.BackColor = System.Drawing.Color.Transparent
        Me.lblversion.Font = New System.Drawing.Font(Global.App.Resources.StringTable.StringAt48698Len10(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblversion.ForeColor = System.Drawing.Color.White
        Me.lblversion.Location = New System.Drawing.Point(561, 220)
        Me.lblversion.Name = Global.App.Resources.StringTable.StringAt85894Len20()
        Me.lblversion.Size = New System.Drawing.Size(11, 15)
        Me.lblversion.TabIndex = 6
        Me.lblversion.Text = Global.App.Resources.StringTable.ReadTextAt77026Len2()
        '
        'tmeSessionManagement
        '
        Me.tmeSessionManagement.Interval = 100000
        '
        'Frmlogin
        '
        Me.AcceptButton = Me.btnlogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.DVS.My.Resources.Resources.login_quasatix
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(744, 470)
        Me.Controls.Add(Me.lblversion)
        Me.Controls.Add(Me.btnlogin)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject(Global.App.Resources.StringTable.ReadTextAt54996Len20()), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Global.App.Resources.StringTable.StringAt49054Len16()
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.App.Resources.StringTable.StringAt85318Len50()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnlogin As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TEventTrack As System.Windows.Forms.Timer
    Friend WithEvents bwUploadMarks As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblversion As System.Windows.Forms.Label
    Friend WithEvents bwUpdateSession As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmeSessionManagement As System.Windows.Forms.Timer
End Class
