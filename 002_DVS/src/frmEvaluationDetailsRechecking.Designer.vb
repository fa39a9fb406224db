<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvaluationDetailsRechecking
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvaluationDetailsRechecking))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblpagenum = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblMaxAS = New System.Windows.Forms.Label
        Me.lblAllocatedAS = New System.Windows.Forms.Label
        Me.lblEvaluatedAS = New System.Windows.Forms.Label
        Me.lblPendingAS = New System.Windows.Forms.Label
        Me.GrpEvaluationSummary = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnOk = New System.Windows.Forms.Button
        Me.pnlEvaluationSummary = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnRecheck = New System.Windows.Forms.Button
        Me.GrpRecheckingSummary = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.ReChecklblAllocatedAS = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ReChecklblEvaluatedAS = New System.Windows.Forms.Label
        Me.ReChecklblPendingAS = New System.Windows.Forms.Label
        Me.GrpEvaluationSummary.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlEvaluationSummary.SuspendLayout()
        Me.GrpRecheckingSummary.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Name = My.Resources.Resource_string_350
        Me.Label1.Size = New System.Drawing.Size(230, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = My.Resources.Resource_string_496
        '
        'lblpagenum
        '
        Me.lblpagenum.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblpagenum.AutoSize = True
        Me.lblpagenum.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpagenum.ForeColor = System.Drawing.Color.Maroon
        Me.lblpagenum.Location = New System.Drawing.Point(251, 12)
        Me.lblpagenum.Name = My.Resources.Resource_string_497
        Me.lblpagenum.Size = New System.Drawing.Size(20, 13)
        Me.lblpagenum.TabIndex = 5
        Me.lblpagenum.Text = My.Resources.Resource_string_154
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 50)
        Me.Label2.Name = My.Resources.Resource_string_322
        Me.Label2.Size = New System.Drawing.Size(175, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = My.Resources.Resource_string_498
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(251, 50)
        Me.Label3.Name = My.Resources.Resource_string_499
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = My.Resources.Resource_string_154
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 88)
        Me.Label4.Name = My.Resources.Resource_string_92
        Me.Label4.Size = New System.Drawing.Size(179, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = My.Resources.Resource_string_500
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(251, 88)
        Me.Label5.Name = My.Resources.Resource_string_501
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = My.Resources.Resource_string_154
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 127)
        Me.Label6.Name = My.Resources.Resource_string_259
        Me.Label6.Size = New System.Drawing.Size(166, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = My.Resources.Resource_string_502
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Maroon
        Me.Label7.Location = New System.Drawing.Point(251, 127)
        Me.Label7.Name = My.Resources.Resource_string_351
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = My.Resources.Resource_string_154
        '
        'lblMaxAS
        '
        Me.lblMaxAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxAS.AutoSize = True
        Me.lblMaxAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxAS.ForeColor = System.Drawing.Color.Maroon
        Me.lblMaxAS.Location = New System.Drawing.Point(277, 12)
        Me.lblMaxAS.Name = My.Resources.Resource_string_503
        Me.lblMaxAS.Size = New System.Drawing.Size(14, 13)
        Me.lblMaxAS.TabIndex = 5
        Me.lblMaxAS.Text = My.Resources.Resource_string_48
        '
        'lblAllocatedAS
        '
        Me.lblAllocatedAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAllocatedAS.AutoSize = True
        Me.lblAllocatedAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllocatedAS.ForeColor = System.Drawing.Color.Maroon
        Me.lblAllocatedAS.Location = New System.Drawing.Point(277, 50)
        Me.lblAllocatedAS.Name = My.Resources.Resource_string_504
        Me.lblAllocatedAS.Size = New System.Drawing.Size(14, 13)
        Me.lblAllocatedAS.TabIndex = 7
        Me.lblAllocatedAS.Text = My.Resources.Resource_string_48
        '
        'lblEvaluatedAS
        '
        Me.lblEvaluatedAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEvaluatedAS.AutoSize = True
        Me.lblEvaluatedAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvaluatedAS.ForeColor = System.Drawing.Color.Maroon
        Me.lblEvaluatedAS.Location = New System.Drawing.Point(277, 88)
        Me.lblEvaluatedAS.Name = My.Resources.Resource_string_505
        Me.lblEvaluatedAS.Size = New System.Drawing.Size(14, 13)
        Me.lblEvaluatedAS.TabIndex = 9
        Me.lblEvaluatedAS.Text = My.Resources.Resource_string_48
        '
        'lblPendingAS
        '
        Me.lblPendingAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPendingAS.AutoSize = True
        Me.lblPendingAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPendingAS.ForeColor = System.Drawing.Color.Maroon
        Me.lblPendingAS.Location = New System.Drawing.Point(277, 127)
        Me.lblPendingAS.Name = My.Resources.Resource_string_506
        Me.lblPendingAS.Size = New System.Drawing.Size(14, 13)
        Me.lblPendingAS.TabIndex = 11
        Me.lblPendingAS.Text = My.Resources.Resource_string_48
        '
        'GrpEvaluationSummary
        '
        Me.GrpEvaluationSummary.Controls.Add(Me.TableLayoutPanel1)
        Me.GrpEvaluationSummary.Font = New System.Drawing.Font(CStr(Global.App.Resources.StringTable.ReadTextAt73548Len40()), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpEvaluationSummary.Location = New System.Drawing.Point(16, 35)
        Me.GrpEvaluationSummary.Name = My.Resources.Resource_string_507
        Me.GrpEvaluationSummary.Size = New System.Drawing.Size(432, 202)
        Me.GrpEvaluationSummary.TabIndex = 12
        Me.GrpEvaluationSummary.TabStop = False
        Me.GrpEvaluationSummary.Text = My.Resources.Resource_string_508
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.146!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.377049!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.49727!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPendingAS, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblpagenum, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblEvaluatedAS, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAllocatedAS, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaxAS, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(33, 30)
        Me.TableLayoutPanel1.Name = My.Resources.Resource_string_509
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(360, 154)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(181, 247)
        Me.btnOk.Name = My.Resources.Resource_string_510
        Me.btnOk.Size = New System.Drawing.Size(145, 30)
        Me.btnOk.TabIndex = 13
        Me.btnOk.Text = My.Resources.Resource_string_256
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'pnlEvaluationSummary
        '
        Me.pnlEvaluationSummary.BackColor = System.Drawing.SystemColors.Info
        Me.pnlEvaluationSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEvaluationSummary.Controls.Add(Me.Label8)
        Me.pnlEvaluationSummary.Controls.Add(Me.btnRecheck)
        Me.pnlEvaluationSummary.Controls.Add(Me.GrpRecheckingSummary)
        Me.pnlEvaluationSummary.Controls.Add(Me.GrpEvaluationSummary)
        Me.pnlEvaluationSummary.Controls.Add(Me.btnOk)
        Me.pnlEvaluationSummary.Location = New System.Drawing.Point(7, 7)
        Me.pnlEvaluationSummary.Name = My.Resources.Resource_string_511
        Me.pnlEvaluationSummary.Size = New System.Drawing.Size(909, 316)
        Me.pnlEvaluationSummary.TabIndex = 34
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(597, 3)
        Me.Label8.Name = My.Resources.Resource_string_147
        Me.Label8.Size = New System.Drawing.Size(307, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = My.Resources.Resource_string_512
        '
        'btnRecheck
        '
        Me.btnRecheck.Location = New System.Drawing.Point(625, 247)
        Me.btnRecheck.Name = My.Resources.Resource_string_513
        Me.btnRecheck.Size = New System.Drawing.Size(152, 30)
        Me.btnRecheck.TabIndex = 15
        Me.btnRecheck.Text = My.Resources.Resource_string_514
        Me.btnRecheck.UseVisualStyleBackColor = True
        '
        'GrpRecheckingSummary
        '
        Me.GrpRecheckingSummary.Controls.Add(Me.TableLayoutPanel2)
        Me.GrpRecheckingSummary.Font = New System.Drawing.Font(CStr(Global.App.Resources.StringTable.ReadTextAt73548Len40()), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpRecheckingSummary.Location = New System.Drawing.Point(461, 35)
        Me.GrpRecheckingSummary.Name = My.Resources.Resource_string_515
        Me.GrpRecheckingSummary.Size = New System.Drawing.Size(430, 202)
        Me.GrpRecheckingSummary.TabIndex = 14
        Me.GrpRecheckingSummary.TabStop = False
        Me.GrpRecheckingSummary.Text = My.Resources.Resource_string_516
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.146!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.377049!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.49727!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ReChecklblAllocatedAS, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label18, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.ReChecklblEvaluatedAS, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ReChecklblPendingAS, 2, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(33, 30)
        Me.TableLayoutPanel2.Name = My.Resources.Resource_string_517
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(358, 121)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 13)
        Me.Label10.Name = My.Resources.Resource_string_518
        Me.Label10.Size = New System.Drawing.Size(175, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = My.Resources.Resource_string_498
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Maroon
        Me.Label16.Location = New System.Drawing.Point(250, 13)
        Me.Label16.Name = My.Resources.Resource_string_519
        Me.Label16.Size = New System.Drawing.Size(20, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = My.Resources.Resource_string_154
        '
        'ReChecklblAllocatedAS
        '
        Me.ReChecklblAllocatedAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ReChecklblAllocatedAS.AutoSize = True
        Me.ReChecklblAllocatedAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReChecklblAllocatedAS.ForeColor = System.Drawing.Color.Maroon
        Me.ReChecklblAllocatedAS.Location = New System.Drawing.Point(276, 13)
        Me.ReChecklblAllocatedAS.Name = My.Resources.Resource_string_520
        Me.ReChecklblAllocatedAS.Size = New System.Drawing.Size(14, 13)
        Me.ReChecklblAllocatedAS.TabIndex = 7
        Me.ReChecklblAllocatedAS.Text = My.Resources.Resource_string_48
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 53)
        Me.Label12.Name = My.Resources.Resource_string_521
        Me.Label12.Size = New System.Drawing.Size(179, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = My.Resources.Resource_string_500
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font(My.Resources.res_190, 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 94)
        Me.Label13.Name = My.Resources.Resource_string_522
        Me.Label13.Size = New System.Drawing.Size(166, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = My.Resources.Resource_string_502
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Maroon
        Me.Label18.Location = New System.Drawing.Point(250, 53)
        Me.Label18.Name = My.Resources.Resource_string_523
        Me.Label18.Size = New System.Drawing.Size(20, 13)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = My.Resources.Resource_string_154
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Maroon
        Me.Label11.Location = New System.Drawing.Point(250, 94)
        Me.Label11.Name = My.Resources.Resource_string_524
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = My.Resources.Resource_string_154
        '
        'ReChecklblEvaluatedAS
        '
        Me.ReChecklblEvaluatedAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ReChecklblEvaluatedAS.AutoSize = True
        Me.ReChecklblEvaluatedAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReChecklblEvaluatedAS.ForeColor = System.Drawing.Color.Maroon
        Me.ReChecklblEvaluatedAS.Location = New System.Drawing.Point(276, 53)
        Me.ReChecklblEvaluatedAS.Name = My.Resources.Resource_string_525
        Me.ReChecklblEvaluatedAS.Size = New System.Drawing.Size(14, 13)
        Me.ReChecklblEvaluatedAS.TabIndex = 9
        Me.ReChecklblEvaluatedAS.Text = My.Resources.Resource_string_48
        '
        'ReChecklblPendingAS
        '
        Me.ReChecklblPendingAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ReChecklblPendingAS.AutoSize = True
        Me.ReChecklblPendingAS.Font = New System.Drawing.Font(My.Resources.res_190, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReChecklblPendingAS.ForeColor = System.Drawing.Color.Maroon
        Me.ReChecklblPendingAS.Location = New System.Drawing.Point(276, 94)
        Me.ReChecklblPendingAS.Name = My.Resources.Resource_string_526
        Me.ReChecklblPendingAS.Size = New System.Drawing.Size(14, 13)
        Me.ReChecklblPendingAS.TabIndex = 11
        Me.ReChecklblPendingAS.Text = My.Resources.Resource_string_48
        '
        'frmEvaluationDetailsRechecking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(922, 328)
        Me.Controls.Add(Me.pnlEvaluationSummary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject(My.Resources.Resource_string_132), System.Drawing.Icon)
        Me.Name = CStr(Global.App.Resources.StringTable.DecodeText60806Len60())
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = My.Resources.Resource_string_527
        Me.GrpEvaluationSummary.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlEvaluationSummary.ResumeLayout(False)
        Me.pnlEvaluationSummary.PerformLayout()
        Me.GrpRecheckingSummary.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblpagenum As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblMaxAS As System.Windows.Forms.Label
    Public WithEvents lblAllocatedAS As System.Windows.Forms.Label
    Public WithEvents lblEvaluatedAS As System.Windows.Forms.Label
    Public WithEvents lblPendingAS As System.Windows.Forms.Label
    Friend WithEvents GrpEvaluationSummary As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pnlEvaluationSummary As System.Windows.Forms.Panel
    Friend WithEvents GrpRecheckingSummary As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ReChecklblPendingAS As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents ReChecklblEvaluatedAS As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents ReChecklblAllocatedAS As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnRecheck As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
