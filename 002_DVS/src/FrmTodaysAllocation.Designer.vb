<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTodaysAllocation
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.dgvAllocation = New System.Windows.Forms.DataGridView()
        Me.btnDeAllocate = New System.Windows.Forms.Button()
        CType(Me.dgvAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(40, 30)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(114, 13)
        Me.lblTitle.Text = "Today's Allocation"
        '
        'dgvAllocation
        '
        Me.dgvAllocation.AllowUserToAddRows = False
        Me.dgvAllocation.AllowUserToDeleteRows = False
        Me.dgvAllocation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAllocation.BackgroundColor = System.Drawing.Color.White
        Me.dgvAllocation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAllocation.Location = New System.Drawing.Point(40, 70)
        Me.dgvAllocation.Name = "dgvAllocation"
        Me.dgvAllocation.MultiSelect = False
        Me.dgvAllocation.ReadOnly = True
        Me.dgvAllocation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAllocation.Size = New System.Drawing.Size(900, 400)
        Me.dgvAllocation.TabIndex = 0
        '
        'btnDeAllocate
        '
        Me.btnDeAllocate.Location = New System.Drawing.Point(40, 490)
        Me.btnDeAllocate.Name = "btnDeAllocate"
        Me.btnDeAllocate.Size = New System.Drawing.Size(90, 25)
        Me.btnDeAllocate.TabIndex = 1
        Me.btnDeAllocate.Text = "De-allocate"
        Me.btnDeAllocate.UseVisualStyleBackColor = True
        '
        'FrmTodaysAllocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 598)
        Me.Controls.Add(Me.btnDeAllocate)
        Me.Controls.Add(Me.dgvAllocation)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmTodaysAllocation"
        Me.Text = "Today's Allocation"
        CType(Me.dgvAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents dgvAllocation As System.Windows.Forms.DataGridView
    Friend WithEvents btnDeAllocate As System.Windows.Forms.Button
End Class
