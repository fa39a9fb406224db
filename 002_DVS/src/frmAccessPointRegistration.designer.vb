Imports App.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccessPointRegistration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccessPointRegistration))
        Me.label3 = New System.Windows.Forms.Label()
        Me.lblsystemname = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblaccesspoint = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblmacid = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlcollegenames = New System.Windows.Forms.ComboBox()
        Me.BtnRegister = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblstatus = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblProcessorsID = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblProcessorsName = New System.Windows.Forms.Label()
        Me.btnLogout = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'label3
        '
        Me.label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.label3.AutoSize = True
        Me.label3.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.ForeColor = System.Drawing.Color.Gray
        Me.label3.Location = New System.Drawing.Point(45, -59)
        Me.label3.Name = StringTable.DecodeString253()
        Me.label3.Size = New System.Drawing.Size(140, 14)
        Me.label3.TabIndex = 30
        Me.label3.Text = StringTable.DecodeString254()
        '
        'lblsystemname
        '
        Me.lblsystemname.AutoSize = True
        Me.lblsystemname.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsystemname.ForeColor = System.Drawing.Color.Maroon
        Me.lblsystemname.Location = New System.Drawing.Point(154, 256)
        Me.lblsystemname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblsystemname.Name = StringTable.DecodeString255()
        Me.lblsystemname.Size = New System.Drawing.Size(13, 13)
        Me.lblsystemname.TabIndex = 48
        Me.lblsystemname.Text = StringTable.ReadTextAt1512Len2()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(13, 127)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = StringTable.ReadTextAt44624Len12()
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = StringTable.DecodeString256()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(28, 256)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = StringTable.DecodeStringAt57770Length12()
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = StringTable.DecodeString257()
        '
        'lblaccesspoint
        '
        Me.lblaccesspoint.AutoSize = True
        Me.lblaccesspoint.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblaccesspoint.ForeColor = System.Drawing.Color.Maroon
        Me.lblaccesspoint.Location = New System.Drawing.Point(154, 279)
        Me.lblaccesspoint.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblaccesspoint.Name = StringTable.DecodeString258()
        Me.lblaccesspoint.Size = New System.Drawing.Size(13, 13)
        Me.lblaccesspoint.TabIndex = 53
        Me.lblaccesspoint.Text = StringTable.ReadTextAt1512Len2()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(28, 279)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = StringTable.ReadTextAt20998Len12()
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = StringTable.StringAt7428Len12()
        '
        'lblmacid
        '
        Me.lblmacid.AutoSize = True
        Me.lblmacid.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmacid.ForeColor = System.Drawing.Color.Maroon
        Me.lblmacid.Location = New System.Drawing.Point(154, 191)
        Me.lblmacid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblmacid.Name = StringTable.DecodeString259()
        Me.lblmacid.Size = New System.Drawing.Size(13, 13)
        Me.lblmacid.TabIndex = 51
        Me.lblmacid.Text = StringTable.ReadTextAt1512Len2()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(28, 191)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = StringTable.DecodeStringAt35130Length12()
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = StringTable.DecodeString260()
        '
        'ddlcollegenames
        '
        Me.ddlcollegenames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlcollegenames.FormattingEnabled = True
        Me.ddlcollegenames.Location = New System.Drawing.Point(130, 124)
        Me.ddlcollegenames.Name = StringTable.DecodeString261()
        Me.ddlcollegenames.Size = New System.Drawing.Size(438, 21)
        Me.ddlcollegenames.TabIndex = 0
        '
        'BtnRegister
        '
        Me.BtnRegister.BackgroundImage = CType(resources.GetObject(StringTable.DecodeString262()), System.Drawing.Image)
        Me.BtnRegister.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnRegister.FlatAppearance.BorderSize = 0
        Me.BtnRegister.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRegister.Location = New System.Drawing.Point(506, 275)
        Me.BtnRegister.Name = StringTable.DecodeString263()
        Me.BtnRegister.Size = New System.Drawing.Size(62, 31)
        Me.BtnRegister.TabIndex = 1
        Me.BtnRegister.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(10, 76)
        Me.Panel1.Name = StringTable.ReadTextAt8052Len12()
        Me.Panel1.Size = New System.Drawing.Size(570, 1)
        Me.Panel1.TabIndex = 57
        '
        'lblstatus
        '
        Me.lblstatus.AutoSize = True
        Me.lblstatus.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstatus.ForeColor = System.Drawing.Color.Red
        Me.lblstatus.Location = New System.Drawing.Point(37, 225)
        Me.lblstatus.Name = StringTable.StringAt32770Len18()
        Me.lblstatus.Size = New System.Drawing.Size(0, 13)
        Me.lblstatus.TabIndex = 59
        '
        'btnexit
        '
        Me.btnexit.BackgroundImage = Global.DVS.My.Resources.Resources.close
        Me.btnexit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnexit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnexit.FlatAppearance.BorderSize = 0
        Me.btnexit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit.Location = New System.Drawing.Point(566, 16)
        Me.btnexit.Name = StringTable.DecodeString264()
        Me.btnexit.Size = New System.Drawing.Size(16, 16)
        Me.btnexit.TabIndex = 58
        Me.btnexit.UseVisualStyleBackColor = True
        Me.btnexit.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(28, 213)
        Me.Label6.Name = StringTable.ReadTextAt43072Len12()
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = StringTable.DecodeString265()
        '
        'lblProcessorsID
        '
        Me.lblProcessorsID.AutoSize = True
        Me.lblProcessorsID.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessorsID.ForeColor = System.Drawing.Color.Maroon
        Me.lblProcessorsID.Location = New System.Drawing.Point(154, 213)
        Me.lblProcessorsID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProcessorsID.Name = StringTable.DecodeString266()
        Me.lblProcessorsID.Size = New System.Drawing.Size(13, 13)
        Me.lblProcessorsID.TabIndex = 61
        Me.lblProcessorsID.Text = StringTable.ReadTextAt1512Len2()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(28, 234)
        Me.Label8.Name = StringTable.ReadTextAt55760Len12()
        Me.Label8.Size = New System.Drawing.Size(113, 13)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = StringTable.DecodeString267()
        '
        'lblProcessorsName
        '
        Me.lblProcessorsName.AutoSize = True
        Me.lblProcessorsName.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessorsName.ForeColor = System.Drawing.Color.Maroon
        Me.lblProcessorsName.Location = New System.Drawing.Point(155, 234)
        Me.lblProcessorsName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProcessorsName.Name = StringTable.DecodeString268()
        Me.lblProcessorsName.Size = New System.Drawing.Size(13, 13)
        Me.lblProcessorsName.TabIndex = 63
        Me.lblProcessorsName.Text = StringTable.ReadTextAt1512Len2()
        '
        'btnLogout
        '
        Me.btnLogout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogout.BackColor = System.Drawing.Color.Transparent
        Me.btnLogout.BackgroundImage = Global.DVS.My.Resources.Resources.logout
        Me.btnLogout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLogout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogout.FlatAppearance.BorderSize = 0
        Me.btnLogout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLogout.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogout.ForeColor = System.Drawing.Color.Red
        Me.btnLogout.Location = New System.Drawing.Point(560, 12)
        Me.btnLogout.Name = StringTable.DecodeString269()
        Me.btnLogout.Size = New System.Drawing.Size(30, 22)
        Me.btnLogout.TabIndex = 64
        Me.btnLogout.UseVisualStyleBackColor = False
        Me.btnLogout.Visible = False
        '
        'frmAccessPointRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.DVS.My.Resources.Resources.accesspointreg
        Me.CancelButton = Me.btnexit
        Me.ClientSize = New System.Drawing.Size(600, 325)
        Me.Controls.Add(Me.btnLogout)
        Me.Controls.Add(Me.lblProcessorsName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblProcessorsID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblaccesspoint)
        Me.Controls.Add(Me.lblstatus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.lblmacid)
        Me.Controls.Add(Me.lblsystemname)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnRegister)
        Me.Controls.Add(Me.ddlcollegenames)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = StringTable.DecodeString270()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.DecodeString270()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents lblsystemname As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblmacid As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlcollegenames As System.Windows.Forms.ComboBox
    Friend WithEvents BtnRegister As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblaccesspoint As System.Windows.Forms.Label
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblProcessorsID As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblProcessorsName As System.Windows.Forms.Label
    Friend WithEvents btnLogout As System.Windows.Forms.Button
End Class
