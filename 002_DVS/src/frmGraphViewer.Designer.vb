<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphViewer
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
        Me.pnlGraph = New System.Windows.Forms.Panel()
        Me.PBGraph = New System.Windows.Forms.PictureBox()
        Me.pnlGraph.SuspendLayout()
        CType(Me.PBGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlGraph
        '
        Me.pnlGraph.AutoScroll = True
        Me.pnlGraph.BackColor = System.Drawing.Color.White
        Me.pnlGraph.Controls.Add(Me.PBGraph)
        Me.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraph.Location = New System.Drawing.Point(0, 0)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(984, 661)
        Me.pnlGraph.TabIndex = 0
        '
        'PBGraph
        '
        Me.PBGraph.Location = New System.Drawing.Point(0, 0)
        Me.PBGraph.Name = "PBGraph"
        Me.PBGraph.Size = New System.Drawing.Size(100, 50)
        Me.PBGraph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PBGraph.TabIndex = 0
        Me.PBGraph.TabStop = False
        '
        'frmGraphViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.pnlGraph)
        Me.Name = "frmGraphViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Graph Viewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlGraph.ResumeLayout(False)
        Me.pnlGraph.PerformLayout()
        CType(Me.PBGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlGraph As System.Windows.Forms.Panel
    Friend WithEvents PBGraph As System.Windows.Forms.PictureBox
End Class
