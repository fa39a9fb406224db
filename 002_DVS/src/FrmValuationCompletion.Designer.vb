Imports App.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmValuationCompletion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmValuationCompletion))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PBReasons = New System.Windows.Forms.Panel()
        Me.BtnSubmit = New System.Windows.Forms.Button()
        Me.lblReason = New System.Windows.Forms.Label()
        Me.txtOthers = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = CStr(StringTable.DecodeStringAt35130Length12())
        Me.Label1.Size = New System.Drawing.Size(692, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = CStr(StringTable.DecodeStringAt16472Length190())
        '
        'PBReasons
        '
        Me.PBReasons.Location = New System.Drawing.Point(51, 36)
        Me.PBReasons.Name = CStr(StringTable.DecodeStringAt56076Length18())
        Me.PBReasons.Size = New System.Drawing.Size(592, 125)
        Me.PBReasons.TabIndex = 1
        '
        'BtnSubmit
        '
        Me.BtnSubmit.BackgroundImage = CType(resources.GetObject(CStr(StringTable.DecodeStringAt11996Length50())), System.Drawing.Image)
        Me.BtnSubmit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSubmit.FlatAppearance.BorderSize = 0
        Me.BtnSubmit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnSubmit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSubmit.Location = New System.Drawing.Point(51, 170)
        Me.BtnSubmit.Name = CStr(StringTable.DecodeStringAt2266Length18())
        Me.BtnSubmit.Size = New System.Drawing.Size(68, 25)
        Me.BtnSubmit.TabIndex = 2
        Me.BtnSubmit.UseVisualStyleBackColor = True
        '
        'lblReason
        '
        Me.lblReason.AutoSize = True
        Me.lblReason.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReason.ForeColor = System.Drawing.Color.Red
        Me.lblReason.Location = New System.Drawing.Point(48, 227)
        Me.lblReason.Name = CStr(StringTable.DecodeStringAt11068Length18())
        Me.lblReason.Size = New System.Drawing.Size(181, 16)
        Me.lblReason.TabIndex = 6
        Me.lblReason.Text = CStr(StringTable.DecodeStringAt10616Length46())
        Me.lblReason.Visible = False
        '
        'txtOthers
        '
        Me.txtOthers.Location = New System.Drawing.Point(51, 246)
        Me.txtOthers.MaxLength = 255
        Me.txtOthers.Multiline = True
        Me.txtOthers.Name = CStr(StringTable.DecodeStringAt9288Length18())
        Me.txtOthers.Size = New System.Drawing.Size(592, 66)
        Me.txtOthers.TabIndex = 5
        Me.txtOthers.Visible = False
        '
        'FrmValuationCompletion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(712, 360)
        Me.Controls.Add(Me.lblReason)
        Me.Controls.Add(Me.txtOthers)
        Me.Controls.Add(Me.BtnSubmit)
        Me.Controls.Add(Me.PBReasons)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = CStr(StringTable.DecodeStringAt8714Length44())
        Me.ShowInTaskbar = False
        Me.Text = CStr(StringTable.DecodeStringAt8714Length44())
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PBReasons As System.Windows.Forms.Panel
    Friend WithEvents BtnSubmit As System.Windows.Forms.Button
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents txtOthers As System.Windows.Forms.TextBox
End Class
