Imports System.Data.SqlClient
Imports AxAcroPDFLib
Imports System.Web
Imports EncDecFIles.CryptoHelp
Imports System
Imports System.Drawing
Imports System.IO
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form

#Region "Enum Variables"
#End Region

#Region "Constants"

#End Region

#Region "Member Variables"
    Partial Friend Class AnnotationExportHelper

        ''' <summary>
        ''' Writes the screen's annotations to a plain XML file, encrypts it into a second file and
        ''' removes the plain copy. Errors are logged and never rethrown. screen must be a
        ''' FrmValuationScreen.
        ''' </summary>
        Friend Shared Sub ExportEncryptedXml(ByVal screen As Object)
            Dim absolutepath As String
            Dim prevEncrypted As Byte() = Nothing
            Try
                ' When the selected key matches this value, DeleteEarlierPageFiles runs and the key is replaced
                ' before the path is built.
                If CType(screen, FrmValuationScreen)._selectedKey = DirectCast(StringTable.ReadTextAt10Len2(), String) Then
                    CType(screen, FrmValuationScreen).DeleteEarlierPageFiles()
                    CType(screen, FrmValuationScreen)._selectedKey = DirectCast(StringTable.ReadTextAt1378Len2(), String)
                End If

                absolutepath = System.AppDomain.CurrentDomain.BaseDirectory & DirectCast(StringTable.ReadTextAt86784Len44(), String) & CType(screen, FrmValuationScreen).ValuationKey

                Try
                    CType(screen, FrmValuationScreen).AnnotationControl.Graphics_WriteXML(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String))
                    ' Any earlier encrypted copy is deleted first so the new output replaces it, and
                    ' written back if encryption fails.
                    If System.IO.File.Exists(absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String)) Then
                        prevEncrypted = System.IO.File.ReadAllBytes(absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String))
                        System.IO.File.Delete(absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String))
                    End If
                    ' Encryption runs only if the write produced the plain file.
                    If System.IO.File.Exists(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String)) Then
                        EncDecFIles.CryptoHelp.EncryptFile(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String), absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String), DirectCast(StringTable.ReadTextAt202Len6(), String))
                        prevEncrypted = Nothing
                        If System.IO.File.Exists(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String)) Then
                            System.IO.File.Delete(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String))
                        End If
                    End If
                Catch ex As Exception
                    ' A failed encryption restores the previous encrypted copy.
                    If prevEncrypted IsNot Nothing Then
                        System.IO.File.WriteAllBytes(absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String), prevEncrypted)
                    End If
                    ' A failed export removes the plain file. If that delete throws, the outer
                    ' handler logs the error instead.
                    Dim href As String = absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String)
                    IO.File.Delete(href)
                    CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & DirectCast(StringTable.ReadTextAt34960Len98(), String) & ex.Message)
                End Try

            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & DirectCast(StringTable.ReadTextAt34960Len98(), String) & ex.Message)
            End Try
        End Sub
    End Class
#End Region

#Region "Delegates and Events"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Opened by FrmValuation with the answer script, the course id and name, the flag, the
    ''' allocation key (ValuationKey, which names this script's files and rows) and the colour mode
    ''' (0 colour, 1 black and white). Creates the objects the screen works with and joins the
    ''' handlers to their controls.
    ''' </summary>
    Public Sub New(ByVal asid As String, ByVal courseId As String, ByVal courseName As String, ByVal flag As String, ByVal asalId As String, ByVal colourMode As Integer)
        InitializeComponent()
        _logger = log4net.LogManager.GetLogger(GetType(FrmValuationScreen))
        strasid = asid
        strcourseid = courseId
        strcoursename = courseName
        strflag = flag
        ValuationKey = asalId
        _annotationIndex = colourMode
        ' The first annotation export of this screen clears the page files of earlier scripts.
        _selectedKey = StringTable.ReadTextAt10Len2()

        _connection = New SqlConnection()
        _command = New SqlCommand()
        _dataAdapter = New SqlDataAdapter()
        _dataSet = New DataSet()
        _valuation = New Valuation()
        _valuation2 = New Valuation()
        _xmlEncryptor = New CryptoXML.XMLEncryptor(StringTable.ReadTextAt202Len6(), StringTable.ReadTextAt202Len6())
        _cipher = New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt()
        _numberToWords = New Number_to_Word_Conversion.NTWC()
        _questionNumber = New QuestionNumber()
        _pendingItems = New ArrayList()
        _historyList = New ArrayList()
        _filterList = New ArrayList()
        _annotationTable = New DataTable()
        FilteredMarksTable = New DataTable()
        ' One row per graph strip link, as LoadGraphLinks and OnGraphLinkClick write them.
        AnnotationTable = New DataTable()
        AnnotationTable.Columns.Add("QuestionID")
        AnnotationTable.Columns.Add("ClickCount")
        ' Read by ValidateSubmission's grace check.
        AnnotationTable.Columns.Add("Grace Mark Type")
        AnnotationTable.Columns.Add("Narrative")
        _pointerCursor = New Cursor(Cursors.Default.Handle)
        ' Both work on the page picture boxes that LoadImages puts into _pendingItems, and draw
        ' their tick, cross and mask stamps from the image files beside DVS.exe.
        AnnotationControl = New Annotation.Annotation_V_7(_pendingItems, Color.Red, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tick.png"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cross.png"))
        _signatureHandler = New Annotation.Annotation_V_7(_pendingItems, Color.Red, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Masked.png"))

        AddHandler Me.Load, AddressOf HandleFormLoad
        AddHandler TBValaution.SelectedIndexChanged, AddressOf OnTabSelectedIndexChanged
        AddHandler TBValaution.KeyDown, AddressOf Group_KeyDown
        AddHandler TBQuesAns.SelectedIndexChanged, AddressOf OnViewModeChanged
        AddHandler TFetchingASPages.Tick, AddressOf OnPageLoadTick
        AddHandler TValuationtime.Tick, AddressOf OnClockTick
        AddHandler Btnaccept.Click, AddressOf OnAcceptClick
        AddHandler BtnFinish.Click, AddressOf ValidateSubmission
        AddHandler btnLogOut.Click, AddressOf OnConfirmClick
        AddHandler BtnZoomIn.Click, AddressOf OnLoadCheckConnection
        AddHandler lblcoursename.Click, AddressOf OpenAnswerKey
        AddHandler PBPage.MouseEnter, AddressOf FocusPage
        ' Hints for the three controls beside lbliconmessage, in their tab order.
        AddHandler Btnaccept.MouseEnter, AddressOf ShowFirstIconMessage
        AddHandler Btnaccept.MouseLeave, AddressOf ClearFirstIconMessage
        AddHandler RejectButton.MouseEnter, AddressOf ShowSecondIconMessage
        AddHandler RejectButton.MouseLeave, AddressOf ClearSecondIconMessage
        AddHandler BtnZoomIn.MouseEnter, AddressOf ShowThirdIconMessage
        AddHandler BtnZoomIn.MouseLeave, AddressOf ClearThirdIconMessage
        ' The annotation tools, page buttons and question panel.
        AddHandler TickCross.Click, AddressOf OnTickCrossClick
        AddHandler btnTick.Click, AddressOf OnTickClick
        AddHandler btnCross.Click, AddressOf OnCrossClick
        AddHandler btnPen.Click, AddressOf OnPenClick
        AddHandler btnSelect.Click, AddressOf OnPointerClick
        AddHandler btnDelete.Click, AddressOf OnDeleteClick
        AddHandler ColorPicker.Click, AddressOf OnColorPickerClick
        AddHandler cbLinWidth.SelectedIndexChanged, AddressOf OnLineWidthChanged
        AddHandler btnASLeft.Click, Sub() AlignPages(AnchorStyles.Left)
        AddHandler btnASCenter.Click, Sub() AlignPages(AnchorStyles.None)
        AddHandler btnASRight.Click, Sub() AlignPages(AnchorStyles.Right)
        AddHandler btnFirst.Click, Sub() MovePage("")
        AddHandler btnPrevious.Click, Sub() MovePage(StringTable.ReadTextAt74Len2())
        AddHandler btnNext.Click, Sub() MovePage(StringTable.ReadTextAt78Len2())
        AddHandler btnLast.Click, AddressOf OnLastPageClick
        AddHandler btnGoTo.Click, AddressOf OnGoToPageClick
        AddHandler txtGoTo.KeyDown, AddressOf OnGoToKeyDown
        AddHandler ddlQuestionNo.SelectedIndexChanged, AddressOf OnQuestionNoChanged
        AddHandler btnQuestionMarkUpdate.Click, AddressOf OnQuestionMarkUpdate
        AddHandler FrmCancel.Click, Sub() pnlQuestion.Visible = False
    End Sub
#End Region

#Region "Interface Implementation"
#End Region

#Region "Public Members"
    ''' <summary>
    ''' Moves the page view one page down or up (the two keyboard directions) through the page
    ''' positions LoadImages recorded; any other direction goes back to the first page. Pages 1 to
    ''' 74 lie on the first image tab, later pages on the second.
    ''' </summary>
    Friend Sub MovePage(ByVal direction As String)
        If direction = StringTable.ReadTextAt78Len2() Then
            If _pageIndex < _historyList.Count - 1 Then _pageIndex += 1
        ElseIf direction = StringTable.ReadTextAt74Len2() Then
            If _pageIndex > 0 Then _pageIndex -= 1
        Else
            _pageIndex = 0
        End If
        ShowPage()
    End Sub

    ''' <summary>
    ''' Scrolls to the page at _pageIndex and shows its number.
    ''' </summary>
    Private Sub ShowPage()
        If _historyList.Count = 0 Then Exit Sub
        Dim pagePosition As Point = CType(_historyList(_pageIndex), Point)
        If _pageIndex < 74 Then
            tbcImages.SelectedIndex = 0
            PBPage.AutoScrollPosition = New Point(0, pagePosition.Y)
        Else
            tbcImages.SelectedIndex = 1
            PBPage2.AutoScrollPosition = New Point(0, pagePosition.Y)
        End If
        txtGoTo.Text = (_pageIndex + 1).ToString()
    End Sub

    ''' <summary>
    ''' Deletes the temporary page files that earlier scripts left in the page folder. Files of
    ''' this script, whose path holds ValuationKey, are kept.
    ''' </summary>
    Friend Sub DeleteEarlierPageFiles()
        Try
            For Each pageFile As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt63192Len10(), StringTable.ReadTextAt62916Len10())
                If pageFile.Contains(StringTable.ReadTextAt35020Len34()) And Not pageFile.Contains(ValuationKey) Then
                    File.Delete(pageFile)
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt56870Len50() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists, separated, the first-column values of pages that are missing from the first column
    ''' of pictureBoxIds (the pages carrying annotations); "" when every page has one.
    ''' </summary>
    Friend Function CheckAnnotationInBlanksOnSecPage(ByVal pages As DataTable, ByVal pictureBoxIds As DataTable) As String
        Dim missingPages As String = ""
        For Each pageRow As DataRow In pages.Rows
            Dim isAnnotated As Boolean = False
            For Each annotatedRow As DataRow In pictureBoxIds.Rows
                If pageRow(0).ToString() = annotatedRow(0).ToString() Then isAnnotated = True
            Next
            If Not isAnnotated Then missingPages = missingPages & pageRow(0).ToString() & StringTable.ReadTextAt230Len6()
        Next
        If missingPages <> "" Then
            ' Drops the separator after the last page.
            missingPages = missingPages.Substring(0, missingPages.Length - 2)
        End If
        Return missingPages
    End Function
#End Region

#Region "Protected Members"
    ''' <summary>
    ''' Creates the table of page images that the page timer fills (page number and image bytes)
    ''' and LoadImages lays out.
    ''' </summary>
    Protected Sub CreatePageImageTable()
        Try
            _fileTable = New DataTable(StringTable.ReadTextAt30342Len16())
            _fileTable.Columns.Add(StringTable.ReadTextAt10366Len12(), System.Type.GetType(StringTable.ReadTextAt20064Len26()))
            _fileTable.Columns.Add(StringTable.ReadTextAt72380Len18(), System.Type.GetType(StringTable.ReadTextAt29546Len26()))
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt28920Len54() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out one row per question of the paper in a grid that becomes the second control of
    ''' PBmarkdetails, where CollectMarks and ValidateAllMarks read it: the question link, the
    ''' mark box and the maximum mark. The box keeps the maximum mark in Name, the question in Tag
    ''' and AccessibleName, and its label in AccessibleDescription; leaving it validates the entry
    ''' and collects the marks. Online the first row of the question map is not a question and
    ''' is skipped. Marks saved earlier for this script are filled back in.
    ''' </summary>
    Protected Sub BuildMarksGrid()
        Dim marksMap As DataTable
        Dim firstRow As Integer
        Dim savedMarks As New DataSet
        Try
            If Not Frmlogin.isOffline Then
                _valuation2.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt54606Len76()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt52592Len10(), strQPID)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt86440Len18(), Frmlogin.authorid)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt87666Len10(), strasid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = _valuation2.sqlcon
                If _dataSet.Tables.Contains(StringTable.ReadTextAt22224Len30()) Then _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Clear()
                _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt22224Len30())
                marksMap = _dataSet.Tables(StringTable.ReadTextAt22224Len30())
                firstRow = 1
            Else
                If Not _dataSet.Tables.Contains(StringTable.ReadTextAt22224Len30()) And File.Exists(AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()) Then
                    _dataSet = _xmlEncryptor.ReadEncryptedXML(AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36())
                End If
                marksMap = _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Clone()
                For Each mapRow As DataRow In _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt52492Len6())
                    marksMap.ImportRow(mapRow)
                Next
                firstRow = 0
            End If
            ' Of two questions sharing the template id in column 2, the first is cut to its
            ' three-character number; with column 1 as key, LoadDataRow rewrites that row.
            marksMap.PrimaryKey = New DataColumn() {marksMap.Columns(1)}
            For Each mapRow As DataRow In marksMap.Select()
                Dim pairRows() As DataRow = marksMap.Select(StringTable.ReadTextAt52292Len12() & mapRow(2).ToString().Trim() & StringTable.ReadTextAt784Len2())
                If pairRows.Length = 2 AndAlso pairRows(0)(0).ToString().Contains(StringTable.ReadTextAt118Len2()) Then
                    marksMap.LoadDataRow(New Object() {pairRows(0)(0).ToString().Trim().Substring(0, 3), pairRows(0)(1), pairRows(0)(2), pairRows(0)(3), pairRows(0)(4)}, True)
                    marksMap.AcceptChanges()
                End If
            Next

            Dim savedPath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt52556Len36() & Frmlogin.authorid & StringTable.ReadTextAt1512Len2() & strcourseid
            If File.Exists(savedPath & StringTable.ReadTextAt62092Len8()) Then
                Try
                    _cipher.DecryptFile(savedPath & StringTable.ReadTextAt62092Len8(), savedPath & StringTable.ReadTextAt26684Len8(), StringTable.ReadTextAt202Len6())
                    savedMarks.ReadXml(savedPath & StringTable.ReadTextAt26684Len8())
                    File.Delete(savedPath & StringTable.ReadTextAt26684Len8())
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt51596Len102() & ex.Message)
                End Try
            End If

            ' Columns 0 to 2 take the first half of the questions and columns 4 to 6 the rest;
            ' column 3 holds the separators.
            Dim marksGrid As New TableLayoutPanel
            marksGrid.ColumnCount = 7
            marksGrid.RowCount = marksMap.Rows.Count / 2 + 1
            marksGrid.Width = PBmarkdetails.Width - 20
            Dim gridRow As Integer = 0
            Dim gridColumn As Integer = 0
            For rowIndex As Integer = firstRow To marksMap.Rows.Count - 1
                Dim mapRow As DataRow = marksMap.Rows(rowIndex)
                Dim questionLink As New LinkLabel
                Dim markBox As New TextBox
                Dim maxMarkLabel As New Label
                Dim separator As New Panel
                separator.Width = 1
                separator.Height = 21
                separator.BackColor = Color.White
                questionLink.Tag = mapRow(0).ToString().Trim()
                questionLink.Text = mapRow(7).ToString().Trim()
                questionLink.TextAlign = ContentAlignment.MiddleCenter
                questionLink.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                questionLink.Name = mapRow(StringTable.ReadTextAt49252Len22()).ToString().Trim()
                questionLink.Width = 55
                markBox.Height = 21
                markBox.Width = 35
                markBox.MaxLength = 5
                markBox.BackColor = Color.FromArgb(255, 255, 220)
                markBox.TabIndex = rowIndex
                If savedMarks.Tables.Count > 0 Then
                    Dim savedRows() As DataRow = savedMarks.Tables(0).Select(StringTable.ReadTextAt78102Len16() & ValuationKey & StringTable.ReadTextAt47934Len38() & mapRow(1).ToString().Trim() & StringTable.ReadTextAt784Len2())
                    If savedRows.Length > 0 Then markBox.Text = savedRows(0)(3).ToString()
                End If
                AddHandler markBox.LostFocus, Sub(box As Object, args As EventArgs) ValuationHelper.ProcessMarkEntry(Me, box, args)
                If Not Frmlogin.isOffline Then
                    maxMarkLabel.Text = StringTable.ReadTextAt47328Len4() & ValuationHelper.LoadQuestionMark(Me, mapRow(StringTable.ReadTextAt49252Len22()).ToString().Trim(), mapRow(StringTable.ReadTextAt22224Len28()).ToString().Trim())
                Else
                    maxMarkLabel.Text = StringTable.ReadTextAt47328Len4() & ValuationHelper.LoadOfflineQuestionMark(Me, mapRow(StringTable.ReadTextAt49252Len22()).ToString().Trim(), mapRow(StringTable.ReadTextAt22224Len28()).ToString().Trim())
                End If
                maxMarkLabel.TextAlign = ContentAlignment.MiddleLeft
                maxMarkLabel.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                maxMarkLabel.Width = 50
                maxMarkLabel.ForeColor = Color.Red
                markBox.Name = maxMarkLabel.Text.Remove(0, 1)
                markBox.Tag = mapRow(StringTable.ReadTextAt41686Len6()).ToString()
                markBox.AccessibleName = mapRow(StringTable.ReadTextAt22224Len28()).ToString() & StringTable.ReadTextAt4980Len2() & mapRow(StringTable.ReadTextAt49252Len22()).ToString().Trim()
                markBox.AccessibleDescription = mapRow(StringTable.ReadTextAt46630Len18()).ToString()
                If gridRow = marksGrid.RowCount Then
                    gridRow = 0
                    gridColumn = 4
                End If
                marksGrid.Controls.Add(questionLink, gridColumn, gridRow)
                marksGrid.Controls.Add(markBox, gridColumn + 1, gridRow)
                marksGrid.Controls.Add(maxMarkLabel, gridColumn + 2, gridRow)
                If gridColumn = 0 Then marksGrid.Controls.Add(separator, 3, gridRow)
                gridRow += 1
                If gridColumn = 0 Then marksGrid.Height += markBox.Height
            Next
            marksGrid.Height += 700
            PBmarkdetails.Controls.Add(marksGrid)
            PBmarkdetails.AutoScroll = True
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt46218Length46() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then _valuation2.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Creates AnswerTable, one row per filled mark box: the columns of the detail table plus the
    ''' script key, under the name its saved file uses; and RuleTable, the rows the marks filter
    ''' reads.
    ''' </summary>
    Protected Sub CreateAnswerAndRuleTables()
        CreateDetailTable()
        AnswerTable = _detailTable
        AnswerTable.Columns.Add(StringTable.ReadTextAt36396Len12())
        RuleTable = New DataTable()
        For Each ruleColumn As String In New String() {StringTable.ReadTextAt11634Len8(), StringTable.ReadTextAt11120Len22(), StringTable.ReadTextAt41686Len6(), StringTable.ReadTextAt10458Len8(), StringTable.ReadTextAt10140Len36(), StringTable.ReadTextAt40464Len32(), StringTable.ReadTextAt8140Len20(), StringTable.ReadTextAt7708Len12(), StringTable.ReadTextAt7440Len18(), StringTable.ReadTextAt6808Len28(), StringTable.ReadTextAt5688Len28()}
            RuleTable.Columns.Add(ruleColumn)
        Next
    End Sub
#End Region

#Region "Private Members"
    ''' <summary>
    ''' Start of this valuation; the page timer measures the download time from it.
    ''' </summary>
    Private Sub LoadStartTime()
        _startTime = Now
    End Sub

    ''' <summary>
    ''' Shows the drawing sheets (graph strips) tab.
    ''' </summary>
    Private Sub ShowDrawingSheetsTab()
        TBQuesAns.SelectedTab = tpGraphs
    End Sub

    ''' <summary>
    ''' In these modes no page download is shown, so the download progress bar is put away.
    ''' </summary>
    Private Sub closeProgress()
        ProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Takes the layout of an earlier load off PBPage and PBPage2 and empties the page lists, so
    ''' LoadImages lays the pages out afresh.
    ''' </summary>
    Private Sub ClearPageLayout()
        For Each oldPanel As TableLayoutPanel In New TableLayoutPanel() {_answerLayoutPanel, _markLayoutPanel, _mainLayoutPanel, _bottomLayoutPanel}
            If oldPanel IsNot Nothing Then oldPanel.Parent = Nothing
        Next
        _pendingItems.Clear()
        _historyList.Clear()
        _scrollStep = 0
    End Sub

    ''' <summary>
    ''' Creates what LoadImages fills: the two page layout panels of PBPage and the two of PBPage2,
    ''' and the two masking tables it writes to the masking file, named as
    ''' Annotation_V_7.LoadXMLGraphics reads them back.
    ''' </summary>
    Private Sub InitializeUI()
        _answerLayoutPanel = New TableLayoutPanel
        _markLayoutPanel = New TableLayoutPanel
        _mainLayoutPanel = New TableLayoutPanel
        _bottomLayoutPanel = New TableLayoutPanel
        _exportDataSet = New DataSet
        _maskTable = New DataTable("ImageDetails")
        For Each maskColumn As String In New String() {StringTable.ReadTextAt6284Len10(), StringTable.ReadTextAt29056Len24(), StringTable.ReadTextAt28428Len26(), StringTable.ReadTextAt3350Len12(), StringTable.ReadTextAt3088Len12()}
            _maskTable.Columns.Add(maskColumn)
        Next
        _maskTable2 = New DataTable("GraphicsDetails")
        For Each maskColumn As String In New String() {StringTable.ReadTextAt6284Len10(), StringTable.ReadTextAt29056Len24(), StringTable.ReadTextAt3350Len12(), StringTable.ReadTextAt3088Len12()}
            _maskTable2.Columns.Add(maskColumn)
        Next
    End Sub

    ''' <summary>
    ''' Offline: an empty table shaped and named like the candidate answers, which BuildIndexTree
    ''' fills with the rows of this paper.
    ''' </summary>
    Private Sub LoadCandidateAnswerSheet()
        _answerTable = _dataSet.Tables("CandidateAnswers").Clone()
    End Sub

    ''' <summary>
    ''' Offline: an empty table shaped and named like the section levels, which BuildIndexTree
    ''' fills with the rows of this paper.
    ''' </summary>
    Private Sub loadOuterLevel()
        _answerTable = _dataSet.Tables("BuildTree").Clone()
    End Sub

    ''' <summary>
    ''' Restarts the valuation clock while the marks are collected.
    ''' </summary>
    Private Sub RestartValuationClock()
        TValuationtime.Enabled = True
    End Sub

    ''' <summary>
    ''' A collection that starts from an empty AnswerTable shows no obtained mark until ShowMarksTotal
    ''' totals it.
    ''' </summary>
    Private Sub ResetObtainedMark()
        lblObtainedmark.Text = "0"
    End Sub

    ''' <summary>
    ''' Shows the total of the collected marks (the special text counts as 0) and the number of
    ''' questions marked.
    ''' </summary>
    Private Sub ShowMarksTotal()
        Dim totalMark As Double = 0
        For Each markRow As DataRow In AnswerTable.Rows
            totalMark += CDbl(markRow(StringTable.ReadTextAt18750Len30()))
        Next
        lblObtainedmark.Text = totalMark.ToString()
        lbtnevaluatedcount.Text = AnswerTable.Rows.Count.ToString()
    End Sub

    ' As FrmValuationScreenThread's handlers for the same controls: each tool shows its
    ' description, sets the state OnImageHover and the mouse handlers read, and selects the tool
    ' on AnnotationControl.

    Private Sub OnTickCrossClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblAnnotaionDesc.Text = CStr(StringTable.ReadTextAt55446Len112())
        lblAnnotaionDesc.Visible = True
        ' The only switch into OnImageMouseDown's left-tick, right-cross mode; every tool leaves it.
        _isAnnotationMode = True
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub SelectTool(ByVal description As String, ByVal state As String, ByVal mode As String)
        lblAnnotaionDesc.Text = description
        lblAnnotaionDesc.Visible = True
        _isAnnotationMode = False
        _annotationState = state
        _annotationText = mode
    End Sub

    Private Sub OnTickClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectTool(CStr(StringTable.ReadTextAt52774Len62()), StringTable.ReadTextAt14360Len8(), StringTable.ReadTextAt14360Len8())
        AnnotationControl.btnTick_Click(sender, e)
    End Sub

    Private Sub OnCrossClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectTool(CStr(StringTable.ReadTextAt16944Len64()), StringTable.ReadTextAt16966Len10(), StringTable.ReadTextAt16966Len10())
        AnnotationControl.btnCross_Click(sender, e)
    End Sub

    Private Sub OnPenClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectTool(CStr(StringTable.ReadTextAt49728Len78()), StringTable.ReadTextAt5626Len6(), StringTable.ReadTextAt5626Len6())
        AnnotationControl.btnPen_Click(sender, e)
    End Sub

    Private Sub OnPointerClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectTool(CStr(StringTable.ReadTextAt47820Len72()), "", StringTable.ReadTextAt48380Len18())
        AnnotationControl.btnPointer_Click(sender, e)
    End Sub

    Private Sub OnDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _isAnnotationMode = False
        _annotationState = ""
        _annotationText = StringTable.ReadTextAt18Len12()
        AnnotationControl.btnDelete_Click(sender, e)
    End Sub

    Private Sub OnColorPickerClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _isAnnotationMode = False
        ColorDialog1.ShowDialog()
        AnnotationControl.UserColor(ColorDialog1.Color)
    End Sub

    Private Sub OnLineWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AnnotationControl.LineWidth(CInt(cbLinWidth.Text))
    End Sub

    ''' <summary>
    ''' Aligns every page, its number and its separator in their cells: Left and Right pin them to
    ''' that side, None centres them.
    ''' </summary>
    Private Sub AlignPages(ByVal side As AnchorStyles)
        For Each pagePanel As TableLayoutPanel In New TableLayoutPanel() {_answerLayoutPanel, _markLayoutPanel, _mainLayoutPanel, _bottomLayoutPanel}
            If pagePanel Is Nothing Then Continue For
            For Each pageControl As Control In pagePanel.Controls
                pageControl.Anchor = side
            Next
        Next
    End Sub

    Private Sub OnLastPageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _pageIndex = _historyList.Count - 1
        ShowPage()
    End Sub

    ''' <summary>
    ''' Goes to the one-based page number typed in txtGoTo; an empty, zero or too large number is
    ''' refused with the message the page buttons give.
    ''' </summary>
    Private Sub OnGoToPageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim pageNumber As Integer = If(IsNumeric(txtGoTo.Text), CInt(txtGoTo.Text), 0)
        If txtGoTo.Text = "" Then
            MessageBox.Show(CStr(StringTable.ReadTextAt8642Len50()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Stop)
        ElseIf pageNumber < 1 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt37140Len62()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf pageNumber > _historyList.Count Then
            MessageBox.Show(CStr(StringTable.ReadTextAt42018Len46()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            _pageIndex = pageNumber - 1
            ShowPage()
        End If
    End Sub

    Private Sub OnGoToKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then btnGoTo.PerformClick()
    End Sub

    ''' <summary>
    ''' The mark box in the marks grid (BuildMarksGrid) of the question chosen in the question panel;
    ''' Nothing while the list's placeholder is chosen.
    ''' </summary>
    Private Function SelectedMarkBox() As TextBox
        If ddlQuestionNo.SelectedIndex < 1 Then Return Nothing
        Dim question As String = CType(ddlQuestionNo.SelectedItem, DataRowView)(StringTable.ReadTextAt41686Len6()).ToString()
        Return PBmarkdetails.Controls(1).Controls.OfType(Of TextBox)().FirstOrDefault(Function(box) CStr(box.Tag) = question)
    End Function

    Private Sub OnQuestionNoChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim markBox As TextBox = SelectedMarkBox()
        txtmarks.Enabled = markBox IsNot Nothing
        txtmarks.Text = If(markBox Is Nothing, "", markBox.Text)
        ' The box keeps the question's maximum mark in Name.
        lblQuestionMarks.Text = If(markBox Is Nothing, "", StringTable.ReadTextAt47328Len4() & markBox.Name)
    End Sub

    ''' <summary>
    ''' Puts the mark into the question's box of the marks grid, which checks and collects it as
    ''' leaving the box does, and closes the panel; an empty mark keeps the panel open.
    ''' </summary>
    Private Sub OnQuestionMarkUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtmarks.Text = "" Then
            MessageBox.Show(CStr(StringTable.ReadTextAt21796Len44()) & ddlQuestionNo.Text.Trim() & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
            Exit Sub
        End If
        Dim markBox As TextBox = SelectedMarkBox()
        markBox.Text = txtmarks.Text
        ValuationHelper.ProcessMarkEntry(Me, markBox, e)
        pnlQuestion.Visible = False
    End Sub
#End Region

#Region "Fields"
#End Region
End Class
