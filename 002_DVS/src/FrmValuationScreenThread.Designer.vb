Imports App.Resources

Partial Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmValuationScreenThread))
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.PIndex = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.trvIndex = New System.Windows.Forms.TreeView
        Me.PBSectionMarks = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.lblfinalmrkinwords = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.lblgrandtotal = New System.Windows.Forms.Label
        Me.lblfinalmark = New System.Windows.Forms.Label
        Me.BtnFinish = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtFeedback = New System.Windows.Forms.RichTextBox
        Me.lblcname = New System.Windows.Forms.Label
        Me.TBValaution = New System.Windows.Forms.TabControl
        Me.tpValuation = New System.Windows.Forms.TabPage
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.lblAnnotaionDesc = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.btnASRight = New System.Windows.Forms.Button
        Me.btnASLeft = New System.Windows.Forms.Button
        Me.btnASCenter = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnGoTo = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.txtGoTo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnDownloadImage = New System.Windows.Forms.Button
        Me.txtPageID = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblSC = New System.Windows.Forms.Label
        Me.PValuationform = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TBQuesAns = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lbZoomIn = New System.Windows.Forms.LinkLabel
        Me.lblqno = New System.Windows.Forms.Label
        Me.PBDisplay = New System.Windows.Forms.Panel
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.AxAcroPDF1 = New AxAcroPDFLib.AxAcroPDF
        Me.lblcoursename = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.zmQuestion = New System.Windows.Forms.Label
        Me.AxAcroPDF2 = New AxAcroPDFLib.AxAcroPDF
        Me.tpGraphs = New System.Windows.Forms.TabPage
        Me.flpGraphs = New System.Windows.Forms.FlowLayoutPanel
        Me.PBmarkdetails = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.btnDownloadColor = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Lbtntotalquestioncount = New System.Windows.Forms.LinkLabel
        Me.Label10 = New System.Windows.Forms.Label
        Me.BtnZoomIn = New System.Windows.Forms.Button
        Me.lbtnevaluatedcount = New System.Windows.Forms.LinkLabel
        Me.lblObtainedmark = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblMaxmark = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnlAnnotation = New System.Windows.Forms.Panel
        Me.TickCross = New System.Windows.Forms.Button
        Me.ColorPicker = New System.Windows.Forms.Button
        Me.cbLinWidth = New System.Windows.Forms.ComboBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnTick = New System.Windows.Forms.Button
        Me.btnCross = New System.Windows.Forms.Button
        Me.btnPen = New System.Windows.Forms.Button
        Me.RejectButton = New System.Windows.Forms.Button
        Me.Btnaccept = New System.Windows.Forms.Button
        Me.lbliconmessage = New System.Windows.Forms.Label
        Me.tbcImages = New System.Windows.Forms.TabControl
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.PBPage = New System.Windows.Forms.Panel
        Me.pnlQuestion = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ddlQuestionNo = New System.Windows.Forms.ComboBox
        Me.txtmarks = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblQuestionMarks = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.btnQuestionMarkUpdate = New System.Windows.Forms.Button
        Me.FrmCancel = New System.Windows.Forms.Button
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.PBPage2 = New System.Windows.Forms.Panel
        Me.btnLogOut = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.TimeLabel = New System.Windows.Forms.Label
        Me.lblminutes = New System.Windows.Forms.Label
        Me.lblLoaded = New System.Windows.Forms.Label
        Me.lblstarttime = New System.Windows.Forms.Label
        Me.lblst = New System.Windows.Forms.Label
        Me.lblseperator2 = New System.Windows.Forms.Label
        Me.lblTotPages = New System.Windows.Forms.Label
        Me.lblTotalPgs = New System.Windows.Forms.LinkLabel
        Me.lblseperator1 = New System.Windows.Forms.Label
        Me.txtcoursename = New System.Windows.Forms.TextBox
        Me.lblseconds = New System.Windows.Forms.Label
        Me.lblhours = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me._components)
        Me.TValuationtime = New System.Windows.Forms.Timer(Me._components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.bgProgress = New System.ComponentModel.BackgroundWorker
        Me.tInternetConnection = New System.Windows.Forms.Timer(Me._components)
        Me.picBoxScroll = New System.Windows.Forms.Timer(Me._components)
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker
        Me.TabPage1.SuspendLayout()
        Me.PIndex.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TBValaution.SuspendLayout()
        Me.tpValuation.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.PValuationform.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TBQuesAns.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.AxAcroPDF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.AxAcroPDF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGraphs.SuspendLayout()
        Me.PBmarkdetails.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlAnnotation.SuspendLayout()
        Me.tbcImages.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.PBPage.SuspendLayout()
        Me.pnlQuestion.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.PIndex)
        Me.TabPage1.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.ForeColor = System.Drawing.Color.Maroon
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = StringTable.ReadTextAt86062Len16()
        Me.TabPage1.Size = New System.Drawing.Size(1026, 699)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = StringTable.ReadTextAt6284Len10()
        Me.TabPage1.ToolTipText = StringTable.ReadTextAt85818Len38()
        '
        'PIndex
        '
        Me.PIndex.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIndex.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PIndex.Controls.Add(Me.Panel6)
        Me.PIndex.Location = New System.Drawing.Point(2, 5)
        Me.PIndex.Name = StringTable.ReadTextAt85270Len12()
        Me.PIndex.Size = New System.Drawing.Size(1021, 678)
        Me.PIndex.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.trvIndex)
        Me.Panel6.Controls.Add(Me.PBSectionMarks)
        Me.Panel6.Controls.Add(Me.Panel5)
        Me.Panel6.Controls.Add(Me.BtnFinish)
        Me.Panel6.Controls.Add(Me.Label23)
        Me.Panel6.Controls.Add(Me.TxtFeedback)
        Me.Panel6.Controls.Add(Me.lblcname)
        Me.Panel6.Location = New System.Drawing.Point(1, 3)
        Me.Panel6.Name = StringTable.ReadTextAt62080Len12()
        Me.Panel6.Size = New System.Drawing.Size(1023, 675)
        Me.Panel6.TabIndex = 8
        '
        'trvIndex
        '
        Me.trvIndex.Location = New System.Drawing.Point(8, 38)
        Me.trvIndex.Name = StringTable.ReadTextAt22916Len16()
        Me.trvIndex.Size = New System.Drawing.Size(994, 486)
        Me.trvIndex.TabIndex = 111
        '
        'PBSectionMarks
        '
        Me.PBSectionMarks.AutoScroll = True
        Me.PBSectionMarks.BackColor = System.Drawing.Color.White
        Me.PBSectionMarks.Location = New System.Drawing.Point(8, 22)
        Me.PBSectionMarks.Name = StringTable.ReadTextAt84716Len28()
        Me.PBSectionMarks.Size = New System.Drawing.Size(1004, 10)
        Me.PBSectionMarks.TabIndex = 8
        Me.PBSectionMarks.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.BackgroundImage = My.Resources.Resources.grandtotal
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel5.Controls.Add(Me.lblfinalmrkinwords)
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.lblgrandtotal)
        Me.Panel5.Controls.Add(Me.lblfinalmark)
        Me.Panel5.ForeColor = System.Drawing.Color.Transparent
        Me.Panel5.Location = New System.Drawing.Point(8, 530)
        Me.Panel5.Name = StringTable.ReadTextAt64374Len12()
        Me.Panel5.Size = New System.Drawing.Size(1004, 28)
        Me.Panel5.TabIndex = 6
        '
        'lblfinalmrkinwords
        '
        Me.lblfinalmrkinwords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblfinalmrkinwords.AutoSize = True
        Me.lblfinalmrkinwords.BackColor = System.Drawing.Color.Transparent
        Me.lblfinalmrkinwords.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfinalmrkinwords.ForeColor = System.Drawing.Color.Black
        Me.lblfinalmrkinwords.Location = New System.Drawing.Point(603, 7)
        Me.lblfinalmrkinwords.Name = StringTable.ReadTextAt25832Len36()
        Me.lblfinalmrkinwords.Size = New System.Drawing.Size(0, 16)
        Me.lblfinalmrkinwords.TabIndex = 8
        '
        'Label21
        '
        Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(389, 7)
        Me.Label21.Name = StringTable.ReadTextAt83156Len14()
        Me.Label21.Size = New System.Drawing.Size(134, 16)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = StringTable.ReadTextAt24704Len28()
        '
        'lblgrandtotal
        '
        Me.lblgrandtotal.AutoSize = True
        Me.lblgrandtotal.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgrandtotal.ForeColor = System.Drawing.Color.White
        Me.lblgrandtotal.Location = New System.Drawing.Point(12, 7)
        Me.lblgrandtotal.Name = StringTable.ReadTextAt24146Len26()
        Me.lblgrandtotal.Size = New System.Drawing.Size(106, 16)
        Me.lblgrandtotal.TabIndex = 1
        Me.lblgrandtotal.Text = StringTable.ReadTextAt23570Len22()
        '
        'lblfinalmark
        '
        Me.lblfinalmark.AutoSize = True
        Me.lblfinalmark.BackColor = System.Drawing.Color.Transparent
        Me.lblfinalmark.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfinalmark.ForeColor = System.Drawing.Color.Black
        Me.lblfinalmark.Location = New System.Drawing.Point(245, 7)
        Me.lblfinalmark.Name = StringTable.ReadTextAt86416Len24()
        Me.lblfinalmark.Size = New System.Drawing.Size(0, 16)
        Me.lblfinalmark.TabIndex = 2
        '
        'BtnFinish
        '
        Me.BtnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFinish.BackgroundImage = My.Resources.Resources.finishbuttton
        Me.BtnFinish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnFinish.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFinish.FlatAppearance.BorderSize = 0
        Me.BtnFinish.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFinish.Location = New System.Drawing.Point(481, 638)
        Me.BtnFinish.Name = StringTable.ReadTextAt73356Len18()
        Me.BtnFinish.Size = New System.Drawing.Size(79, 34)
        Me.BtnFinish.TabIndex = 110
        Me.ToolTip1.SetToolTip(Me.BtnFinish, StringTable.ReadTextAt82106Len50())
        Me.BtnFinish.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(3, 561)
        Me.Label23.Name = StringTable.ReadTextAt81122Len14()
        Me.Label23.Size = New System.Drawing.Size(140, 13)
        Me.Label23.TabIndex = 106
        Me.Label23.Text = StringTable.ReadTextAt80900Len38()
        '
        'TxtFeedback
        '
        Me.TxtFeedback.Location = New System.Drawing.Point(11, 577)
        Me.TxtFeedback.Name = StringTable.ReadTextAt79568Len22()
        Me.TxtFeedback.Size = New System.Drawing.Size(1001, 58)
        Me.TxtFeedback.TabIndex = 105
        Me.TxtFeedback.Text = ""
        Me.ToolTip1.SetToolTip(Me.TxtFeedback, StringTable.ReadTextAt79002Len38())
        '
        'lblcname
        '
        Me.lblcname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcname.AutoSize = True
        Me.lblcname.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblcname.Location = New System.Drawing.Point(372, 5)
        Me.lblcname.Name = StringTable.ReadTextAt78332Len16()
        Me.lblcname.Size = New System.Drawing.Size(0, 14)
        Me.lblcname.TabIndex = 9
        '
        'TBValaution
        '
        Me.TBValaution.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TBValaution.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBValaution.Controls.Add(Me.tpValuation)
        Me.TBValaution.Controls.Add(Me.TabPage1)
        Me.TBValaution.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBValaution.Location = New System.Drawing.Point(2, 3)
        Me.TBValaution.Name = StringTable.ReadTextAt77572Len22()
        Me.TBValaution.SelectedIndex = 0
        Me.TBValaution.ShowToolTips = True
        Me.TBValaution.Size = New System.Drawing.Size(1034, 728)
        Me.TBValaution.TabIndex = 0
        '
        'tpValuation
        '
        Me.tpValuation.BackColor = System.Drawing.Color.White
        Me.tpValuation.Controls.Add(Me.Panel4)
        Me.tpValuation.Controls.Add(Me.PValuationform)
        Me.tpValuation.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpValuation.ForeColor = System.Drawing.Color.Maroon
        Me.tpValuation.Location = New System.Drawing.Point(4, 4)
        Me.tpValuation.Name = StringTable.ReadTextAt432Len18()
        Me.tpValuation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpValuation.Size = New System.Drawing.Size(1026, 699)
        Me.tpValuation.TabIndex = 0
        Me.tpValuation.Text = StringTable.ReadTextAt432Len18()
        Me.tpValuation.ToolTipText = StringTable.ReadTextAt77118Len60()
        Me.tpValuation.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.Panel8)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Controls.Add(Me.GroupBox1)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.btnDownloadImage)
        Me.Panel4.Controls.Add(Me.txtPageID)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.lblSC)
        Me.Panel4.Location = New System.Drawing.Point(3, 657)
        Me.Panel4.Name = StringTable.ReadTextAt17712Len12()
        Me.Panel4.Size = New System.Drawing.Size(1022, 40)
        Me.Panel4.TabIndex = 144
        '
        'Panel8
        '
        Me.Panel8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Panel8.Controls.Add(Me.lblAnnotaionDesc)
        Me.Panel8.Location = New System.Drawing.Point(439, 4)
        Me.Panel8.Name = StringTable.ReadTextAt31438Len12()
        Me.Panel8.Size = New System.Drawing.Size(353, 31)
        Me.Panel8.TabIndex = 151
        '
        'lblAnnotaionDesc
        '
        Me.lblAnnotaionDesc.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblAnnotaionDesc.AutoSize = True
        Me.lblAnnotaionDesc.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnnotaionDesc.ForeColor = System.Drawing.Color.Black
        Me.lblAnnotaionDesc.Location = New System.Drawing.Point(6, 5)
        Me.lblAnnotaionDesc.Name = StringTable.ReadTextAt31164Len32()
        Me.lblAnnotaionDesc.Size = New System.Drawing.Size(102, 18)
        Me.lblAnnotaionDesc.TabIndex = 151
        Me.lblAnnotaionDesc.Text = StringTable.ReadTextAt31164Len32()
        Me.lblAnnotaionDesc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnnotaionDesc.UseCompatibleTextRendering = True
        Me.lblAnnotaionDesc.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox2.Location = New System.Drawing.Point(323, -7)
        Me.GroupBox2.Name = StringTable.ReadTextAt30508Len18()
        Me.GroupBox2.Size = New System.Drawing.Size(102, 42)
        Me.GroupBox2.TabIndex = 150
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.btnASRight, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnASLeft, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnASCenter, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 11)
        Me.TableLayoutPanel2.Name = StringTable.ReadTextAt83616Len34()
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(90, 30)
        Me.TableLayoutPanel2.TabIndex = 136
        '
        'btnASRight
        '
        Me.btnASRight.Image = My.Resources.Resources.align_right
        Me.btnASRight.Location = New System.Drawing.Point(63, 3)
        Me.btnASRight.Name = StringTable.ReadTextAt29138Len20()
        Me.btnASRight.Size = New System.Drawing.Size(24, 24)
        Me.btnASRight.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.btnASRight, StringTable.ReadTextAt28714Len50())
        Me.btnASRight.UseVisualStyleBackColor = True
        '
        'btnASLeft
        '
        Me.btnASLeft.Image = My.Resources.Resources.text_align_left
        Me.btnASLeft.Location = New System.Drawing.Point(3, 3)
        Me.btnASLeft.Name = StringTable.ReadTextAt27508Len18()
        Me.btnASLeft.Size = New System.Drawing.Size(24, 24)
        Me.btnASLeft.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.btnASLeft, StringTable.ReadTextAt26734Len48())
        Me.btnASLeft.UseVisualStyleBackColor = True
        '
        'btnASCenter
        '
        Me.btnASCenter.Image = My.Resources.Resources.align_center
        Me.btnASCenter.Location = New System.Drawing.Point(33, 3)
        Me.btnASCenter.Name = StringTable.ReadTextAt55772Len22()
        Me.btnASCenter.Size = New System.Drawing.Size(24, 24)
        Me.btnASCenter.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnASCenter, StringTable.ReadTextAt25234Len52())
        Me.btnASCenter.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox1.Location = New System.Drawing.Point(798, -7)
        Me.GroupBox1.Name = StringTable.ReadTextAt59174Len18()
        Me.GroupBox1.Size = New System.Drawing.Size(222, 43)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 10
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.btnFirst, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnPrevious, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnLast, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnGoTo, 9, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnNext, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtGoTo, 8, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(6, 11)
        Me.TableLayoutPanel4.Name = StringTable.ReadTextAt30186Len34()
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(211, 30)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'btnFirst
        '
        Me.btnFirst.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnFirst.BackgroundImage = My.Resources.Resources.first_nav
        Me.btnFirst.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFirst.Location = New System.Drawing.Point(3, 3)
        Me.btnFirst.Name = StringTable.ReadTextAt75742Len16()
        Me.btnFirst.Size = New System.Drawing.Size(24, 24)
        Me.btnFirst.TabIndex = 152
        Me.ToolTip1.SetToolTip(Me.btnFirst, StringTable.ReadTextAt19328Len10())
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPrevious.BackgroundImage = My.Resources.Resources.previous_nav
        Me.btnPrevious.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPrevious.Location = New System.Drawing.Point(33, 3)
        Me.btnPrevious.Name = StringTable.ReadTextAt26270Len22()
        Me.btnPrevious.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevious.TabIndex = 156
        Me.ToolTip1.SetToolTip(Me.btnPrevious, StringTable.ReadTextAt26276Len16())
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnLast.BackgroundImage = My.Resources.Resources.last_nav
        Me.btnLast.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLast.Location = New System.Drawing.Point(93, 3)
        Me.btnLast.Name = StringTable.ReadTextAt25286Len14()
        Me.btnLast.Size = New System.Drawing.Size(24, 24)
        Me.btnLast.TabIndex = 155
        Me.ToolTip1.SetToolTip(Me.btnLast, StringTable.ReadTextAt25292Len8())
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnGoTo
        '
        Me.btnGoTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnGoTo.BackgroundImage = My.Resources.Resources.goto_nav
        Me.btnGoTo.Location = New System.Drawing.Point(178, 3)
        Me.btnGoTo.Name = StringTable.ReadTextAt75292Len14()
        Me.btnGoTo.Size = New System.Drawing.Size(24, 24)
        Me.btnGoTo.TabIndex = 154
        Me.ToolTip1.SetToolTip(Me.btnGoTo, StringTable.ReadTextAt74978Len8())
        Me.btnGoTo.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNext.BackgroundImage = My.Resources.Resources.next_nav
        Me.btnNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnNext.Location = New System.Drawing.Point(63, 3)
        Me.btnNext.Name = StringTable.ReadTextAt73126Len14()
        Me.btnNext.Size = New System.Drawing.Size(24, 24)
        Me.btnNext.TabIndex = 153
        Me.ToolTip1.SetToolTip(Me.btnNext, StringTable.ReadTextAt72776Len8())
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'txtGoTo
        '
        Me.txtGoTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtGoTo.Location = New System.Drawing.Point(123, 3)
        Me.txtGoTo.MaxLength = 3
        Me.txtGoTo.Name = StringTable.ReadTextAt74972Len14()
        Me.txtGoTo.Size = New System.Drawing.Size(43, 23)
        Me.txtGoTo.TabIndex = 151
        Me.txtGoTo.Text = StringTable.ReadTextAt80Len2()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(92, 4)
        Me.Label4.Name = StringTable.ReadTextAt44624Len12()
        Me.Label4.Size = New System.Drawing.Size(114, 16)
        Me.Label4.TabIndex = 149
        Me.Label4.Text = StringTable.ReadTextAt71614Len28()
        Me.Label4.Visible = False
        '
        'btnDownloadImage
        '
        Me.btnDownloadImage.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt20548Len64()), System.Drawing.Image)
        Me.btnDownloadImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDownloadImage.Location = New System.Drawing.Point(244, 6)
        Me.btnDownloadImage.Name = StringTable.ReadTextAt20548Len32()
        Me.btnDownloadImage.Size = New System.Drawing.Size(33, 26)
        Me.btnDownloadImage.TabIndex = 148
        Me.btnDownloadImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDownloadImage.UseVisualStyleBackColor = True
        Me.btnDownloadImage.Visible = False
        '
        'txtPageID
        '
        Me.txtPageID.Location = New System.Drawing.Point(208, 4)
        Me.txtPageID.Name = StringTable.ReadTextAt61820Len18()
        Me.txtPageID.Size = New System.Drawing.Size(31, 23)
        Me.txtPageID.TabIndex = 147
        Me.txtPageID.Visible = False
        '
        'Label18
        '
        Me.Label18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label18.Location = New System.Drawing.Point(4, 19)
        Me.Label18.Name = StringTable.ReadTextAt35130Len14()
        Me.Label18.Size = New System.Drawing.Size(81, 12)
        Me.Label18.TabIndex = 136
        Me.Label18.Text = StringTable.ReadTextAt66552Len24()
        '
        'lblSC
        '
        Me.lblSC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSC.AutoSize = True
        Me.lblSC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.lblSC.Location = New System.Drawing.Point(2, 4)
        Me.lblSC.Name = StringTable.ReadTextAt22214Len10()
        Me.lblSC.Size = New System.Drawing.Size(84, 16)
        Me.lblSC.TabIndex = 132
        Me.lblSC.Text = StringTable.ReadTextAt21840Len20()
        '
        'PValuationform
        '
        Me.PValuationform.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PValuationform.BackColor = System.Drawing.Color.White
        Me.PValuationform.Controls.Add(Me.Panel3)
        Me.PValuationform.Controls.Add(Me.tbcImages)
        Me.PValuationform.Controls.Add(Me.btnLogOut)
        Me.PValuationform.Controls.Add(Me.ProgressBar1)
        Me.PValuationform.Controls.Add(Me.TimeLabel)
        Me.PValuationform.Controls.Add(Me.lblminutes)
        Me.PValuationform.Controls.Add(Me.lblLoaded)
        Me.PValuationform.Controls.Add(Me.lblstarttime)
        Me.PValuationform.Controls.Add(Me.lblst)
        Me.PValuationform.Controls.Add(Me.lblseperator2)
        Me.PValuationform.Controls.Add(Me.lblTotPages)
        Me.PValuationform.Controls.Add(Me.lblTotalPgs)
        Me.PValuationform.Controls.Add(Me.lblseperator1)
        Me.PValuationform.Controls.Add(Me.txtcoursename)
        Me.PValuationform.Controls.Add(Me.lblseconds)
        Me.PValuationform.Controls.Add(Me.lblhours)
        Me.PValuationform.ForeColor = System.Drawing.Color.White
        Me.PValuationform.Location = New System.Drawing.Point(0, -5)
        Me.PValuationform.Name = StringTable.ReadTextAt66160Len28()
        Me.PValuationform.Size = New System.Drawing.Size(1026, 664)
        Me.PValuationform.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.TBQuesAns)
        Me.Panel3.Controls.Add(Me.PBmarkdetails)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Location = New System.Drawing.Point(705, 49)
        Me.Panel3.Name = StringTable.ReadTextAt16302Len12()
        Me.Panel3.Size = New System.Drawing.Size(320, 609)
        Me.Panel3.TabIndex = 100
        '
        'TBQuesAns
        '
        Me.TBQuesAns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TBQuesAns.Controls.Add(Me.TabPage2)
        Me.TBQuesAns.Controls.Add(Me.TabPage3)
        Me.TBQuesAns.Controls.Add(Me.TabPage4)
        Me.TBQuesAns.Controls.Add(Me.tpGraphs)
        Me.TBQuesAns.Font = New System.Drawing.Font(StringTable.ReadTextAt48698Len24(), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBQuesAns.Location = New System.Drawing.Point(3, 371)
        Me.TBQuesAns.Name = StringTable.ReadTextAt122Len18()
        Me.TBQuesAns.SelectedIndex = 0
        Me.TBQuesAns.Size = New System.Drawing.Size(312, 238)
        Me.TBQuesAns.TabIndex = 116
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lbZoomIn)
        Me.TabPage2.Controls.Add(Me.lblqno)
        Me.TabPage2.Controls.Add(Me.PBDisplay)
        Me.TabPage2.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, System.Drawing.FontStyle.Bold)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = StringTable.ReadTextAt47612Len16()
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(304, 209)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = StringTable.ReadTextAt1492Len16()
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lbZoomIn
        '
        Me.lbZoomIn.AutoSize = True
        Me.lbZoomIn.Location = New System.Drawing.Point(248, 0)
        Me.lbZoomIn.Name = StringTable.ReadTextAt47004Len16()
        Me.lbZoomIn.Size = New System.Drawing.Size(53, 12)
        Me.lbZoomIn.TabIndex = 103
        Me.lbZoomIn.TabStop = True
        Me.lbZoomIn.Text = StringTable.ReadTextAt33116Len14()
        Me.ToolTip1.SetToolTip(Me.lbZoomIn, StringTable.ReadTextAt33116Len14())
        '
        'lblqno
        '
        Me.lblqno.AutoSize = True
        Me.lblqno.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblqno.ForeColor = System.Drawing.Color.Black
        Me.lblqno.Location = New System.Drawing.Point(3, 4)
        Me.lblqno.Name = StringTable.ReadTextAt46462Len12()
        Me.lblqno.Size = New System.Drawing.Size(0, 14)
        Me.lblqno.TabIndex = 0
        '
        'PBDisplay
        '
        Me.PBDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBDisplay.AutoScroll = True
        Me.PBDisplay.BackColor = System.Drawing.Color.White
        Me.PBDisplay.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt46168Len50()), System.Drawing.Image)
        Me.PBDisplay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PBDisplay.Location = New System.Drawing.Point(3, 19)
        Me.PBDisplay.Name = StringTable.ReadTextAt45274Len18()
        Me.PBDisplay.Size = New System.Drawing.Size(298, 186)
        Me.PBDisplay.TabIndex = 102
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.AxAcroPDF1)
        Me.TabPage3.Controls.Add(Me.lblcoursename)
        Me.TabPage3.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, System.Drawing.FontStyle.Bold)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = StringTable.ReadTextAt44762Len16()
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(304, 209)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = StringTable.ReadTextAt88076Len20()
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'AxAcroPDF1
        '
        Me.AxAcroPDF1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AxAcroPDF1.Enabled = True
        Me.AxAcroPDF1.Location = New System.Drawing.Point(3, 19)
        Me.AxAcroPDF1.Name = StringTable.ReadTextAt62Len20()
        Me.AxAcroPDF1.OcxState = CType(resources.GetObject(StringTable.ReadTextAt62Len38()), System.Windows.Forms.AxHost.State)
        Me.AxAcroPDF1.Size = New System.Drawing.Size(319, 196)
        Me.AxAcroPDF1.TabIndex = 21
        Me.AxAcroPDF1.Visible = False
        '
        'lblcoursename
        '
        Me.lblcoursename.AutoSize = True
        Me.lblcoursename.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcoursename.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblcoursename.ForeColor = System.Drawing.Color.Blue
        Me.lblcoursename.Location = New System.Drawing.Point(245, 0)
        Me.lblcoursename.Name = StringTable.ReadTextAt64890Len26()
        Me.lblcoursename.Size = New System.Drawing.Size(53, 12)
        Me.lblcoursename.TabIndex = 20
        Me.lblcoursename.Text = StringTable.ReadTextAt33116Len14()
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.zmQuestion)
        Me.TabPage4.Controls.Add(Me.AxAcroPDF2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = StringTable.ReadTextAt44498Len16()
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(304, 209)
        Me.TabPage4.TabIndex = 2
        Me.TabPage4.Text = StringTable.ReadTextAt43812Len28()
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'zmQuestion
        '
        Me.zmQuestion.AutoSize = True
        Me.zmQuestion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.zmQuestion.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.zmQuestion.ForeColor = System.Drawing.Color.Blue
        Me.zmQuestion.Location = New System.Drawing.Point(245, 3)
        Me.zmQuestion.Name = StringTable.ReadTextAt43226Len20()
        Me.zmQuestion.Size = New System.Drawing.Size(53, 12)
        Me.zmQuestion.TabIndex = 23
        Me.zmQuestion.Text = StringTable.ReadTextAt33116Len14()
        '
        'AxAcroPDF2
        '
        Me.AxAcroPDF2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AxAcroPDF2.Enabled = True
        Me.AxAcroPDF2.Location = New System.Drawing.Point(3, 18)
        Me.AxAcroPDF2.Name = StringTable.ReadTextAt42388Len20()
        Me.AxAcroPDF2.OcxState = CType(resources.GetObject(StringTable.ReadTextAt42388Len38()), System.Windows.Forms.AxHost.State)
        Me.AxAcroPDF2.Size = New System.Drawing.Size(295, 192)
        Me.AxAcroPDF2.TabIndex = 22
        Me.AxAcroPDF2.Visible = False
        '
        'tpGraphs
        '
        Me.tpGraphs.Controls.Add(Me.flpGraphs)
        Me.tpGraphs.Location = New System.Drawing.Point(4, 25)
        Me.tpGraphs.Name = StringTable.ReadTextAt83186Len16()
        Me.tpGraphs.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGraphs.Size = New System.Drawing.Size(304, 209)
        Me.tpGraphs.TabIndex = 3
        Me.tpGraphs.Text = StringTable.ReadTextAt41172Len12()
        Me.tpGraphs.UseVisualStyleBackColor = True
        '
        'flpGraphs
        '
        Me.flpGraphs.Location = New System.Drawing.Point(3, 23)
        Me.flpGraphs.Name = StringTable.ReadTextAt41166Len18()
        Me.flpGraphs.Size = New System.Drawing.Size(273, 174)
        Me.flpGraphs.TabIndex = 0
        '
        'PBmarkdetails
        '
        Me.PBmarkdetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PBmarkdetails.BackColor = System.Drawing.Color.Transparent
        Me.PBmarkdetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBmarkdetails.Controls.Add(Me.Label3)
        Me.PBmarkdetails.Location = New System.Drawing.Point(3, 41)
        Me.PBmarkdetails.Name = StringTable.ReadTextAt40516Len26()
        Me.PBmarkdetails.Size = New System.Drawing.Size(315, 298)
        Me.PBmarkdetails.TabIndex = 117
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(8, 30)
        Me.Label3.Name = StringTable.ReadTextAt31196Len12()
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 116
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.lblObtainedmark)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblMaxmark)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = StringTable.ReadTextAt8052Len12()
        Me.Panel1.Size = New System.Drawing.Size(314, 38)
        Me.Panel1.TabIndex = 114
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel9.Controls.Add(Me.btnDownloadColor)
        Me.Panel9.Controls.Add(Me.Label11)
        Me.Panel9.Controls.Add(Me.Panel7)
        Me.Panel9.Controls.Add(Me.Lbtntotalquestioncount)
        Me.Panel9.Controls.Add(Me.Label10)
        Me.Panel9.Controls.Add(Me.BtnZoomIn)
        Me.Panel9.Controls.Add(Me.lbtnevaluatedcount)
        Me.Panel9.Location = New System.Drawing.Point(0, -4)
        Me.Panel9.Name = StringTable.ReadTextAt40110Len12()
        Me.Panel9.Size = New System.Drawing.Size(191, 41)
        Me.Panel9.TabIndex = 120
        '
        'btnDownloadColor
        '
        Me.btnDownloadColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDownloadColor.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt81136Len64()), System.Drawing.Image)
        Me.btnDownloadColor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDownloadColor.Enabled = False
        Me.btnDownloadColor.Location = New System.Drawing.Point(36, 12)
        Me.btnDownloadColor.Name = StringTable.ReadTextAt37900Len32()
        Me.btnDownloadColor.Size = New System.Drawing.Size(29, 27)
        Me.btnDownloadColor.TabIndex = 132
        Me.ToolTip1.SetToolTip(Me.btnDownloadColor, StringTable.ReadTextAt36766Len58())
        Me.btnDownloadColor.UseVisualStyleBackColor = False
        Me.btnDownloadColor.Visible = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(78, 26)
        Me.Label11.Name = StringTable.ReadTextAt41202Len14()
        Me.Label11.Size = New System.Drawing.Size(62, 12)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = StringTable.ReadTextAt2632Len18()
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Location = New System.Drawing.Point(71, 4)
        Me.Panel7.Name = StringTable.ReadTextAt35488Len12()
        Me.Panel7.Size = New System.Drawing.Size(1, 37)
        Me.Panel7.TabIndex = 118
        '
        'Lbtntotalquestioncount
        '
        Me.Lbtntotalquestioncount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbtntotalquestioncount.AutoSize = True
        Me.Lbtntotalquestioncount.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.Lbtntotalquestioncount.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbtntotalquestioncount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbtntotalquestioncount.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.Lbtntotalquestioncount.LinkColor = System.Drawing.Color.Black
        Me.Lbtntotalquestioncount.Location = New System.Drawing.Point(166, 10)
        Me.Lbtntotalquestioncount.Name = StringTable.ReadTextAt35308Len44()
        Me.Lbtntotalquestioncount.Size = New System.Drawing.Size(15, 13)
        Me.Lbtntotalquestioncount.TabIndex = 116
        Me.Lbtntotalquestioncount.TabStop = True
        Me.Lbtntotalquestioncount.Text = StringTable.ReadTextAt2000Len2()
        Me.Lbtntotalquestioncount.UseWaitCursor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(74, 10)
        Me.Label10.Name = StringTable.ReadTextAt55094Len14()
        Me.Label10.Size = New System.Drawing.Size(93, 12)
        Me.Label10.TabIndex = 113
        Me.Label10.Text = StringTable.ReadTextAt34342Len30()
        '
        'BtnZoomIn
        '
        Me.BtnZoomIn.BackColor = System.Drawing.Color.Transparent
        Me.BtnZoomIn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnZoomIn.FlatAppearance.BorderSize = 0
        Me.BtnZoomIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnZoomIn.ForeColor = System.Drawing.Color.Transparent
        Me.BtnZoomIn.Image = My.Resources.Resources.zoom
        Me.BtnZoomIn.Location = New System.Drawing.Point(2, 11)
        Me.BtnZoomIn.Name = StringTable.ReadTextAt33476Len18()
        Me.BtnZoomIn.Size = New System.Drawing.Size(29, 27)
        Me.BtnZoomIn.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.BtnZoomIn, StringTable.ReadTextAt33116Len30())
        Me.BtnZoomIn.UseVisualStyleBackColor = False
        '
        'lbtnevaluatedcount
        '
        Me.lbtnevaluatedcount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbtnevaluatedcount.AutoSize = True
        Me.lbtnevaluatedcount.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbtnevaluatedcount.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lbtnevaluatedcount.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbtnevaluatedcount.Location = New System.Drawing.Point(165, 28)
        Me.lbtnevaluatedcount.Name = StringTable.ReadTextAt32252Len36()
        Me.lbtnevaluatedcount.Size = New System.Drawing.Size(15, 13)
        Me.lbtnevaluatedcount.TabIndex = 117
        Me.lbtnevaluatedcount.TabStop = True
        Me.lbtnevaluatedcount.Text = StringTable.ReadTextAt2000Len2()
        Me.lbtnevaluatedcount.UseWaitCursor = True
        '
        'lblObtainedmark
        '
        Me.lblObtainedmark.AutoSize = True
        Me.lblObtainedmark.BackColor = System.Drawing.Color.Transparent
        Me.lblObtainedmark.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObtainedmark.ForeColor = System.Drawing.Color.White
        Me.lblObtainedmark.Location = New System.Drawing.Point(232, 13)
        Me.lblObtainedmark.Name = StringTable.ReadTextAt31450Len30()
        Me.lblObtainedmark.Size = New System.Drawing.Size(15, 13)
        Me.lblObtainedmark.TabIndex = 0
        Me.lblObtainedmark.Text = StringTable.ReadTextAt2000Len2()
        Me.ToolTip1.SetToolTip(Me.lblObtainedmark, StringTable.ReadTextAt30838Len26())
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(193, 12)
        Me.Label15.Name = StringTable.ReadTextAt51792Len14()
        Me.Label15.Size = New System.Drawing.Size(40, 14)
        Me.Label15.TabIndex = 99
        Me.Label15.Text = StringTable.ReadTextAt2650Len8()
        '
        'lblMaxmark
        '
        Me.lblMaxmark.AutoSize = True
        Me.lblMaxmark.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxmark.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxmark.ForeColor = System.Drawing.Color.White
        Me.lblMaxmark.Location = New System.Drawing.Point(283, 13)
        Me.lblMaxmark.Name = StringTable.ReadTextAt72070Len20()
        Me.lblMaxmark.Size = New System.Drawing.Size(15, 13)
        Me.lblMaxmark.TabIndex = 98
        Me.lblMaxmark.Text = StringTable.ReadTextAt2000Len2()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(271, 13)
        Me.Label7.Name = StringTable.ReadTextAt56064Len12()
        Me.Label7.Size = New System.Drawing.Size(15, 13)
        Me.Label7.TabIndex = 97
        Me.Label7.Text = StringTable.ReadTextAt12522Len2()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(84, 25)
        Me.Label2.Name = StringTable.ReadTextAt20998Len12()
        Me.Label2.Size = New System.Drawing.Size(12, 16)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = StringTable.ReadTextAt3140Len2()
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.pnlAnnotation)
        Me.Panel2.Controls.Add(Me.RejectButton)
        Me.Panel2.Controls.Add(Me.Btnaccept)
        Me.Panel2.Controls.Add(Me.lbliconmessage)
        Me.Panel2.ForeColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(3, 339)
        Me.Panel2.Name = StringTable.ReadTextAt41446Len12()
        Me.Panel2.Size = New System.Drawing.Size(314, 30)
        Me.Panel2.TabIndex = 115
        '
        'pnlAnnotation
        '
        Me.pnlAnnotation.Controls.Add(Me.TickCross)
        Me.pnlAnnotation.Controls.Add(Me.ColorPicker)
        Me.pnlAnnotation.Controls.Add(Me.cbLinWidth)
        Me.pnlAnnotation.Controls.Add(Me.btnDelete)
        Me.pnlAnnotation.Controls.Add(Me.btnSelect)
        Me.pnlAnnotation.Controls.Add(Me.btnTick)
        Me.pnlAnnotation.Controls.Add(Me.btnCross)
        Me.pnlAnnotation.Controls.Add(Me.btnPen)
        Me.pnlAnnotation.Location = New System.Drawing.Point(0, -1)
        Me.pnlAnnotation.Name = StringTable.ReadTextAt29450Len26()
        Me.pnlAnnotation.Size = New System.Drawing.Size(191, 32)
        Me.pnlAnnotation.TabIndex = 155
        '
        'TickCross
        '
        Me.TickCross.BackgroundImage = My.Resources.Resources.TickCross
        Me.TickCross.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TickCross.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TickCross.Location = New System.Drawing.Point(4, 6)
        Me.TickCross.Name = StringTable.ReadTextAt24172Len18()
        Me.TickCross.Size = New System.Drawing.Size(20, 18)
        Me.TickCross.TabIndex = 155
        Me.ToolTip1.SetToolTip(Me.TickCross, StringTable.ReadTextAt23628Len68())
        Me.TickCross.UseVisualStyleBackColor = True
        '
        'ColorPicker
        '
        Me.ColorPicker.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ColorPicker.Enabled = False
        Me.ColorPicker.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColorPicker.Image = CType(resources.GetObject(StringTable.ReadTextAt28876Len34()), System.Drawing.Image)
        Me.ColorPicker.Location = New System.Drawing.Point(145, 6)
        Me.ColorPicker.Name = StringTable.ReadTextAt27996Len22()
        Me.ColorPicker.Size = New System.Drawing.Size(18, 18)
        Me.ColorPicker.TabIndex = 154
        Me.ToolTip1.SetToolTip(Me.ColorPicker, StringTable.ReadTextAt19312Len10())
        Me.ColorPicker.UseVisualStyleBackColor = True
        '
        'cbLinWidth
        '
        Me.cbLinWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLinWidth.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLinWidth.FormattingEnabled = True
        Me.cbLinWidth.Items.AddRange(New Object() {StringTable.ReadTextAt80Len2(), StringTable.ReadTextAt1752Len2(), StringTable.ReadTextAt724Len2(), StringTable.ReadTextAt4794Len2(), StringTable.ReadTextAt2034Len2(), StringTable.ReadTextAt3014Len4()})
        Me.cbLinWidth.Location = New System.Drawing.Point(167, 5)
        Me.cbLinWidth.Name = StringTable.ReadTextAt26528Len20()
        Me.cbLinWidth.Size = New System.Drawing.Size(22, 21)
        Me.cbLinWidth.TabIndex = 148
        Me.ToolTip1.SetToolTip(Me.cbLinWidth, StringTable.ReadTextAt26014Len16())
        '
        'btnDelete
        '
        Me.btnDelete.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt25562Len50()), System.Drawing.Image)
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Location = New System.Drawing.Point(121, 6)
        Me.btnDelete.Name = StringTable.ReadTextAt24686Len18()
        Me.btnDelete.Size = New System.Drawing.Size(20, 20)
        Me.btnDelete.TabIndex = 151
        Me.ToolTip1.SetToolTip(Me.btnDelete, StringTable.ReadTextAt18Len12())
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.BackgroundImage = My.Resources.Resources._select
        Me.btnSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.Location = New System.Drawing.Point(97, 6)
        Me.btnSelect.Name = StringTable.ReadTextAt6836Len18()
        Me.btnSelect.Size = New System.Drawing.Size(20, 18)
        Me.btnSelect.TabIndex = 150
        Me.ToolTip1.SetToolTip(Me.btnSelect, StringTable.ReadTextAt474Len12())
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'btnTick
        '
        Me.btnTick.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt63886Len46()), System.Drawing.Image)
        Me.btnTick.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTick.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTick.Location = New System.Drawing.Point(27, 6)
        Me.btnTick.Name = StringTable.ReadTextAt20984Len14()
        Me.btnTick.Size = New System.Drawing.Size(20, 18)
        Me.btnTick.TabIndex = 152
        Me.ToolTip1.SetToolTip(Me.btnTick, StringTable.ReadTextAt14360Len8())
        Me.btnTick.UseVisualStyleBackColor = True
        '
        'btnCross
        '
        Me.btnCross.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt20252Len48()), System.Drawing.Image)
        Me.btnCross.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCross.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCross.Location = New System.Drawing.Point(51, 6)
        Me.btnCross.Name = StringTable.ReadTextAt20252Len16()
        Me.btnCross.Size = New System.Drawing.Size(20, 18)
        Me.btnCross.TabIndex = 153
        Me.ToolTip1.SetToolTip(Me.btnCross, StringTable.ReadTextAt16966Len10())
        Me.btnCross.UseVisualStyleBackColor = True
        '
        'btnPen
        '
        Me.btnPen.BackgroundImage = My.Resources.Resources.pen
        Me.btnPen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPen.Location = New System.Drawing.Point(74, 6)
        Me.btnPen.Name = StringTable.ReadTextAt17776Len12()
        Me.btnPen.Size = New System.Drawing.Size(20, 18)
        Me.btnPen.TabIndex = 149
        Me.ToolTip1.SetToolTip(Me.btnPen, StringTable.ReadTextAt5626Len6())
        Me.btnPen.UseVisualStyleBackColor = True
        '
        'RejectButton
        '
        Me.RejectButton.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt21970Len50()), System.Drawing.Image)
        Me.RejectButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.RejectButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RejectButton.Enabled = False
        Me.RejectButton.FlatAppearance.BorderSize = 0
        Me.RejectButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RejectButton.Location = New System.Drawing.Point(195, 4)
        Me.RejectButton.Name = StringTable.ReadTextAt17122Len18()
        Me.RejectButton.Size = New System.Drawing.Size(60, 25)
        Me.RejectButton.TabIndex = 118
        Me.ToolTip1.SetToolTip(Me.RejectButton, StringTable.ReadTextAt2474Len12())
        Me.RejectButton.UseVisualStyleBackColor = True
        Me.RejectButton.Visible = False
        '
        'Btnaccept
        '
        Me.Btnaccept.BackgroundImage = My.Resources.Resources.submit1
        Me.Btnaccept.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Btnaccept.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btnaccept.Enabled = False
        Me.Btnaccept.FlatAppearance.BorderSize = 0
        Me.Btnaccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btnaccept.Location = New System.Drawing.Point(254, 4)
        Me.Btnaccept.Name = StringTable.ReadTextAt16314Len18()
        Me.Btnaccept.Size = New System.Drawing.Size(58, 25)
        Me.Btnaccept.TabIndex = 117
        Me.ToolTip1.SetToolTip(Me.Btnaccept, StringTable.ReadTextAt2272Len12())
        Me.Btnaccept.UseVisualStyleBackColor = True
        '
        'lbliconmessage
        '
        Me.lbliconmessage.AutoSize = True
        Me.lbliconmessage.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbliconmessage.ForeColor = System.Drawing.Color.Red
        Me.lbliconmessage.Location = New System.Drawing.Point(8, 30)
        Me.lbliconmessage.Name = StringTable.ReadTextAt15610Len28()
        Me.lbliconmessage.Size = New System.Drawing.Size(0, 13)
        Me.lbliconmessage.TabIndex = 116
        '
        'tbcImages
        '
        Me.tbcImages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcImages.Controls.Add(Me.TabPage5)
        Me.tbcImages.Controls.Add(Me.TabPage6)
        Me.tbcImages.HotTrack = True
        Me.tbcImages.Location = New System.Drawing.Point(9, 24)
        Me.tbcImages.Name = StringTable.ReadTextAt65264Len18()
        Me.tbcImages.SelectedIndex = 0
        Me.tbcImages.Size = New System.Drawing.Size(696, 634)
        Me.tbcImages.TabIndex = 132
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.PBPage)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = StringTable.ReadTextAt16138Len16()
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(688, 605)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = StringTable.ReadTextAt64348Len26()
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'PBPage
        '
        Me.PBPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBPage.AutoScroll = True
        Me.PBPage.BackColor = System.Drawing.Color.Black
        Me.PBPage.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt15078Len44()), System.Drawing.Image)
        Me.PBPage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PBPage.Controls.Add(Me.pnlQuestion)
        Me.PBPage.Location = New System.Drawing.Point(3, 0)
        Me.PBPage.Name = StringTable.ReadTextAt15078Len12()
        Me.PBPage.Size = New System.Drawing.Size(682, 601)
        Me.PBPage.TabIndex = 99
        '
        'pnlQuestion
        '
        Me.pnlQuestion.BackColor = System.Drawing.Color.White
        Me.pnlQuestion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlQuestion.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlQuestion.Location = New System.Drawing.Point(168, 72)
        Me.pnlQuestion.Name = StringTable.ReadTextAt20488Len22()
        Me.pnlQuestion.Size = New System.Drawing.Size(238, 120)
        Me.pnlQuestion.TabIndex = 0
        Me.pnlQuestion.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt19928Len66()), System.Drawing.Image)
        Me.TableLayoutPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.4375!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 76.5625!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ddlQuestionNo, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtmarks, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblQuestionMarks, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 2, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = StringTable.ReadTextAt8030Len34()
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 34.69388!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 65.30612!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(238, 120)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'ddlQuestionNo
        '
        Me.ddlQuestionNo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ddlQuestionNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlQuestionNo.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!)
        Me.ddlQuestionNo.FormattingEnabled = True
        Me.ddlQuestionNo.Location = New System.Drawing.Point(74, 17)
        Me.ddlQuestionNo.Name = StringTable.ReadTextAt78592Len26()
        Me.ddlQuestionNo.Size = New System.Drawing.Size(95, 21)
        Me.ddlQuestionNo.TabIndex = 6
        '
        'txtmarks
        '
        Me.txtmarks.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtmarks.Enabled = False
        Me.txtmarks.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!)
        Me.txtmarks.Location = New System.Drawing.Point(74, 47)
        Me.txtmarks.Name = StringTable.ReadTextAt18210Len16()
        Me.txtmarks.Size = New System.Drawing.Size(95, 20)
        Me.txtmarks.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.ErrorProvider1.SetIconAlignment(Me.Label6, System.Windows.Forms.ErrorIconAlignment.BottomLeft)
        Me.Label6.Location = New System.Drawing.Point(23, 21)
        Me.Label6.Name = StringTable.ReadTextAt43072Len12()
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = StringTable.ReadTextAt17788Len8()
        '
        'lblQuestionMarks
        '
        Me.lblQuestionMarks.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblQuestionMarks.AutoSize = True
        Me.lblQuestionMarks.BackColor = System.Drawing.SystemColors.Control
        Me.lblQuestionMarks.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!)
        Me.lblQuestionMarks.ForeColor = System.Drawing.Color.Black
        Me.lblQuestionMarks.Location = New System.Drawing.Point(182, 51)
        Me.lblQuestionMarks.Name = StringTable.ReadTextAt47118Len32()
        Me.lblQuestionMarks.Size = New System.Drawing.Size(36, 13)
        Me.lblQuestionMarks.TabIndex = 11
        Me.lblQuestionMarks.Text = StringTable.ReadTextAt2650Len10()
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.ErrorProvider1.SetIconAlignment(Me.Label8, System.Windows.Forms.ErrorIconAlignment.BottomLeft)
        Me.Label8.Location = New System.Drawing.Point(20, 51)
        Me.Label8.Name = StringTable.ReadTextAt55760Len12()
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = StringTable.ReadTextAt16724Len12()
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnQuestionMarkUpdate, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.FrmCancel, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(67, 76)
        Me.TableLayoutPanel3.Name = StringTable.ReadTextAt16280Len34()
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(109, 28)
        Me.TableLayoutPanel3.TabIndex = 13
        '
        'btnQuestionMarkUpdate
        '
        Me.btnQuestionMarkUpdate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnQuestionMarkUpdate.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!)
        Me.btnQuestionMarkUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuestionMarkUpdate.Location = New System.Drawing.Point(3, 3)
        Me.btnQuestionMarkUpdate.Name = StringTable.ReadTextAt15368Len42()
        Me.btnQuestionMarkUpdate.Size = New System.Drawing.Size(48, 21)
        Me.btnQuestionMarkUpdate.TabIndex = 9
        Me.btnQuestionMarkUpdate.Text = StringTable.ReadTextAt4080Len4()
        Me.btnQuestionMarkUpdate.UseVisualStyleBackColor = True
        '
        'FrmCancel
        '
        Me.FrmCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FrmCancel.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!)
        Me.FrmCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmCancel.Location = New System.Drawing.Point(57, 3)
        Me.FrmCancel.Name = StringTable.ReadTextAt14608Len18()
        Me.FrmCancel.Size = New System.Drawing.Size(49, 21)
        Me.FrmCancel.TabIndex = 10
        Me.FrmCancel.Text = StringTable.ReadTextAt4158Len12()
        Me.FrmCancel.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.PBPage2)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = StringTable.ReadTextAt62480Len16()
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(688, 605)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = StringTable.ReadTextAt13602Len26()
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'PBPage2
        '
        Me.PBPage2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBPage2.AutoScroll = True
        Me.PBPage2.BackColor = System.Drawing.Color.Black
        Me.PBPage2.BackgroundImage = CType(resources.GetObject(StringTable.ReadTextAt61548Len46()), System.Drawing.Image)
        Me.PBPage2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PBPage2.Location = New System.Drawing.Point(3, 2)
        Me.PBPage2.Name = StringTable.ReadTextAt60372Len14()
        Me.PBPage2.Size = New System.Drawing.Size(682, 588)
        Me.PBPage2.TabIndex = 100
        '
        'btnLogOut
        '
        Me.btnLogOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogOut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogOut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLogOut.FlatAppearance.BorderSize = 0
        Me.btnLogOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLogOut.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogOut.ForeColor = System.Drawing.Color.Red
        Me.btnLogOut.Image = My.Resources.Resources.logout1
        Me.btnLogOut.Location = New System.Drawing.Point(988, 5)
        Me.btnLogOut.Name = StringTable.ReadTextAt27350Len18()
        Me.btnLogOut.Size = New System.Drawing.Size(37, 28)
        Me.btnLogOut.TabIndex = 126
        Me.btnLogOut.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(200, 5)
        Me.ProgressBar1.Maximum = 1
        Me.ProgressBar1.Name = StringTable.ReadTextAt60228Len24()
        Me.ProgressBar1.Size = New System.Drawing.Size(129, 13)
        Me.ProgressBar1.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.ProgressBar1, StringTable.ReadTextAt59490Len52())
        '
        'TimeLabel
        '
        Me.TimeLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeLabel.ForeColor = System.Drawing.Color.Black
        Me.TimeLabel.Location = New System.Drawing.Point(302, 5)
        Me.TimeLabel.Name = StringTable.ReadTextAt57866Len10()
        Me.TimeLabel.Size = New System.Drawing.Size(83, 13)
        Me.TimeLabel.TabIndex = 102
        Me.TimeLabel.Text = StringTable.ReadTextAt57734Len20()
        Me.TimeLabel.Visible = False
        '
        'lblminutes
        '
        Me.lblminutes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblminutes.AutoSize = True
        Me.lblminutes.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblminutes.ForeColor = System.Drawing.Color.Black
        Me.lblminutes.Location = New System.Drawing.Point(422, 5)
        Me.lblminutes.Name = StringTable.ReadTextAt56920Len20()
        Me.lblminutes.Size = New System.Drawing.Size(21, 13)
        Me.lblminutes.TabIndex = 104
        Me.lblminutes.Text = StringTable.ReadTextAt2000Len4()
        Me.lblminutes.Visible = False
        '
        'lblLoaded
        '
        Me.lblLoaded.AutoSize = True
        Me.lblLoaded.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoaded.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLoaded.Location = New System.Drawing.Point(6, 5)
        Me.lblLoaded.Name = StringTable.ReadTextAt56354Len18()
        Me.lblLoaded.Size = New System.Drawing.Size(169, 13)
        Me.lblLoaded.TabIndex = 127
        Me.lblLoaded.Text = StringTable.ReadTextAt55946Len48()
        '
        'lblstarttime
        '
        Me.lblstarttime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblstarttime.AutoSize = True
        Me.lblstarttime.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstarttime.ForeColor = System.Drawing.Color.Black
        Me.lblstarttime.Location = New System.Drawing.Point(119, 5)
        Me.lblstarttime.Name = StringTable.ReadTextAt54924Len24()
        Me.lblstarttime.Size = New System.Drawing.Size(75, 13)
        Me.lblstarttime.TabIndex = 112
        Me.lblstarttime.Text = StringTable.ReadTextAt54468Len20()
        Me.lblstarttime.Visible = False
        '
        'lblst
        '
        Me.lblst.AutoSize = True
        Me.lblst.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblst.ForeColor = System.Drawing.Color.Black
        Me.lblst.Location = New System.Drawing.Point(201, 5)
        Me.lblst.Name = StringTable.ReadTextAt32770Len10()
        Me.lblst.Size = New System.Drawing.Size(79, 13)
        Me.lblst.TabIndex = 113
        Me.lblst.Text = StringTable.ReadTextAt53366Len24()
        Me.lblst.Visible = False
        '
        'lblseperator2
        '
        Me.lblseperator2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblseperator2.AutoSize = True
        Me.lblseperator2.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblseperator2.ForeColor = System.Drawing.Color.Black
        Me.lblseperator2.Location = New System.Drawing.Point(445, 3)
        Me.lblseperator2.Name = StringTable.ReadTextAt52870Len26()
        Me.lblseperator2.Size = New System.Drawing.Size(12, 16)
        Me.lblseperator2.TabIndex = 105
        Me.lblseperator2.Text = StringTable.ReadTextAt3140Len2()
        Me.lblseperator2.Visible = False
        '
        'lblTotPages
        '
        Me.lblTotPages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotPages.AutoSize = True
        Me.lblTotPages.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotPages.ForeColor = System.Drawing.Color.Black
        Me.lblTotPages.Location = New System.Drawing.Point(4, 5)
        Me.lblTotPages.Name = StringTable.ReadTextAt52444Len22()
        Me.lblTotPages.Size = New System.Drawing.Size(83, 13)
        Me.lblTotPages.TabIndex = 126
        Me.lblTotPages.Text = StringTable.ReadTextAt51544Len22()
        Me.lblTotPages.Visible = False
        '
        'lblTotalPgs
        '
        Me.lblTotalPgs.ActiveLinkColor = System.Drawing.Color.White
        Me.lblTotalPgs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPgs.AutoSize = True
        Me.lblTotalPgs.DisabledLinkColor = System.Drawing.Color.White
        Me.lblTotalPgs.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPgs.ForeColor = System.Drawing.Color.Black
        Me.lblTotalPgs.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblTotalPgs.LinkColor = System.Drawing.Color.Black
        Me.lblTotalPgs.Location = New System.Drawing.Point(89, 5)
        Me.lblTotalPgs.Name = StringTable.ReadTextAt51040Len22()
        Me.lblTotalPgs.Size = New System.Drawing.Size(15, 13)
        Me.lblTotalPgs.TabIndex = 126
        Me.lblTotalPgs.TabStop = True
        Me.lblTotalPgs.Text = StringTable.ReadTextAt2000Len2()
        Me.lblTotalPgs.UseWaitCursor = True
        Me.lblTotalPgs.Visible = False
        '
        'lblseperator1
        '
        Me.lblseperator1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblseperator1.AutoSize = True
        Me.lblseperator1.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblseperator1.ForeColor = System.Drawing.Color.Black
        Me.lblseperator1.Location = New System.Drawing.Point(410, 3)
        Me.lblseperator1.Name = StringTable.ReadTextAt50610Len26()
        Me.lblseperator1.Size = New System.Drawing.Size(12, 16)
        Me.lblseperator1.TabIndex = 117
        Me.lblseperator1.Text = StringTable.ReadTextAt3140Len2()
        Me.lblseperator1.Visible = False
        '
        'txtcoursename
        '
        Me.txtcoursename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtcoursename.BackColor = System.Drawing.Color.White
        Me.txtcoursename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcoursename.Font = New System.Drawing.Font(StringTable.ReadTextAt59916Len14(), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcoursename.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.txtcoursename.Location = New System.Drawing.Point(553, 11)
        Me.txtcoursename.Multiline = True
        Me.txtcoursename.Name = StringTable.ReadTextAt50134Len26()
        Me.txtcoursename.ReadOnly = True
        Me.txtcoursename.Size = New System.Drawing.Size(430, 20)
        Me.txtcoursename.TabIndex = 131
        '
        'lblseconds
        '
        Me.lblseconds.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblseconds.AutoSize = True
        Me.lblseconds.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblseconds.ForeColor = System.Drawing.Color.Black
        Me.lblseconds.Location = New System.Drawing.Point(458, 5)
        Me.lblseconds.Name = StringTable.ReadTextAt49168Len20()
        Me.lblseconds.Size = New System.Drawing.Size(21, 13)
        Me.lblseconds.TabIndex = 106
        Me.lblseconds.Text = StringTable.ReadTextAt2000Len4()
        Me.lblseconds.Visible = False
        '
        'lblhours
        '
        Me.lblhours.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblhours.AutoSize = True
        Me.lblhours.Font = New System.Drawing.Font(StringTable.ReadTextAt73548Len40(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhours.ForeColor = System.Drawing.Color.Black
        Me.lblhours.Location = New System.Drawing.Point(386, 5)
        Me.lblhours.Name = StringTable.ReadTextAt15122Len16()
        Me.lblhours.Size = New System.Drawing.Size(21, 13)
        Me.lblhours.TabIndex = 1
        Me.lblhours.Text = StringTable.ReadTextAt2000Len4()
        Me.lblhours.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider1.ContainerControl = Me
        '
        'TValuationtime
        '
        Me.TValuationtime.Interval = 1000
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ColorDialog1
        '
        Me.ColorDialog1.SolidColorOnly = True
        '
        'tInternetConnection
        '
        Me.tInternetConnection.Interval = 1
        '
        'FrmValuationScreenThread
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1036, 732)
        Me.Controls.Add(Me.TBValaution)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject(StringTable.ReadTextAt54996Len20()), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = StringTable.ReadTextAt17928Len48()
        Me.Text = StringTable.ReadTextAt14864Len8()
        Me.TabPage1.ResumeLayout(False)
        Me.PIndex.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.TBValaution.ResumeLayout(False)
        Me.tpValuation.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.PValuationform.ResumeLayout(False)
        Me.PValuationform.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TBQuesAns.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.AxAcroPDF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.AxAcroPDF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGraphs.ResumeLayout(False)
        Me.PBmarkdetails.ResumeLayout(False)
        Me.PBmarkdetails.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlAnnotation.ResumeLayout(False)
        Me.tbcImages.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.PBPage.ResumeLayout(False)
        Me.pnlQuestion.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
