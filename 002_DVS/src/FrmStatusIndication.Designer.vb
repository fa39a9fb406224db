<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStatusIndication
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStatusIndication))
        Me.TStatus = New System.Windows.Forms.Timer(Me.components)
        Me.BtnSubmit = New System.Windows.Forms.Button()
        Me.PBServerUpdation = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PBRotation = New System.Windows.Forms.PictureBox()
        CType(Me.PBRotation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TStatus
        '
        Me.TStatus.Interval = 1
        '
        'BtnSubmit
        '
        Me.BtnSubmit.BackgroundImage = My.Resources.Resources.tryagainbutton
        Me.BtnSubmit.Location = New System.Drawing.Point(283, 84)
        Me.BtnSubmit.Name = "BtnSubmit"
        Me.BtnSubmit.Size = New System.Drawing.Size(75, 30)
        Me.BtnSubmit.TabIndex = 1
        Me.BtnSubmit.UseVisualStyleBackColor = True
        Me.BtnSubmit.Visible = False
        '
        'PBServerUpdation
        '
        Me.PBServerUpdation.Location = New System.Drawing.Point(58, 55)
        Me.PBServerUpdation.Name = "PBServerUpdation"
        Me.PBServerUpdation.Size = New System.Drawing.Size(237, 23)
        Me.PBServerUpdation.TabIndex = 2
        Me.PBServerUpdation.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(83, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Uploading Script and Valuation Data…"
        '
        'PBRotation
        '
        Me.PBRotation.Image = CType(resources.GetObject("PBRotation.Image"), System.Drawing.Image)
        Me.PBRotation.Location = New System.Drawing.Point(138, 40)
        Me.PBRotation.Name = "PBRotation"
        Me.PBRotation.Size = New System.Drawing.Size(66, 66)
        Me.PBRotation.TabIndex = 0
        Me.PBRotation.TabStop = False
        '
        'FrmStatusIndication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.mesgbox2
        Me.ClientSize = New System.Drawing.Size(370, 118)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnSubmit)
        Me.Controls.Add(Me.PBRotation)
        Me.Controls.Add(Me.PBServerUpdation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmStatusIndication"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmStatusIndication"
        CType(Me.PBRotation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TStatus As System.Windows.Forms.Timer
    Friend WithEvents BtnSubmit As System.Windows.Forms.Button
    Friend WithEvents PBServerUpdation As System.Windows.Forms.ProgressBar
    Friend WithEvents PBRotation As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
