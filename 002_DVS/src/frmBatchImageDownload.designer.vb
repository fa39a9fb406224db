<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchImageDownload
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchImageDownload))
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.pbDownloadProgress = New System.Windows.Forms.ProgressBar()
        Me.bgwDownloadImages = New System.ComponentModel.BackgroundWorker()
        Me.tmDownloading = New System.Windows.Forms.Timer(Me.components)
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblFilesToBeDownload = New System.Windows.Forms.Label()
        Me.lblTotalDownload = New System.Windows.Forms.Label()
        Me.lblApproxSize = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnDownload
        '
        Me.btnDownload.BackColor = System.Drawing.Color.White
        Me.btnDownload.BackgroundImage = CType(resources.GetObject("btnDownload.BackgroundImage"), System.Drawing.Image)
        Me.btnDownload.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownload.Location = New System.Drawing.Point(12, 16)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(191, 23)
        Me.btnDownload.TabIndex = 0
        Me.btnDownload.UseVisualStyleBackColor = False
        '
        'pbDownloadProgress
        '
        Me.pbDownloadProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbDownloadProgress.Location = New System.Drawing.Point(12, 63)
        Me.pbDownloadProgress.Name = "pbDownloadProgress"
        Me.pbDownloadProgress.Size = New System.Drawing.Size(824, 37)
        Me.pbDownloadProgress.TabIndex = 1
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(264, 21)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(55, 13)
        Me.lblMessage.TabIndex = 2
        Me.lblMessage.Text = "Message"
        '
        'lblFilesToBeDownload
        '
        Me.lblFilesToBeDownload.AutoSize = True
        Me.lblFilesToBeDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilesToBeDownload.ForeColor = System.Drawing.Color.Red
        Me.lblFilesToBeDownload.Location = New System.Drawing.Point(40, 138)
        Me.lblFilesToBeDownload.Name = "lblFilesToBeDownload"
        Me.lblFilesToBeDownload.Size = New System.Drawing.Size(45, 13)
        Me.lblFilesToBeDownload.TabIndex = 3
        Me.lblFilesToBeDownload.Text = "Message"
        Me.lblFilesToBeDownload.Visible = False
        '
        'lblTotalDownload
        '
        Me.lblTotalDownload.AutoSize = True
        Me.lblTotalDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDownload.ForeColor = System.Drawing.Color.Red
        Me.lblTotalDownload.Location = New System.Drawing.Point(264, 138)
        Me.lblTotalDownload.Name = "lblTotalDownload"
        Me.lblTotalDownload.Size = New System.Drawing.Size(45, 13)
        Me.lblTotalDownload.TabIndex = 4
        Me.lblTotalDownload.Text = "Message"
        Me.lblTotalDownload.Visible = False
        '
        'lblApproxSize
        '
        Me.lblApproxSize.AutoSize = True
        Me.lblApproxSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApproxSize.ForeColor = System.Drawing.Color.Red
        Me.lblApproxSize.Location = New System.Drawing.Point(478, 138)
        Me.lblApproxSize.Name = "lblApproxSize"
        Me.lblApproxSize.Size = New System.Drawing.Size(45, 13)
        Me.lblApproxSize.TabIndex = 5
        Me.lblApproxSize.Text = "Message"
        Me.lblApproxSize.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(718, 21)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(45, 13)
        Me.lblMsg.TabIndex = 7
        Me.lblMsg.Text = "Message"
        Me.lblMsg.Visible = False
        '
        'frmBatchImageDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(848, 206)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblApproxSize)
        Me.Controls.Add(Me.lblTotalDownload)
        Me.Controls.Add(Me.lblFilesToBeDownload)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.pbDownloadProgress)
        Me.Controls.Add(Me.btnDownload)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmBatchImageDownload"
        Me.Text = "frmBatchImageDownload"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents pbDownloadProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents bgwDownloadImages As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmDownloading As System.Windows.Forms.Timer
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblFilesToBeDownload As System.Windows.Forms.Label
    Friend WithEvents lblTotalDownload As System.Windows.Forms.Label
    Friend WithEvents lblApproxSize As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
End Class
