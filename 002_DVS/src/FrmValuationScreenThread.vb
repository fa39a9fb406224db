' Declares the valuation screen's controls and working state, and builds the form so that the rest
' of the class can run against it. The default constructor creates the data-access, encryption,
' annotation and table objects, then attaches every event handler with AddHandler. The second
' constructor chains to the first and then stores the script, course and allocation identifiers it
' is given. The two annotation layers are built over one shared list of pending items, so pages
' added to it later reach both. The form also acts as a message filter: any keyboard or mouse
' input resets a shared idle counter and then passes on unchanged.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid

Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Image
Imports System.Security
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Windows

Imports Annotation
Imports AxAcroPDFLib
Imports DVS.ValuationNew
Imports SignatureMasking

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These designer fields are filled by InitializeComponent, which the default constructor calls
    ''' before anything else. Any use of them before that call finds Nothing. They are declared
    ''' WithEvents, but their handlers are attached in the constructor through AddHandler.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PIndex As System.Windows.Forms.Panel
    Friend WithEvents TBValaution As System.Windows.Forms.TabControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RejectButton As System.Windows.Forms.Button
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
    ''' Two separate PDF viewer controls, AxAcroPDF2 here and AxAcroPDF1 further down. Each keeps
    ''' its own loaded document.
    ''' </summary>
    Friend WithEvents AxAcroPDF2 As AxAcroPDFLib.AxAcroPDF
    Friend WithEvents tpGraphs As System.Windows.Forms.TabPage
    Friend WithEvents flpGraphs As System.Windows.Forms.FlowLayoutPanel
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
    ''' bgProgress runs BackgroundWorker2_DoWork, and OnWorkerCompleted runs when that work
    ''' finishes. The other worker, BackgroundWorker, is wired to ProcessValuationPages and has no
    ''' completion handler.
    ''' </summary>
    Friend WithEvents bgProgress As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnDownloadColor As System.Windows.Forms.Button
    ''' <summary>
    ''' On each Tick this timer calls OnInternetCheckTick.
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
    ''' This is a Timer, not a picture box. Each Tick calls ShowCurrentPage, so the current page is
    ''' redrawn on a schedule rather than only when a scroll event fires.
    ''' </summary>
    Friend WithEvents picBoxScroll As System.Windows.Forms.Timer
    Friend WithEvents TickCross As System.Windows.Forms.Button
    Friend WithEvents PBmarkdetails As System.Windows.Forms.Panel
    Friend WithEvents pnlQuestion As System.Windows.Forms.Panel
    Friend WithEvents FrmCancel As System.Windows.Forms.Button
    Friend WithEvents btnQuestionMarkUpdate As System.Windows.Forms.Button
    Friend WithEvents txtmarks As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ddlQuestionNo As System.Windows.Forms.ComboBox
    Friend WithEvents lblQuestionMarks As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnASCenter As System.Windows.Forms.Button
    Friend WithEvents btnASLeft As System.Windows.Forms.Button
    Friend WithEvents btnASRight As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbLinWidth As System.Windows.Forms.ComboBox
    Friend WithEvents lblAnnotaionDesc As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker

#Region "Variable Declaration"
    ''' <summary>
    ''' One list object, handed by reference to both AnnotationView and SignatureMask in the default
    ''' constructor. Replacing this field with a new list would disconnect it from both layers,
    ''' which keep the original object.
    ''' </summary>
    Private _pendingItems As ArrayList

    ''' <summary>
    ''' Standard Win32 message identifiers. PreFilterMessage compares m.Msg against them to tell
    ''' user input from other window traffic.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = 256
    Private Const WM_MOUSEMOVE As Integer = 512
    Private Const WM_LBUTTONDOWN As Integer = 513
    Private Const WM_RBUTTONDOWN As Integer = 516
    Private Const WM_MBUTTONDOWN As Integer = 519
    Private Const WM_XBUTTONDOWN As Integer = 523
    Private Const WM_MOUSEWHEEL As Integer = 522

    ''' <summary>
    ''' ReadOnly, so it can only be assigned in a constructor. The default constructor gives it a
    ''' logger named after this form type.
    ''' </summary>
    Private ReadOnly _logger As log4net.ILog

    ''' <summary>
    ''' Shared ADO.NET objects for the main data work. The default constructor creates only the
    ''' command and the adapter, and a separate command and adapter are kept for image queries.
    ''' </summary>
    Dim _command As SqlCommand
    Dim _dataAdapter As SqlDataAdapter
    Dim _dataSet As DataSet
    Dim Reader As SqlDataReader
    Dim _sqlParameter As SqlParameter
    Dim _sqlBulkCopy As SqlBulkCopy
    Dim _dataTableMain As DataTable

    Dim Writer As BinaryWriter
    Dim OutputStream As FileStream
    Dim _fileStreams() As FileStream
    Dim _imageBytes() As Byte
    Dim AnswerFile As String

    ''' <summary>
    ''' Built in the default constructor; both of its arguments are read from the same string-table
    ''' entry.
    ''' </summary>
    Private _xmlEncryptor As CryptoXML.XMLEncryptor
    Private _courseFolder As String

    Dim _dataTableValuation As DataTable
    Private _valuationData As Valuation
    Private _questionLabeler As QuestionNumber

    Dim _numberToWordConverter As Number_to_Word_Conversion.NTWC
    ''' <summary>
    ''' Shared fields belong to the class, not to one form. Every open FrmValuationScreenThread
    ''' reads and writes the same start time, end time and elapsed span.
    ''' </summary>
    Private Shared _startTime, _endTime As DateTime
    Private Shared _elapsed As TimeSpan
    ''' <summary>
    ''' The second constructor sets strasid, strcourseid, strcoursename and strflag. The remaining
    ''' public fields here are not assigned in this constructor code.
    ''' </summary>
    Public strasid As String
    Public strcourseid As String
    Public strcoursename As String
    Public strflag As String
    Public strQPID As String
    Public strTemplateID As String
    Public strQsectionid As String
    Public strQuestionid As String
    Public strQflag As String
    Public strPairIndex As String
    Public SetID As String

    ''' <summary>
    ''' Image grids kept in fields, apart from the designer-created layout panels.
    ''' </summary>
    Private _imageGridOne As TableLayoutPanel
    Private _imageGridTwo As TableLayoutPanel

    Dim QuestionParts() As String
    Dim GraphPath, _annotationText, _annotationType, CalcMode, QuestionId As String
    Dim _annotationParts() As String
    Dim _isAnnotated As Boolean
    Dim _isModified As Boolean

    Dim ArchivePath As String
    Dim ImportedTable, _mergedTable, _markDetailsTable As DataTable
    Dim _rulesTable, _resultTable, _pendingTable, _sectionTable, _questionTable, _answerTable, _summaryTable, _filterTable As DataTable
    Dim _keyColumn, _valueColumn, _column As DataColumn
    Dim _tempTable, _copyTable, _sortedTable, _groupTable, _resultTable2 As DataTable
    Dim _sectionColumn, _questionColumn, _marksColumn, _statusColumn, _idColumn, _nameColumn, _typeColumn, _orderColumn, _flagColumn As DataColumn
    Dim _sectionRow, _questionRow, _detailRow, _summaryRow, _newRow, _tempRow, _filterRow, _resultRow, _pendingRow, _graphRow, _pageRow, _answerRow, _markRow, _valuationRow, _currentRow As DataRow

    Dim _loopIndex, _messageResult, _sectionIndex, _rowIndex, _questionIndex, _columnIndex As Integer
    Dim _pageMode, _rowIndex2, _columnIndex2, _labelColumn, _textBoxColumn, _maxMarksColumn As Integer

    Private _displayedMark As Double
    Private _marksLayout As TableLayoutPanel

    Dim PageWidth, PageHeight, _currentRow2 As Integer
    Dim _pageTop As Integer
    Dim _pageLeft As Integer

    Dim _zoomLevel As Integer
    Dim _pageImage As Image
    Dim LastUpdated As DateTime
    Dim PageCount As Integer
    Dim _pageNumber As Integer
    Dim _zoomFactor As Double

    Dim CurrentRowIndex As Integer
    Dim ItemPanel As TableLayoutPanel
    Dim _pageItems As ArrayList
    Dim _startX, _startY As Integer
    Dim _rowsRead As Boolean
    Dim _closeResult As Integer

    Private Database As Valuation
    Private _valuation As Valuation
    Dim _sectionCount As Integer

    Dim LeftColumnPanel As TableLayoutPanel
    Dim RightColumnPanel As TableLayoutPanel

    ''' <summary>
    ''' Shared like the timing fields above, so the current question and section ids are one value
    ''' across all instances of the form.
    ''' </summary>
    Private Shared _sharedQuestionId, _sharedSectionId As String

    ''' <summary>
    ''' Declared As Object. With Option Strict Off, member calls on these fields are bound late, at
    ''' run time, so a wrong member name fails when it runs rather than when it compiles.
    ''' </summary>
    Dim PageViewer, _pageViewerSecond As Object
    Dim ScaledBitmap As Bitmap
    Dim _pictureBox As PictureBox
    Dim _pageLayout As TableLayoutPanel
    Dim _marksGrid As TableLayoutPanel
    ''' <summary>
    ''' Shared, so the paper code and name are common to every instance of the form.
    ''' </summary>
    Private Shared _paperCode, PaperName As String
    ''' <summary>
    ''' Created once in the default constructor and reused, not created per operation.
    ''' </summary>
    Dim ProgressForm As frmProgress
    Dim DocumentPath As String

    ''' <summary>
    ''' The tick-and-cross annotation layer. It gets the red default colour and the Tick.png and
    ''' Cross.png images from the application's base directory.
    ''' </summary>
    Private AnnotationView As Annotation.Annotation_V_7
    Dim _annotationMode As String
    ''' <summary>
    ''' _gridItemCount and _maskMode are declared together, but only _maskMode is set by the
    ''' constructors shown.
    ''' </summary>
    Dim _gridItemCount, _maskMode As Integer
    Dim ViewMode As String

    Dim _graphDataSet As DataSet
    Dim GraphTable As DataTable
    Dim _pageColumn As DataColumn
    Dim GraphDetailsTable As DataTable

    Dim MismatchedPageNumber As String

    Dim _useAlternateSequence As Boolean
    Dim _isFirstPageShown As Boolean
    Dim _isSecondPageShown As Boolean

    Dim PageRowsTable As DataTable
    Dim _entryValue As String
    Dim _entryColumn As DataColumn
    Dim _currentIndex As Integer

    Public outfile As String
    Dim _annotationActive As Boolean
    Dim _crossSelected As Boolean
    Dim _tickSelected As Boolean

    Dim ResultTable As DataTable
    Dim ResultColumn As DataColumn
    Dim _questionMarksTable As DataTable
    Dim _naConfirmed, _allNaConfirmed As Boolean
    Dim _naCount As Integer
    Dim _naState As Object

    Dim HasIncompletePages, _hasPages As Boolean
    Dim _currentPageIndex, _previousPageIndex As Integer
    Dim _imageValuation As Valuation

    Dim _imageCommand As SqlCommand
    Dim _imageAdapter As SqlDataAdapter
    Dim _imageReader As SqlDataReader
    Dim _annotationState As Object

    ''' <summary>
    ''' Starts as a copy of the arrow cursor's handle in the default constructor, so the field is
    ''' never Nothing before a pen cursor is loaded.
    ''' </summary>
    Dim _annotationCursor As System.Windows.Forms.Cursor

    Dim _penWidth As Integer

    Dim _penColor As String

    Dim _undoStack As Stack

    Dim _examTitle As String
    Dim _examCode As String
    Dim _examVersion As String

    ''' <summary>
    ''' A second Annotation_V_7 over the same pending-items list, built with only the Masked.png
    ''' image.
    ''' </summary>
    Dim SignatureMask As Annotation.Annotation_V_7

    ''' <summary>
    ''' Export tables B and A, each with its own column and row variables. Both go into
    ''' _exportDataSet, and the default constructor gives them the table names the mask loader looks
    ''' for.
    ''' </summary>
    Dim _exportTableB As DataTable
    Dim _exportColumnB As DataColumn
    Dim _exportRowB As DataRow

    Dim _exportTableA As DataTable
    Dim _exportColumnA As DataColumn
    Dim _exportRowA As DataRow

    Dim Decryptor As IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt

    Dim _exportDataSet As DataSet

    Dim LoadedPages As ArrayList

    Public dtFiltered As DataTable
    Dim _amounts As ArrayList
    Dim _filterDataSet As DataSet
    ''' <summary>
    ''' Public Shared fields. Any code can change them, and the values are shared across instances.
    ''' </summary>
    Public Shared TotalRecordsToBeFiltered1 As Integer

    Dim CategoryOneCount, CategoryTwoCount, CategoryThreeCount, CategoryFourCount, CategoryFiveCount, _otherCategoryCount As Integer

    Dim _adjustmentTable As DataTable
    Public Shared mqr, totalquestions, parentsection, superparent As String

    Dim _selectedRows() As DataRow
    Dim _filteredRows() As DataRow
    Dim _filteredCount As Integer
    Dim _sectionStack As Stack
    Dim _sectionList As ArrayList
    Dim _sectionMarks As Double
    ''' <summary>
    ''' The running totals and counts are Shared, so opening a second screen in the same process
    ''' works on the same numbers.
    ''' </summary>
    Public Shared totalmarks As Double
    Public Shared totaltobeattempted As Integer

    Dim _questionList As ArrayList

    Dim _marksList As ArrayList
    Public Shared grandfilteredmarks As Double
    Dim _filteredList As ArrayList

    Dim _parentPage As FrmDVSParentPage

    Dim _attemptedList As ArrayList

    ''' <summary>
    ''' Counter kept next to the internet-check timer above. Its only shown use is as a declared
    ''' field.
    ''' </summary>
    Dim _internetCheckCount As Integer
    Dim _pageIndex As Integer
    Dim _pageList As ArrayList

    Dim _scrollPosition As Point

    ''' <summary>
    ''' Set by the nested helpers: ScreenHelper.LookupItemValue (step found), ValuationHelper (question
    ''' file path and type, maximum mark, the parts of the question key) and
    ''' ScreenActions.SaveEncryptedValuation (CalibrationMode). The file type is Shared because the
    ''' helper reads it through the class name.
    ''' </summary>
    Friend _isStepFound As Boolean
    Friend _questionFilePath As String
    Friend Shared _questionFileType As String
    Friend _questionMark As Integer
    Friend _questionParts As String()
    Friend CalibrationMode As String

#End Region

#Region "Global cursor for pen tool"
    ''' <summary>
    ''' A platform invoke declaration: the empty body is never run, and calls go to user32. With the
    ''' attribute's default character set, the runtime tries the ANSI variant of the entry point.
    ''' The returned cursor handle is IntPtr.Zero when the file cannot be loaded, so callers have to
    ''' check for zero before wrapping it.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="LoadCursorFromFile")>
    Public Shared Function LoadCursorFromFile(filename As String) As IntPtr

    End Function
#End Region

    ''' <summary>
    ''' Builds the controls and the objects the partial files use without creating them, and joins
    ''' the handlers, none of which has a Handles clause. OpenEvaluatorRemarkEntry also creates the
    ''' form this way.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Logger keyed by this form's type, so its entries can be filtered apart from other
        ' classes.
        _logger = log4net.LogManager.GetLogger(GetType(FrmValuationScreenThread))
        ' Separate command and adapter pairs for general queries and for image queries, so image
        ' loading does not overwrite the main command's text or parameters.
        _command = New SqlCommand
        _dataAdapter = New SqlDataAdapter
        _imageCommand = New SqlCommand
        _imageAdapter = New SqlDataAdapter
        _dataSet = New DataSet
        ' Three separate Valuation instances (_valuation, Database and _imageValuation), so each
        ' path keeps its own object and state.
        _valuation = New Valuation
        Database = New Valuation
        _imageValuation = New Valuation
        _xmlEncryptor = New CryptoXML.XMLEncryptor(App.Resources.StringTable.ReadTextAt202Len6(), App.Resources.StringTable.ReadTextAt202Len6())
        Decryptor = New IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt
        _numberToWordConverter = New Number_to_Word_Conversion.NTWC
        _questionLabeler = New QuestionNumber
        ' The page picture boxes are added to this list as they load, so both annotation layers
        ' see every page.
        _pendingItems = New ArrayList
        ' Both layers must be built after _pendingItems exists, because each takes the list at
        ' construction. Built earlier, they would hold Nothing instead of the shared list.
        AnnotationView = New Annotation.Annotation_V_7(_pendingItems, Color.Red, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tick.png"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cross.png"))
        SignatureMask = New Annotation.Annotation_V_7(_pendingItems, Color.Red, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Masked.png"))
        ' ApplyAnnotationCursor points this object's handle at the cursor file it loads.
        _annotationCursor = New Cursor(Cursors.Arrow.Handle)
        ' The progress form is created here but not shown. Showing it is left to the code that
        ' starts long operations.
        ProgressForm = New frmProgress
        ' Every working DataTable is created up front, so later code can add columns or rows
        ' without a Nothing check. Tables declared but not listed here stay Nothing until
        ' assigned.
        ImportedTable = New DataTable
        ResultTable = New DataTable
        PageRowsTable = New DataTable
        GraphTable = New DataTable
        _mergedTable = New DataTable
        _markDetailsTable = New DataTable
        _rulesTable = New DataTable
        _pendingTable = New DataTable
        _resultTable2 = New DataTable
        _resultTable = New DataTable
        _questionMarksTable = New DataTable
        _marksGrid = New TableLayoutPanel
        _pageList = New ArrayList
        LoadedPages = New ArrayList
        ' The signature-mask tables, written to one XML file once every page is read. Only B has
        ' the image column. SignatureMask.LoadXMLGraphics finds them by these table names.
        _exportDataSet = New DataSet
        ' The table names are given in the DataTable constructor, so they are set before the
        ' tables are added to any DataSet.
        _exportTableA = New DataTable("GraphicsDetails")
        _exportTableB = New DataTable("ImageDetails")
        ' Five column names, all read from the string table. Table B gets all five, in array
        ' order. Table A gets four, because the name compared on the next line is skipped, and the
        ' other four keep the same relative order.
        For Each columnName As String In New String() {App.Resources.StringTable.ReadTextAt6284Len10(), App.Resources.StringTable.ReadTextAt29056Len24(), App.Resources.StringTable.ReadTextAt28428Len26(), App.Resources.StringTable.ReadTextAt3350Len12(), App.Resources.StringTable.ReadTextAt3088Len12()}
            _exportTableB.Columns.Add(columnName)
            ' The skip compares against a fresh read of the same string-table entry, so it matches
            ' by value and not by reference.
            If columnName <> App.Resources.StringTable.ReadTextAt28428Len26() Then _exportTableA.Columns.Add(columnName)
        Next
        ' Not done yet: the first stored annotation clears the page files of other scripts.
        CalibrationMode = App.Resources.StringTable.ReadTextAt10Len2()

        ' Attaching here instead of with Handles clauses means each handler is added exactly once
        ' per instance. The parameterised constructor reaches this code only through Me.New(), so
        ' it adds no second copy.
        AddHandler Me.Load, AddressOf HandleFormLoad
        AddHandler Me.Shown, AddressOf OnShownPlaceholder
        AddHandler Me.Activated, AddressOf OnActivatePlaceholder
        AddHandler Me.Resize, AddressOf OnResizePlaceholder
        AddHandler Me.KeyDown, AddressOf HandleShortcutKeys
        ' FormClosing can set e.Cancel, so CloseFormWithConfirmation can keep the form open after
        ' asking the user.
        AddHandler Me.FormClosing, AddressOf CloseFormWithConfirmation
        ' DoWork runs on a thread-pool thread, not the UI thread. Controls touched from
        ' ProcessValuationPages or BackgroundWorker2_DoWork must be reached through Invoke or
        ' BeginInvoke.
        AddHandler BackgroundWorker.DoWork, AddressOf ProcessValuationPages
        AddHandler bgProgress.DoWork, AddressOf BackgroundWorker2_DoWork
        ' RunWorkerCompleted is raised on the thread that started the worker. When RunWorkerAsync
        ' is called from the UI thread, OnWorkerCompleted can update controls directly.
        AddHandler bgProgress.RunWorkerCompleted, AddressOf OnWorkerCompleted
        ' Windows Forms timers raise Tick on the UI thread, so these three handlers run between
        ' other UI events and never alongside one another.
        AddHandler TValuationtime.Tick, AddressOf OnClockTick
        AddHandler tInternetConnection.Tick, AddressOf OnInternetCheckTick
        AddHandler picBoxScroll.Tick, AddressOf ShowCurrentPage
        AddHandler TBValaution.SelectedIndexChanged, AddressOf TabValuationChanged
        AddHandler TBQuesAns.SelectedIndexChanged, AddressOf OnTabChanged
        AddHandler tbcImages.SelectedIndexChanged, AddressOf OnTabIndexChanged
        ' The page panel draws itself through PBPage_Paint. Clicking it calls FocusPage,
        ' presumably so that wheel and key input go to the page.
        AddHandler PBPage.Paint, AddressOf PBPage_Paint
        AddHandler PBPage.Click, AddressOf FocusPage
        ' Btnaccept and RejectButton each have a click action plus a MouseEnter/MouseLeave pair.
        ' BtnZoomIn follows the same pattern.
        AddHandler Btnaccept.Click, AddressOf ValidateAndContinue
        AddHandler Btnaccept.MouseEnter, AddressOf OnFirstIconEnter
        AddHandler Btnaccept.MouseLeave, AddressOf OnFirstIconLeave
        AddHandler BtnFinish.Click, AddressOf ValidateAndSubmit
        AddHandler RejectButton.Click, AddressOf ReportErrorPages
        AddHandler RejectButton.MouseEnter, AddressOf OnSecondIconEnter
        AddHandler RejectButton.MouseLeave, AddressOf OnSecondIconLeave
        AddHandler btnLogOut.Click, AddressOf OnLogOutClick
        AddHandler btnLogOut.MouseHover, AddressOf SetLogOutToolTip
        AddHandler BtnZoomIn.Click, AddressOf OnZoomInClick
        AddHandler BtnZoomIn.MouseEnter, AddressOf OnThirdIconEnter
        AddHandler BtnZoomIn.MouseLeave, AddressOf OnThirdIconLeave
        AddHandler lblcoursename.Click, AddressOf OpenTotalAnswerKey
        AddHandler zmQuestion.Click, AddressOf OpenTotalQuestionView
        AddHandler lbZoomIn.LinkClicked, AddressOf OnViewQuestionLinkClicked
        AddHandler TickCross.Click, AddressOf ShowAnnotationDescription
        AddHandler btnTick.Click, AddressOf ApplyTickAnnotation
        AddHandler btnCross.Click, AddressOf ApplyCrossAnnotation
        AddHandler btnPen.Click, AddressOf ApplyPenAnnotation
        AddHandler btnSelect.Click, AddressOf ApplyPointerAnnotation
        AddHandler btnDelete.Click, AddressOf ApplyDeleteAnnotation
        AddHandler ColorPicker.Click, AddressOf PickAnnotationColor
        ' The line width is set from the combo box's text each time its selection changes.
        AddHandler cbLinWidth.SelectedIndexChanged, AddressOf SetLineWidthFromText
        AddHandler btnASLeft.Click, AddressOf AnchorControlsLeft
        AddHandler btnASCenter.Click, AddressOf AnchorControlsNone
        AddHandler btnASRight.Click, AddressOf AnchorControlsRight
        AddHandler btnFirst.Click, AddressOf OnFirstPageButton
        AddHandler btnPrevious.Click, AddressOf OnPreviousPageButton
        AddHandler btnNext.Click, AddressOf OnNextPageButton
        AddHandler btnLast.Click, AddressOf OnLastPageButton
        AddHandler btnGoTo.Click, AddressOf OnGoToPageClicked
        ' The go-to box has both key handlers. For the same key press, KeyDown (OnGoToKeyDown)
        ' runs before KeyPress (txtGoTo_KeyPress).
        AddHandler txtGoTo.KeyPress, AddressOf txtGoTo_KeyPress
        AddHandler txtGoTo.KeyDown, AddressOf OnGoToKeyDown
        AddHandler ddlQuestionNo.SelectedIndexChanged, AddressOf OnQuestionNoChanged
        AddHandler btnQuestionMarkUpdate.Click, AddressOf SaveMarksToPage
        AddHandler FrmCancel.Click, AddressOf HideQuestionPanel
    End Sub

    ''' <summary>
    ''' The screen FrmValuation opens: asid is the 20-character script id, asalId the full
    ''' allocation id (QuestionId, whose characters from index 20 give the recheck level) and
    ''' colourMode 0 for colour or 1 for black-and-white page images (_maskMode).
    ''' </summary>
    Public Sub New(ByVal asid As String, ByVal courseId As String, ByVal courseName As String, ByVal flag As String, ByVal asalId As String, ByVal colourMode As Integer)
        ' A constructor call must be the first statement. Running the default constructor first
        ' means every object and handler exists before the identifiers below are stored.
        Me.New()
        strasid = asid
        strcourseid = courseId
        strcoursename = courseName
        strflag = flag
        ' The allocation id goes into QuestionId. asid, by contrast, goes into the public strasid.
        QuestionId = asalId
        ' Stored as given; this constructor does not check the value.
        _maskMode = colourMode
    End Sub

    ''' <summary>
    ''' Called for each message posted to the thread's queue, but only while the form is registered
    ''' through Application.AddMessageFilter. Implementing the interface does not register it.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' Any listed message resets the idle counter; the filter only watches and never consumes input.
        Select Case m.Msg
            Case WM_MOUSEMOVE, WM_KEYDOWN, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                ' The counter lives in App.Resources.NetworkStatus, so one reset serves the whole
                ' application and not just this form.
                App.Resources.NetworkStatus.intEventcount = 0
        End Select
        ' Returning True would swallow the message, so controls would never see the click or key.
        ' False lets every message continue to its target.
        Return False
    End Function
End Class
