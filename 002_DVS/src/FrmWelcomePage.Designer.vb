<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWelcomePage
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
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.lblUniversityName = New System.Windows.Forms.Label()
        Me.lblContactDetails = New System.Windows.Forms.Label()
        Me.lblInstruction = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblWelcome
        '
        Me.lblWelcome.AutoSize = True
        Me.lblWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.Location = New System.Drawing.Point(40, 40)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(48, 13)
        Me.lblWelcome.Text = "Welcome"
        '
        'lblUniversityName
        '
        Me.lblUniversityName.AutoSize = True
        Me.lblUniversityName.Location = New System.Drawing.Point(40, 80)
        Me.lblUniversityName.Name = "lblUniversityName"
        Me.lblUniversityName.Size = New System.Drawing.Size(12, 13)
        Me.lblUniversityName.Text = "-"
        '
        'lblContactDetails
        '
        Me.lblContactDetails.AutoSize = True
        Me.lblContactDetails.Location = New System.Drawing.Point(40, 110)
        Me.lblContactDetails.Name = "lblContactDetails"
        Me.lblContactDetails.Size = New System.Drawing.Size(12, 13)
        Me.lblContactDetails.Text = "-"
        '
        'lblInstruction
        '
        Me.lblInstruction.AutoSize = True
        Me.lblInstruction.Location = New System.Drawing.Point(40, 150)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(480, 13)
        Me.lblInstruction.Text = "Use the buttons above to view your profile, start valuation or see the summary."
        '
        'FrmWelcomePage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 598)
        Me.Controls.Add(Me.lblInstruction)
        Me.Controls.Add(Me.lblContactDetails)
        Me.Controls.Add(Me.lblUniversityName)
        Me.Controls.Add(Me.lblWelcome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmWelcomePage"
        Me.Text = "Welcome"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents lblUniversityName As System.Windows.Forms.Label
    Friend WithEvents lblContactDetails As System.Windows.Forms.Label
    Friend WithEvents lblInstruction As System.Windows.Forms.Label
End Class
