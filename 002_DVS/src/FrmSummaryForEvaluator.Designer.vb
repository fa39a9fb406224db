<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSummaryForEvaluator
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
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand((CStr((ChrW(2571) + ChrW(2512) + ChrW(2927) + ChrW(2491) + ChrW(2381) + ChrW(2497)))), -1)
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2536) + ChrW(2480) + ChrW(2486) + ChrW(2540) + ChrW(2449) + ChrW(2472) + ChrW(2375) + ChrW(2472)))))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2480) + ChrW(2507) + ChrW(2495) + ChrW(2527) + ChrW(2494) + ChrW(2503)))), -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2536) + ChrW(2480) + ChrW(2486) + ChrW(2540) + ChrW(2449) + ChrW(2501) + ChrW(2488) + ChrW(2472)))))
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand((CStr((ChrW(2536) + ChrW(2480) + ChrW(2486) + ChrW(2540) + ChrW(2449) + ChrW(2501) + ChrW(2488) + ChrW(2472)))), 0)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2509) + ChrW(2488) + ChrW(2462) + ChrW(2486) + ChrW(2527) + ChrW(2472) + ChrW(2495) + ChrW(2527) + ChrW(2488) + ChrW(2463)))), -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2482) + ChrW(2480) + ChrW(2472) + ChrW(2527)))))
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2494) + ChrW(2490) + ChrW(2527) + ChrW(2492)))))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn((CStr((ChrW(2584) + ChrW(2472) + ChrW(2513) + ChrW(2482)))))
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSummaryForEvaluator))
        Me.lbltotalANS = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.GVEvaluatedDetails = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ddlexamseries = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlsession = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PBCtl = New System.Windows.Forms.Panel()
        Me.lnkReport = New System.Windows.Forms.LinkLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        CType(Me.GVEvaluatedDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PBCtl.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltotalANS
        '
        Me.lbltotalANS.AutoSize = True
        Me.lbltotalANS.Font = New System.Drawing.Font(CStr((ChrW(2453) + ChrW(2494) + ChrW(2472) + ChrW(2495) + ChrW(2453) + ChrW(2494))), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalANS.ForeColor = System.Drawing.Color.Red
        Me.lbltotalANS.Location = New System.Drawing.Point(249, 5)
        Me.lbltotalANS.Name = CStr((ChrW(2354) + ChrW(2377) + ChrW(2503) + ChrW(2478) + ChrW(2379) + ChrW(2479) + ChrW(2464) + ChrW(2472) + ChrW(2381) + ChrW(2499) + ChrW(2486)))
        Me.lbltotalANS.Size = New System.Drawing.Size(17, 16)
        Me.lbltotalANS.TabIndex = 3
        Me.lbltotalANS.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(CStr((ChrW(2453) + ChrW(2494) + ChrW(2472) + ChrW(2495) + ChrW(2453) + ChrW(2494))), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 5)
        Me.Label3.Name = CStr((ChrW(2455) + ChrW(2497) + ChrW(2454) + ChrW(2503) + ChrW(2667) + ChrW(2484) + ChrW(2480)))
        Me.Label3.Size = New System.Drawing.Size(240, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = CStr((ChrW(2488) + ChrW(2486) + ChrW(2514) + ChrW(2503) + ChrW(2545) + ChrW(2479) + ChrW(2464) + ChrW(2501) + ChrW(2488) + ChrW(2472)))
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(6, 2)
        Me.Panel6.Name = CStr((ChrW(2474) + ChrW(2494) + ChrW(2472) + ChrW(2503) + ChrW(2488) + ChrW(2526)))
        Me.Panel6.Size = New System.Drawing.Size(36, 650)
        Me.Panel6.TabIndex = 25
        '
        'GVEvaluatedDetails
        '
        Me.GVEvaluatedDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GVEvaluatedDetails.DisplayLayout.AddNewBox.ButtonConnectorColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.GVEvaluatedDetails.DisplayLayout.Appearance = Appearance22
        Me.GVEvaluatedDetails.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn23.AutoEdit = False
        UltraGridColumn23.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn23.ColumnChooserCaption = CStr((ChrW(2440) + ChrW(2509) + ChrW(2480) + ChrW(2486) + ChrW(2509) + ChrW(2472) + ChrW(2488) + ChrW(2478) + ChrW(2493) + ChrW(2489) + ChrW(2501)))
        UltraGridColumn23.DefaultCellValue = ""
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance13.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        Appearance13.ForeColor = System.Drawing.Color.White
        UltraGridColumn23.Header.Appearance = Appearance13
        UltraGridColumn23.Header.VisiblePosition = 0
        UltraGridColumn23.RowLayoutColumnInfo.WeightX = 300.0!
        UltraGridColumn23.RowLayoutColumnInfo.WeightY = 300.0!
        UltraGridColumn23.Width = 563
        UltraGridColumn24.AutoEdit = False
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance14.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        Appearance14.ForeColor = System.Drawing.Color.White
        UltraGridColumn24.Header.Appearance = Appearance14
        UltraGridColumn24.Header.VisiblePosition = 1
        UltraGridColumn24.RowLayoutColumnInfo.WeightX = 50.0!
        UltraGridColumn24.RowLayoutColumnInfo.WeightY = 50.0!
        UltraGridColumn24.Width = 299
        UltraGridColumn25.Header.VisiblePosition = 2
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn23, UltraGridColumn24, UltraGridColumn25})
        UltraGridBand2.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance15.BackColorAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance15.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        UltraGridBand2.Header.Appearance = Appearance15
        UltraGridBand2.Header.Enabled = False
        UltraGridBand2.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand2.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand2.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridBand2.Override.ColumnAutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.None
        UltraGridBand2.Override.FilterOperandStyle = Infragistics.Win.UltraWinGrid.FilterOperandStyle.DropDownList
        UltraGridBand2.UseRowLayout = True
        '
        'UltraGridColumn26
        '
        UltraGridColumn26.AutoEdit = False
        UltraGridColumn26.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn26.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
        UltraGridColumn26.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance16.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        UltraGridColumn26.Header.Appearance = Appearance16
        UltraGridColumn26.Header.VisiblePosition = 0
        UltraGridColumn26.RowLayoutColumnInfo.WeightX = 100.0!
        UltraGridColumn26.RowLayoutColumnInfo.WeightY = 100.0!
        UltraGridColumn26.Width = 274
        '
        'UltraGridColumn27
        '
        UltraGridColumn27.AutoEdit = False
        UltraGridColumn27.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn27.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
        UltraGridColumn27.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn27.Header.VisiblePosition = 1
        UltraGridColumn27.Width = 155
        '
        'UltraGridColumn28
        '
        UltraGridColumn28.AutoEdit = False
        UltraGridColumn28.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn28.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
        UltraGridColumn28.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance17.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(111, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(218, Byte), Integer))
        Appearance17.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        Appearance17.ForeColor = System.Drawing.Color.White
        UltraGridColumn28.Header.Appearance = Appearance17
        UltraGridColumn28.Header.VisiblePosition = 2
        UltraGridColumn28.RowLayoutColumnInfo.WeightX = 150.0!
        UltraGridColumn28.RowLayoutColumnInfo.WeightY = 150.0!
        UltraGridColumn28.Width = 207
        '
        'UltraGridColumn29
        '
        UltraGridColumn29.AutoEdit = False
        UltraGridColumn29.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn29.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
        UltraGridColumn29.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn29.Header.VisiblePosition = 3
        UltraGridColumn29.RowLayoutColumnInfo.WeightX = 150.0!
        UltraGridColumn29.RowLayoutColumnInfo.WeightY = 150.0!
        UltraGridColumn29.Width = 207
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29})
        UltraGridBand3.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance18.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        Appearance18.ForeColor = System.Drawing.Color.White
        UltraGridBand3.Header.Appearance = Appearance18
        UltraGridBand3.UseRowLayout = True
        Me.GVEvaluatedDetails.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.GVEvaluatedDetails.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.GVEvaluatedDetails.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.FontData.BoldAsString = CStr((ChrW(2453) + ChrW(2495) + ChrW(2503)))
        Me.GVEvaluatedDetails.DisplayLayout.CaptionAppearance = Appearance19
        Me.GVEvaluatedDetails.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.GVEvaluatedDetails.DisplayLayout.ColumnChooserEnabled = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.BandLabelBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.ButtonConnectorColor = System.Drawing.Color.FromArgb(CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.Hidden = True
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.GVEvaluatedDetails.DisplayLayout.GroupByBox.ShowBandLabels = Infragistics.Win.UltraWinGrid.ShowBandLabels.None
        Me.GVEvaluatedDetails.DisplayLayout.InterBandSpacing = 0
        Me.GVEvaluatedDetails.DisplayLayout.MaxColScrollRegions = 1
        Me.GVEvaluatedDetails.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GVEvaluatedDetails.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GVEvaluatedDetails.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.GVEvaluatedDetails.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.GVEvaluatedDetails.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.GVEvaluatedDetails.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.GVEvaluatedDetails.DisplayLayout.Override.CellAppearance = Appearance7
        Me.GVEvaluatedDetails.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.GVEvaluatedDetails.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.Color.Silver
        Me.GVEvaluatedDetails.DisplayLayout.Override.FixedHeaderAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.GVEvaluatedDetails.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlign = Infragistics.Win.HAlign.Left
        Me.GVEvaluatedDetails.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.GVEvaluatedDetails.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.GVEvaluatedDetails.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.GVEvaluatedDetails.DisplayLayout.Override.RowAppearance = Appearance11
        Appearance33.BackColor = System.Drawing.Color.Silver
        Me.GVEvaluatedDetails.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance33
        Me.GVEvaluatedDetails.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GVEvaluatedDetails.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
        Me.GVEvaluatedDetails.DisplayLayout.RowConnectorColor = System.Drawing.Color.White
        Me.GVEvaluatedDetails.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GVEvaluatedDetails.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.GVEvaluatedDetails.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.GVEvaluatedDetails.FlatMode = True
        Me.GVEvaluatedDetails.Font = New System.Drawing.Font(CStr((ChrW(2447) + ChrW(2488) + ChrW(2460) + ChrW(2476))), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GVEvaluatedDetails.Location = New System.Drawing.Point(8, 26)
        Me.GVEvaluatedDetails.Name = CStr((ChrW(2454) + ChrW(2481) + ChrW(2488) + ChrW(2510) + ChrW(2434) + ChrW(2488) + ChrW(2464) + ChrW(2527)))
        Me.GVEvaluatedDetails.Size = New System.Drawing.Size(881, 396)
        Me.GVEvaluatedDetails.TabIndex = 1
        Me.GVEvaluatedDetails.Text = CStr((ChrW(2488) + ChrW(2474) + ChrW(2463) + ChrW(2455) + ChrW(2509) + ChrW(2503) + ChrW(2527))) & ChrW(13) & ChrW(10)
        '
        'ddlexamseries
        '
        Me.ddlexamseries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlexamseries.FormattingEnabled = True
        Me.ddlexamseries.Location = New System.Drawing.Point(172, 101)
        Me.ddlexamseries.Name = CStr((ChrW(2453) + ChrW(2534) + ChrW(2501) + ChrW(2495)))
        Me.ddlexamseries.Size = New System.Drawing.Size(673, 21)
        Me.ddlexamseries.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(CStr((ChrW(2453) + ChrW(2494) + ChrW(2472) + ChrW(2495) + ChrW(2453) + ChrW(2494))), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(65, 103)
        Me.Label1.Name = CStr((ChrW(2488) + ChrW(2503)) & ChrW(2527) & ChrW(2495) & ChrW(2491) + ChrW(2453))
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = CStr((ChrW(2474) + ChrW(2520) + ChrW(2494) + ChrW(2472) + ChrW(2527) + ChrW(2488) + ChrW(2503) + ChrW(2525) + ChrW(2480) + ChrW(2495) + ChrW(2460) + ChrW(2495) + ChrW(2527) + ChrW(2488) + ChrW(2503)))
        '
        'ddlsession
        '
        Me.ddlsession.DisplayMember = CStr((ChrW(2472) + ChrW(2494) + ChrW(2478) + ChrW(2503)))
        Me.ddlsession.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlsession.FormattingEnabled = True
        Me.ddlsession.Location = New System.Drawing.Point(174, 73)
        Me.ddlsession.Name = CStr((ChrW(2488) + ChrW(2503)) & ChrW(2536) + ChrW(2486) + ChrW(2525)) & CStr((ChrW(2472)))
        Me.ddlsession.Size = New System.Drawing.Size(294, 21)
        Me.ddlsession.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(CStr((ChrW(2453) + ChrW(2494) + ChrW(2472) + ChrW(2495) + ChrW(2453) + ChrW(2494))), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(65, 75)
        Me.Label4.Name = CStr((ChrW(2488) + ChrW(2503)) & ChrW(2531) & ChrW(2495) & ChrW(2453))
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = CStr((ChrW(2482) + ChrW(2494) + ChrW(2455) + ChrW(2495) + ChrW(2472)))
        '
        'PBCtl
        '
        Me.PBCtl.Controls.Add(Me.GVEvaluatedDetails)
        Me.PBCtl.Controls.Add(Me.lbltotalANS)
        Me.PBCtl.Controls.Add(Me.Label3)
        Me.PBCtl.Location = New System.Drawing.Point(60, 132)
        Me.PBCtl.Name = CStr((ChrW(2474) + ChrW(2494) + ChrW(2472) + ChrW(2503) + ChrW(2488) + ChrW(2503) + ChrW(2453) + ChrW(2509) + ChrW(2487) + ChrW(2477)))
        Me.PBCtl.Size = New System.Drawing.Size(906, 444)
        Me.PBCtl.TabIndex = 43
        Me.PBCtl.Visible = False
        '
        'lnkReport
        '
        Me.lnkReport.AutoSize = True
        Me.lnkReport.Location = New System.Drawing.Point(872, 108)
        Me.lnkReport.Name = CStr((ChrW(2478) + ChrW(2480) + ChrW(2495) + ChrW(2506) + ChrW(2480) + ChrW(2495) + ChrW(2503)))
        Me.lnkReport.Size = New System.Drawing.Size(65, 13)
        Me.lnkReport.TabIndex = 2
        Me.lnkReport.TabStop = True
        Me.lnkReport.Text = CStr((ChrW(2488) + ChrW(2474) + ChrW(2509) + ChrW(2455) + ChrW(2495) + ChrW(2472)))
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.valuationsummar
        Me.PictureBox2.Location = New System.Drawing.Point(60, 12)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PictureBox2.Name = CStr((ChrW(2474) + ChrW(2495) + ChrW(2454) + ChrW(2460) + ChrW(2480) + ChrW(2488)) & ChrW(2463) + ChrW(2479) + ChrW(2499) + ChrW(2481) + ChrW(2494) + ChrW(2488) + ChrW(2463) + ChrW(2495) + ChrW(2463) + ChrW(2453) + ChrW(2503) + ChrW(2506))
        Me.PictureBox2.Size = New System.Drawing.Size(900, 48)
        Me.PictureBox2.TabIndex = 37
        Me.PictureBox2.TabStop = False
        '
        'FrmSummaryForEvaluator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1007, 650)
        Me.Controls.Add(Me.lnkReport)
        Me.Controls.Add(Me.PBCtl)
        Me.Controls.Add(Me.ddlsession)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ddlexamseries)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Panel6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject(CStr((ChrW(2544) + ChrW(2552)) & System.Environment.NewLine & ChrW(3390) & ChrW(3388) & ChrW(3394) & ChrW(3412) + ChrW(3000) + ChrW(3021))), System.Drawing.Icon)
        Me.Name = CStr((ChrW(2488) + ChrW(2474) + ChrW(2509) + ChrW(2455) + ChrW(2495) + ChrW(2472) + ChrW(2478) + ChrW(2494) + ChrW(2480) + ChrW(2509) + ChrW(2453) + ChrW(2495) + ChrW(2434) + ChrW(2482)))
        Me.Text = CStr((ChrW(2488) + ChrW(2474) + ChrW(2509) + ChrW(2455) + ChrW(2495) + ChrW(2472) + ChrW(2478) + ChrW(2494) + ChrW(2480) + ChrW(2509) + ChrW(2453) + ChrW(2495) + ChrW(2434) + ChrW(2482)))
        CType(Me.GVEvaluatedDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PBCtl.ResumeLayout(False)
        Me.PBCtl.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltotalANS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents GVEvaluatedDetails As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ddlexamseries As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlsession As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PBCtl As System.Windows.Forms.Panel
    Friend WithEvents lnkReport As System.Windows.Forms.LinkLabel
End Class
