' Holds the state and wiring for the screen where an examiner marks one answer script. The
' constructor stores the script, course and mode values it is opened with. It then builds the
' data, encryption and annotation helpers and the empty tables, adds the two page layouts, and
' connects every timer, worker and control event to its handler. Work starts only when the form
' loads: the form joins the application message filter, the clock starts, the paper and marks
' load, an optional background download begins, and the page-fetch timer starts. Closing the form
' removes the filter again.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

#Region "Controls"
    'Required by the Windows Form Designer
    Private Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer controls; WithEvents would allow Handles clauses, but apart from FormClosed this
    ''' form connects their events with AddHandler in New.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PIndex As System.Windows.Forms.Panel
    Friend WithEvents TBValaution As System.Windows.Forms.TabControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each tick runs FetchAnswerPages; it is enabled as the last step of Load, once the paper and
    ''' marks are in place.
    ''' </summary>
    Friend WithEvents TFetchingASPages As System.Windows.Forms.Timer
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Each tick runs IncrementElapsedTime; it is switched on during Load.
    ''' </summary>
    Friend WithEvents TValuationtime As System.Windows.Forms.Timer
    Friend WithEvents lblcname As System.Windows.Forms.Label
    Friend WithEvents PBSectionMarks As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblfinalmrkinwords As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblgrandtotal As System.Windows.Forms.Label
    Friend WithEvents lblfinalmark As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TxtFeedback As System.Windows.Forms.RichTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents BtnFinish As System.Windows.Forms.Button
    Friend WithEvents tpValuation As System.Windows.Forms.TabPage
    Friend WithEvents lblMaxmark As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblObtainedmark As System.Windows.Forms.Label
    Friend WithEvents PValuationform As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TBQuesAns As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lblcoursename As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblseperator1 As System.Windows.Forms.Label
    Friend WithEvents lblst As System.Windows.Forms.Label
    Friend WithEvents lblstarttime As System.Windows.Forms.Label
    Friend WithEvents lblseconds As System.Windows.Forms.Label
    Friend WithEvents lblseperator2 As System.Windows.Forms.Label
    Friend WithEvents lblminutes As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents lblhours As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Lbtntotalquestioncount As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbliconmessage As System.Windows.Forms.Label
    Friend WithEvents btnLogOut As System.Windows.Forms.Button
    Friend WithEvents lbtnevaluatedcount As System.Windows.Forms.LinkLabel
    Friend WithEvents BtnZoomIn As System.Windows.Forms.Button
    Friend WithEvents lblTotPages As System.Windows.Forms.Label
    Friend WithEvents lblLoaded As System.Windows.Forms.Label
    Friend WithEvents lblTotalPgs As System.Windows.Forms.LinkLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBPage As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblSC As System.Windows.Forms.Label
    Friend WithEvents Btnaccept As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PBmarkdetails As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RejectButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtcoursename As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lblqno As System.Windows.Forms.Label
    Friend WithEvents lbZoomIn As System.Windows.Forms.LinkLabel
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents trvIndex As System.Windows.Forms.TreeView
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents zmQuestion As System.Windows.Forms.Label
    ''' <summary>
    ''' ActiveX PDF viewer hosted through the AxAcroPDFLib wrapper; the form can only create it
    ''' where that COM control is registered.
    ''' </summary>
    Friend WithEvents AxAcroPDF2 As AxAcroPDFLib.AxAcroPDF
    Friend WithEvents tpGraphs As System.Windows.Forms.TabPage
    Friend WithEvents flpGraphs As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cbLinWidth As System.Windows.Forms.ComboBox
    Friend WithEvents ColorPicker As System.Windows.Forms.Button
    Friend WithEvents btnCross As System.Windows.Forms.Button
    Friend WithEvents btnTick As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnPen As System.Windows.Forms.Button
    Friend WithEvents pnlAnnotation As System.Windows.Forms.Panel
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDownloadImage As System.Windows.Forms.Button
    Friend WithEvents txtPageID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DoWork (OnWorkerDoWork) runs on a pool thread and RunWorkerCompleted (OnWorkerCompleted)
    ''' runs back on the UI thread. Load starts it at most once, because RunWorkerAsync throws while
    ''' a run is still in progress.
    ''' </summary>
    Friend WithEvents bgProgress As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnDownloadColor As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each tick runs OnInternetCheckTick.
    ''' </summary>
    Friend WithEvents tInternetConnection As System.Windows.Forms.Timer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents AxAcroPDF1 As AxAcroPDFLib.AxAcroPDF
    Friend WithEvents tbcImages As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents PBPage2 As System.Windows.Forms.Panel
    Friend WithEvents btnGoTo As System.Windows.Forms.Button
    Friend WithEvents txtGoTo As System.Windows.Forms.TextBox
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    ''' <summary>
    ''' Each tick runs ShowCurrentPage.
    ''' </summary>
    Friend WithEvents picBoxScroll As System.Windows.Forms.Timer
#End Region

#Region "Member variables"
    ''' <summary>
    ''' The one list both annotation engines receive in New, so ticks, crosses and masks are kept in
    ''' a single shared collection.
    ''' </summary>
    Dim ItemList As ArrayList
#Region "Constants"
    ''' <summary>
    ''' Win32 window-message ids (key down, mouse move, left, right and middle button down, wheel, X
    ''' button down) to compare with Message.Msg in the IMessageFilter check. The wheel (&amp;H20A)
    ''' falls between the middle and X buttons, which is why the list is not in numeric order.
    ''' </summary>
    Const KeyDownMessage As Integer = &H100
    Const MouseMoveMessage As Integer = &H200
    Const LeftButtonDownMessage As Integer = &H201
    Const RightButtonDownMessage As Integer = &H204
    Const MiddleButtonDownMessage As Integer = &H207
    Const XButtonDownMessage As Integer = &H20B
    Const MouseWheelMessage As Integer = &H20A
#End Region   ' Constants
#Region "Member variables"
    ''' <summary>
    ''' ReadOnly, so it can only be assigned in New, which is where the logger for this form type is
    ''' obtained.
    ''' </summary>
    Private ReadOnly _logger As log4net.ILog
    ''' <summary>
    ''' Created once in New and kept for the form's lifetime, so methods share one connection,
    ''' command, adapter and dataset rather than each building its own.
    ''' </summary>
    Dim Connection As SqlConnection, _command As SqlCommand, _adapter As SqlDataAdapter, _dataSet As DataSet
    Dim StatusText As String
    Dim Reader As SqlDataReader
    Dim Parameter As SqlParameter
    Dim BulkCopier As SqlBulkCopy
    Dim ResultTable As DataTable
    Dim Writer As BinaryWriter
    Dim OutputStream As FileStream
    Dim OutputStreams As FileStream()
    Dim Buffer As Byte()
    Dim EncryptedText As String
    ''' <summary>
    ''' Built in New with the same resource text passed as both constructor arguments.
    ''' </summary>
    Dim _xmlEncryptor As CryptoXML.XMLEncryptor
    Dim SignatureText As String
    Dim SectionTable As DataTable
    ''' <summary>
    ''' Both Valuation fields are new, separate instances from New.
    ''' </summary>
    Dim ValuationRecord As Valuation
    Dim _valuation As Valuation
    Dim QuestionNumberState As QuestionNumber
    Dim WordConverter As Number_to_Word_Conversion.NTWC
#End Region
#Region "TimeSpan variables"
#End Region
#Region "Member Variables for Valuation"
    ''' <summary>
    ''' Public so other forms can read them; New fills strasid, strcourseid, strcoursename and
    ''' strflag, and the rest keep Nothing until something else assigns them.
    ''' </summary>
    Public strasid As String, strcourseid As String, strcoursename As String, strflag As String, strQPID As String, strTemplateID As String, strQsectionid As String, strQuestionid As String, strQflag As String, strPairIndex As String, SetID As String
    Dim HeaderLayout As TableLayoutPanel
    Dim FooterLayout As TableLayoutPanel
    Dim SectionNames() As String
    Dim SelectedSection As String
    Dim SelectedQuestion As String
    Dim PreviousSection As String
    Dim CurrentFilter As String
    Dim ChildSection As String
    Dim FilterValues() As String
    Dim IsLoaded As Boolean
    Dim IsFiltering As Boolean
    Dim ExportPath As String
    Dim MarksTable As DataTable
    Dim QuestionsTable As DataTable
    Dim AnswersTable As DataTable
    Dim ImagesTable As DataTable
    Dim PagesTable As DataTable
    Dim ChoicesTable As DataTable
    Dim ScoresTable As DataTable
    Dim CommentsTable As DataTable
    Dim RubricTable As DataTable
    Dim SummaryTable As DataTable
    Dim GradesTable As DataTable
    Dim MarksColumn As DataColumn
    Dim QuestionColumn As DataColumn
    Dim SectionColumn As DataColumn
    Dim FilterTable As DataTable
    Dim ReportTable As DataTable
    Dim HistoryTable As DataTable
    Dim StagingTable As DataTable
    Dim TempTable As DataTable
    Dim IdColumn As DataColumn
    Dim NameColumn As DataColumn
    Dim TypeColumn As DataColumn
    Dim ValueColumn As DataColumn
    Dim OrderColumn As DataColumn
    Dim StatusColumn As DataColumn
    Dim WeightColumn As DataColumn
    Dim NoteColumn As DataColumn
    Dim FlagColumn As DataColumn
    Dim CurrentRow As DataRow
    Dim PreviousRow As DataRow
    Dim SectionRow As DataRow
    Dim QuestionRow As DataRow
    Dim AnswerRow As DataRow
    Dim ImageRow As DataRow
    Dim PageRow As DataRow
    Dim MarkRow As DataRow
    Dim CommentRow As DataRow
    Dim ScoreRow As DataRow
    Dim TotalRow As DataRow
    Dim GradeRow As DataRow
    Dim RubricRow As DataRow
    Dim SummaryRow As DataRow
    Dim FooterRow As DataRow
    ''' <summary>
    ''' In VB a comma list ending with one As clause gives every name that type, so all twelve are
    ''' Integer and start at 0.
    ''' </summary>
    Dim PageIndex, _dialogResult, SectionIndex, AnswerCount, MarkCount, ItemCount, RowIndex, ColumnIndex, RetryCount, LineCount, WordCount, TotalCount As Integer
    Dim ScaleFactor As Double
    Dim ContentLayout As TableLayoutPanel
    Dim LeftOffset As Integer
    Dim TopOffset As Integer
    Dim PanelWidth As Integer
    Dim PanelHeight As Integer
    Dim ZoomLevel As Integer
    Dim PageNumber As Integer
    Dim PreviewImage As Image
    Dim LastSaved As DateTime
    Dim LastSavedBy As String
    Dim MaxScore As Integer
    Dim MinScore As Integer
    Dim ScoreStep As Integer
    Dim Remaining As Integer
    Dim Percentage As Double
    Dim ColumnSpan As Integer
    Dim ButtonLayout As TableLayoutPanel
    Dim Selections As ArrayList
    Dim Offset As Integer
    Dim Anchor As Integer
    Dim IsDirty As Boolean
    Dim SelectedIndex As Integer
    Dim CurrentValuation As Valuation
    Dim Revision As Integer
    Dim LeftLayout As TableLayoutPanel
    Dim RightLayout As TableLayoutPanel
    ''' <summary>
    ''' Shared fields belong to the class, not to one form, so every instance sees the same value
    ''' and it outlives a closed form.
    ''' </summary>
    Shared ReportTitle As String
    Shared ReportFooter As String
    Dim Context As Object
    Dim Canvas As Bitmap
    Dim PreviewBox As PictureBox
    Dim TopLayout As TableLayoutPanel
    Dim BottomLayout As TableLayoutPanel
    Private Shared BaseUrl As String
    Private Shared _imageConnectionString As String
    Private _progressForm As frmProgress
    Private CurrentUser As String
    Dim IsBusy As Boolean
    ''' <summary>
    ''' Stamps with red; built in New over ItemList with the tick and cross image paths.
    ''' </summary>
    Dim AnnotationEngine As Annotation.Annotation_V_7
    Dim CurrentFile As String
    Dim ReportData As DataSet
    Dim DocumentPath As String
    Dim PendingCount As Integer
    Dim CompletedCount As Integer
    Dim ExportTable As DataTable
    Dim ExportColumn As DataColumn
    Dim _graphData As DataTable
    Dim IsExporting As Boolean
    Dim IsSaving As Boolean
    Dim IsRefreshing As Boolean
    Dim FilteredTable As DataTable
    Dim FilterExpression As String
    Dim SelectedValue As Object
    Dim WaitCursor As Cursor
    Dim OutputName As String
    Public outfile As String
    ''' <summary>
    ''' Base name of the encrypted annotation file that storeAnnotation writes (examiner and course).
    ''' </summary>
    Friend SaveFileName As String
    ''' <summary>
    ''' Read by FrmStatusIndication, like the same field of the other two marking screens.
    ''' </summary>
    Public Shared isNonSME As String
    Dim NavigationStack As Stack
    Dim BookmarkName As String
    Dim SearchText As String
    Dim SignatureName As String
    ''' <summary>
    ''' A second engine over the same ItemList, using gray and the mask image only.
    ''' </summary>
    Dim MaskingEngine As Annotation.Annotation_V_7
    Dim ChangeTable As DataTable
    Dim ChangeColumn As DataColumn
    Dim ChangeRow As DataRow
    Dim LookupTable As DataTable
    Dim LookupColumn As DataColumn
    Dim LookupRow As DataRow
    Dim CipherHelper As IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt
    Dim CacheSet As DataSet
    Dim CachedItems As System.Collections.ArrayList
    Public dtFiltered As DataTable
    Dim PendingFilters As System.Collections.ArrayList
    Dim FilterSet As DataSet
    ''' <summary>
    ''' Shared counters and totals: one value for the whole application, read and written across
    ''' instances, which persists until something resets it.
    ''' </summary>
    Public Shared TotalRecordsToBeFiltered1 As Integer
    Dim FilteredCount As Integer
    Dim GroupTwoCount As Integer
    Dim GroupThreeCount As Integer
    Dim GroupFourCount As Integer
    Dim GroupFiveCount As Integer
    Dim RowsPerPage As Integer
    Dim SourceTable As DataTable
    Public Shared ReportCode As String
    Public Shared totalquestions As String
    Public Shared parentsection As String
    Public Shared superparent As String
    Dim MatchedRows() As DataRow
    Dim AllRows() As DataRow
    Dim NodeDepth As Integer
    Dim ParentStack As Stack
    Dim SectionNodes As ArrayList
    Dim MarkTotal As Double
    Public Shared totalmarks As Double
    Public Shared totaltobeattempted As Integer
    Dim Children As ArrayList
    Dim Siblings As ArrayList
    Public Shared grandfilteredmarks As Double
    Dim Nodes As ArrayList
    ''' <summary>
    ''' Typed as the parent page form; nothing in New assigns it.
    ''' </summary>
    Dim ParentForm As FrmDVSParentPage
    Dim ExpandedNodes As ArrayList
    Dim SectionSpacing As Integer
    Dim QuestionSpacing As Integer
    Dim SelectedNodes As ArrayList
    Dim DragOrigin As Point
#End Region
#End Region

    ''' <summary>
    ''' Opened from FrmValuation with the answer script id, the course id and name, the screen flag,
    ''' the ASAL id and the colour mode (0 colour, 1 black and white). The ASAL id is the id that
    ''' the status, error-page and summary forms receive and that names the annotation files; the
    ''' colour mode picks the page folder and the page routines (CompletedCount).
    ''' </summary>
    Public Sub New(ByVal answerScriptId As String, ByVal courseId As String, ByVal courseName As String, ByVal flag As String, ByVal asalId As String, ByVal colourMode As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _logger = log4net.LogManager.GetLogger(GetType(FrmValuationNavigation))
        ' The four plain arguments go to the public fields that other forms read.
        strasid = answerScriptId
        strcourseid = courseId
        strcoursename = courseName
        strflag = flag
        ' The ASAL id is copied into three fields, so each later use reads the same value under a
        ' different name.
        bundletype = asalId
        _timeStamp = asalId
        strAStempid = asalId
        ' The colour mode is stored as given (0 or 1 per the summary); New does not check the
        ' range.
        CompletedCount = colourMode
        ' Examiner id from the login form, a resource separator, then the course id; the course id
        ' must already be stored above for this to include it.
        SaveFileName = Frmlogin.authorid & App.Resources.StringTable.ReadTextAt1512Len2() & strcourseid
        ' Despite its name this holds a file path: the application folder, resource text, the ASAL
        ' id and a resource suffix.
        CurrentUser = AppDomain.CurrentDomain.BaseDirectory & App.Resources.StringTable.ReadTextAt19026Len24() & bundletype & App.Resources.StringTable.ReadTextAt26684Len8()
        DocumentPath = ""

        ' All helper objects are created here, so the handlers connected below never find these
        ' fields set to Nothing.
        _valuation = New Valuation()
        ValuationRecord = New Valuation()
        Connection = New SqlConnection()
        _command = New SqlCommand()
        _adapter = New SqlDataAdapter()
        _dataSet = New DataSet()
        _xmlEncryptor = New CryptoXML.XMLEncryptor(App.Resources.StringTable.ReadTextAt202Len6(), App.Resources.StringTable.ReadTextAt202Len6())
        CipherHelper = New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt()
        WordConverter = New Number_to_Word_Conversion.NTWC()
        QuestionNumberState = New QuestionNumber()
        _progressForm = New frmProgress()
        ' A Cursor over the handle of the default arrow cursor, kept for later cursor changes.
        WaitCursor = New Cursor(Cursors.Default.Handle)

        ' ItemList must exist before the annotation engines below are built, since they are given
        ' this reference; creating it after them would hand both engines Nothing.
        ItemList = New ArrayList()
        CachedItems = New ArrayList()
        PendingFilters = New ArrayList()
        Siblings = New ArrayList()
        SelectedNodes = New ArrayList()
        ' The tick, cross and mask stamps are drawn from the image files beside DVS.exe.
        AnnotationEngine = New Annotation.Annotation_V_7(ItemList, Color.Red, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tick.png"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cross.png"))
        ' Same ItemList as AnnotationEngine, so masks and stamps share one collection.
        MaskingEngine = New Annotation.Annotation_V_7(ItemList, Color.Gray, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Masked.png"))

        ' Every table starts empty with no columns; loading code adds its columns later.
        MarksTable = New DataTable()
        QuestionsTable = New DataTable()
        AnswersTable = New DataTable()
        ImagesTable = New DataTable()
        PagesTable = New DataTable()
        ChoicesTable = New DataTable()
        ScoresTable = New DataTable()
        CommentsTable = New DataTable()
        RubricTable = New DataTable()
        SummaryTable = New DataTable()
        GradesTable = New DataTable()
        ReportTable = New DataTable()
        TempTable = New DataTable()
        SourceTable = New DataTable()
        dtFiltered = New DataTable()
        _graphData = New DataTable()
        ' One row per masked page (RefreshQuestionData); a page found here takes no annotation.
        FilteredTable = New DataTable(App.Resources.StringTable.DecodeStringAt87186Length24())
        FilteredTable.Columns.Add(App.Resources.StringTable.DecodeStringAt87186Length24(), GetType(String))
        ' Called after FilteredTable has its column, so InitializeTable finds that table ready.
        InitializeTable()

        ' The mark grid goes into PBmarkdetails (LoadMarkDetails); the pages go into the two page
        ' panels (RefreshQuestionData).
        BottomLayout = New TableLayoutPanel()
        ' One auto-sized column, so each added page becomes a new row stacked downward and the
        ' layout grows with it inside the scrollable page panel.
        LeftLayout = New TableLayoutPanel()
        LeftLayout.ColumnCount = 1
        LeftLayout.AutoSize = True
        PBPage.Controls.Add(LeftLayout)
        ' The same one-column, auto-sized setup for the second page panel, PBPage2.
        RightLayout = New TableLayoutPanel()
        RightLayout.ColumnCount = 1
        RightLayout.AutoSize = True
        PBPage2.Controls.Add(RightLayout)

        ' All wiring happens once, here. Adding the same handler again would make it run twice per
        ' event, so new hooks belong in this list only.
        AddHandler TFetchingASPages.Tick, AddressOf FetchAnswerPages
        AddHandler TValuationtime.Tick, AddressOf IncrementElapsedTime
        AddHandler tInternetConnection.Tick, AddressOf OnInternetCheckTick
        AddHandler picBoxScroll.Tick, AddressOf ShowCurrentPage
        AddHandler bgProgress.DoWork, AddressOf OnWorkerDoWork
        AddHandler bgProgress.RunWorkerCompleted, AddressOf OnWorkerCompleted
        ' Key presses on the outer tab control go to TBValaution_KeyDown.
        AddHandler TBValaution.KeyDown, AddressOf TBValaution_KeyDown
        ' Switching the question or answer tab shows that tab's document.
        AddHandler TBQuesAns.SelectedIndexChanged, AddressOf ShowSelectedDocument
        AddHandler tbcImages.SelectedIndexChanged, AddressOf OnTabSelected
        ' Each of these buttons has an Enter/Leave pair that sets and then clears its icon message
        ' while the mouse is over it.
        AddHandler Btnaccept.Click, AddressOf ValidateAndSubmit
        AddHandler Btnaccept.MouseEnter, AddressOf ShowFirstIconMessage
        AddHandler Btnaccept.MouseLeave, AddressOf ClearFirstIconMessage
        AddHandler RejectButton.Click, AddressOf OnNotConnectedClick
        AddHandler RejectButton.MouseEnter, AddressOf ShowSecondIconMessage
        AddHandler RejectButton.MouseLeave, AddressOf ClearSecondIconMessage
        AddHandler BtnZoomIn.Click, AddressOf OnCheckConnection
        AddHandler BtnZoomIn.MouseEnter, AddressOf ShowThirdIconMessage
        AddHandler BtnZoomIn.MouseLeave, AddressOf ClearThirdIconMessage
        AddHandler BtnFinish.Click, AddressOf OnSubmitClicked
        AddHandler btnLogOut.Click, AddressOf OnConfirmClick
        AddHandler btnLogOut.MouseHover, AddressOf SetLogOutToolTip
        AddHandler btnDownloadColor.Click, AddressOf OnShowGraphClick
        AddHandler lblTotalPgs.Click, AddressOf OnCountMismatchClick
        AddHandler lblcoursename.Click, AddressOf OpenTotalAnswerKey
        AddHandler zmQuestion.Click, AddressOf OpenTotalQuestionUI
        AddHandler lbZoomIn.LinkClicked, AddressOf OnQuestionLinkClicked
        AddHandler PBDisplay.Paint, AddressOf OnPaintDisplay
        AddHandler PBPage.MouseEnter, AddressOf FocusPageBox
        AddHandler btnPen.Click, AddressOf OnPenClick
        AddHandler btnTick.Click, AddressOf OnTickClick
        AddHandler btnCross.Click, AddressOf OnCrossClick
        AddHandler btnSelect.Click, AddressOf OnPointerClick
        AddHandler btnDelete.Click, AddressOf OnDeleteClick
        AddHandler ColorPicker.Click, AddressOf ChooseUserColor
        ' Changing the line width list calls OnLineWidthChanged for the pen tool.
        AddHandler cbLinWidth.SelectedIndexChanged, AddressOf OnLineWidthChanged
        ' The first, previous, next, last and go-to buttons drive page navigation.
        AddHandler btnFirst.Click, AddressOf OnFirstPageClick
        AddHandler btnPrevious.Click, AddressOf OnPreviousPageClick
        AddHandler btnNext.Click, AddressOf OnNextPageClick
        AddHandler btnLast.Click, AddressOf OnLastPageClick
        AddHandler btnGoTo.Click, AddressOf OnGoToPageClick
        ' For one key, KeyDown (GoToKeyDown) fires before KeyPress (btnGoTo_KeyPress), so both
        ' handlers see each key in that order.
        AddHandler txtGoTo.KeyPress, AddressOf btnGoTo_KeyPress
        AddHandler txtGoTo.KeyDown, AddressOf GoToKeyDown
        ' Nothing else starts the screen: on load, as the other marking screens start theirs, the
        ' idle filter, the page count and the clock, the paper and its pages, the marks, then the
        ' S3 download where pages come from there, and the page fetch.
        AddHandler Load, Sub(sender As Object, e As EventArgs)
                             ' The filter is active from Load until FormClosed. While it is in
                             ' place, every message in this thread's message loop passes through
                             ' the form, not only those aimed at its own controls.
                             Application.AddMessageFilter(Me)
                             ' Load runs on the UI thread, so Timer ticks wait until it returns.
                             ' Enabling the clock before the longer steps therefore does not start
                             ' ticks in the middle of them.
                             gettotalpagecount()
                             TValuationtime.Enabled = True
                             ' The paper and its pages come before LoadMarkDetails, so the mark
                             ' grid is built against a loaded paper.
                             InitializeValuation()
                             LoadMarkDetails()
                             ' Compared after ToUpper, so the setting matches in any letter case.
                             ' RunWorkerAsync returns at once, so the download runs alongside the
                             ' page fetch enabled next.
                             If Valuation.strAWSDownload.ToUpper() = App.Resources.StringTable.ReadTextAt1378Len2() Then bgProgress.RunWorkerAsync()
                             ' Enabled last, so no fetch tick runs before the steps above finish;
                             ' because of the worker, the first ticks may still come while the
                             ' download is running.
                             TFetchingASPages.Enabled = True
                         End Sub
    End Sub

    ''' <summary>
    ''' user32 call that loads a cursor from a .cur or .ani file and returns its handle (IntPtr.Zero
    ''' if it fails). A handle it returns can be wrapped with New Cursor(IntPtr).
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="LoadCursorFromFile")> _
    Public Shared Function LoadCursorFromFile(ByVal filename As String) As IntPtr
    End Function

    ''' <summary>
    ''' Matches the AddMessageFilter in Load. If the filter were not removed, Application would keep
    ''' a reference to the closed form and keep passing every message to it.
    ''' </summary>
    Private Sub FrmValuationNavigation_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Application.RemoveMessageFilter(Me)
    End Sub

End Class
