' Declares the designer-created controls and the form-level working state of a Windows Forms
' screen, and implements IMessageFilter so the form can watch raw input messages before any
' control receives them. Data, file and UI objects are held as fields rather than locals, so every
' method of this partial class shares the same connection, tables, current rows and counters, and
' the order in which methods assign them matters. Several fields are Shared or Public Shared, so
' one copy serves all instances and other code can read or overwrite it. The filter runs only
' after an instance is passed to Application.AddMessageFilter; from then on, each queued message
' of the listed kinds on that thread resets a counter held outside the form.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports log4net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmValuationScreen
    Inherits Form
    Implements IMessageFilter

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers in the partial class bind to these controls with Handles
    ''' clauses, and lets other classes in the assembly reach them directly; reassigning one of
    ''' these fields moves the event wiring to the new instance.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PIndex As System.Windows.Forms.Panel
    Friend WithEvents TBValaution As System.Windows.Forms.TabControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread between other messages, so a slow Tick
    ''' handler stalls input and painting for the whole form.
    ''' </summary>
    Friend WithEvents TFetchingASPages As System.Windows.Forms.Timer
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
    ''' An ActiveX wrapper from the AxAcroPDFLib interop assembly; it needs the underlying COM
    ''' component registered on the machine, or creating the form fails.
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
    ''' DoWork runs on a thread-pool thread, so it must not touch controls; ProgressChanged and
    ''' RunWorkerCompleted come back on the UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents bgProgress As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnDownloadColor As System.Windows.Forms.Button
    ''' <summary>
    ''' Another UI-thread timer, so its Tick never overlaps with the other timers' handlers or with
    ''' input handling.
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

    ''' <summary>
    ''' A non-generic ArrayList stores elements as Object, so every read needs a cast, and a wrong
    ''' element type only shows up at run time.
    ''' </summary>
    Dim _pendingItems As ArrayList

    ''' <summary>
    ''' Win32 message codes matched in PreFilterMessage: key-down, mouse-move, the left, right,
    ''' middle and extra mouse button-down messages, and the vertical wheel. Only press messages are
    ''' listed, so one click counts once. Keys sent as system-key messages, such as Alt
    ''' combinations, arrive under a different code and are not matched.
    ''' </summary>
    Private Const _keyDownMessage As Integer = &H100
    Private Const _mouseMoveMessage As Integer = &H200
    Private Const _leftButtonDownMessage As Integer = &H201
    Private Const _rightButtonDownMessage As Integer = &H204
    Private Const _middleButtonDownMessage As Integer = &H207
    Private Const _xButtonDownMessage As Integer = &H20B
    Private Const _mouseWheelMessage As Integer = &H20A

    ''' <summary>
    ''' ReadOnly means this logger can be assigned only in its declaration or in a constructor of
    ''' this class; after construction the reference cannot change.
    ''' </summary>
    Private ReadOnly _logger As ILog

    ''' <summary>
    ''' One connection, command, adapter, reader and parameter are shared by the whole form instead
    ''' of being created per call. Methods that reuse them must close the reader before running
    ''' another command on the same connection, because an open SqlDataReader blocks the connection
    ''' unless multiple active result sets are enabled.
    ''' </summary>
    Dim _connection As SqlConnection
    Dim _command As SqlCommand
    Dim _dataAdapter As SqlDataAdapter
    Dim _dataSet As DataSet
    Dim _sqlText As String
    Dim _dataReader As SqlDataReader
    Dim _sqlParameter As SqlParameter
    Dim _bulkCopy As SqlBulkCopy
    Dim MarksTable As DataTable

    Dim _binaryWriter As BinaryWriter
    Dim _fileStream As FileStream
    Dim _fileStreams() As FileStream   'stores the filestream  for the PDF file in the form of a stream
    Dim _buffer() As Byte       'stores the buffer in the form of bytes
    Dim _answerFilePath As String
    Dim _xmlEncryptor As CryptoXML.XMLEncryptor
    Dim _answerFolder As String
    Dim ResultTable As DataTable
    Dim _valuationObject As Valuation
    Dim _valuation As Valuation
    Dim _questionNumber As QuestionNumber
    Dim _numberToWords As Number_to_Word_Conversion.NTWC

    ''' <summary>
    ''' Shared timing fields hold one value for every instance of the form, so a second open
    ''' instance overwrites the first one's start, end and elapsed values.
    ''' </summary>
    Private Shared _startTime As System.DateTime
    Private Shared _endTime As System.DateTime
    Private Shared _elapsedTime As System.TimeSpan

    ''' <summary>
    ''' Public string fields let the caller set identifiers and flags before the form is used; they
    ''' hold text, so numeric IDs must be converted before any arithmetic or comparison by value.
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
    Dim _mainLayoutPanel As TableLayoutPanel
    Dim _bottomLayoutPanel As TableLayoutPanel
    Dim _questionIds() As String
    Dim _imagePath As String
    Dim _answerText As String
    Dim _pageId As String
    Dim _modeFlag As String
    Dim ValuationKey As String
    Dim _questionKeyParts() As String
    Dim _isLoaded As Boolean
    Dim _isFiltering As Boolean
    Dim _annotationFilePath As String
    Dim AnswerTable As DataTable
    Dim _answerTable As DataTable
    Dim _detailTable As DataTable
    Dim RuleTable As DataTable
    Dim SummaryTable As DataTable
    Dim FilteredMarksTable As DataTable
    Dim _feedbackTable As DataTable
    Dim _templateTable As DataTable
    Dim _courseTable As DataTable
    Dim _sectionMarkTable As DataTable
    Dim _filteredRowsTable As DataTable
    Dim _questionIdColumn As DataColumn
    Dim _answerColumn As DataColumn
    Dim _column As DataColumn
    Dim _pageMarksTable As DataTable
    Dim _gradeTable As DataTable
    Dim _studentTable As DataTable
    Dim _imageTable As DataTable
    Dim ScoredTable As DataTable
    Dim _pageIdColumn As DataColumn
    Dim _sectionIdColumn As DataColumn
    Dim _templateIdColumn As DataColumn
    Dim _titleColumn As DataColumn
    Dim _typeColumn As DataColumn
    Dim _orderColumn As DataColumn
    Dim _statusColumn As DataColumn
    Dim _flagColumn As DataColumn
    Dim _remarksColumn As DataColumn
    Dim _currentQuestionRow As DataRow
    Dim _previousQuestionRow As DataRow
    Dim _currentPageRow As DataRow
    Dim _previousPageRow As DataRow
    Dim ScoredRow As DataRow
    Dim _previousSectionRow As DataRow
    Dim _currentMarkRow As DataRow
    Dim _currentAnswerRow As DataRow
    Dim _currentTemplateRow As DataRow
    Dim _currentCourseRow As DataRow
    Dim _currentFeedbackRow As DataRow
    Dim _currentImageRow As DataRow
    Dim _currentAnnotationRow As DataRow
    Dim _currentGradeRow As DataRow
    Dim SummaryRow As DataRow
    Dim _pageCount As Integer
    Dim ConfirmResult As Integer
    Dim _totalPages As Integer
    Dim _templateRowIndex As Integer
    Dim _questionCount As Integer
    Dim _currentQuestion As Integer
    Dim _imageRowIndex As Integer
    Dim _evaluatedCount As Integer
    Dim _remainingCount As Integer
    Dim _skippedCount As Integer
    Dim _sectionCount As Integer
    Dim _currentSection As Integer
    ''' <summary>
    ''' The running total is a Double, while the obtained and available marks below are Integer.
    ''' Assigning a fractional Double to an Integer uses round-half-to-even, so 2.5 becomes 2 and
    ''' 3.5 becomes 4.
    ''' </summary>
    Dim _totalMark As Double
    Dim _summaryLayoutPanel As TableLayoutPanel
    ''' <summary>
    ''' Any Double assigned here is rounded as described for the total, so fractional marks are not
    ''' kept in this field.
    ''' </summary>
    Dim _marksObtained As Integer
    Dim _marksAvailable As Integer
    Dim _treeRowIndex As Integer
    Dim _elapsedMinutes As Integer
    Dim _elapsedSeconds2 As Integer
    Dim _scrollStep As Integer
    Dim _pageImage As Image
    Dim ValuationDate As Date
    Dim TotalPageCount As Integer
    Dim _layoutOffset As Integer
    ''' <summary>
    ''' Kept as Double so a maximum mark such as 7.5 keeps its fraction, unlike the Integer mark
    ''' fields.
    ''' </summary>
    Dim _questionMaxMark As Double
    Dim _rowIndex As Integer
    Dim _gridLayoutPanel As TableLayoutPanel
    Dim _sectionList As ArrayList
    Dim _sectionIndex As Integer
    Dim _pageIndex As Integer
    Dim _hasData As Boolean
    Dim _dialogResult As Integer
    Dim _valuation2 As Valuation
    Dim _selectedIndex As Integer
    Dim _answerLayoutPanel As TableLayoutPanel
    Dim _markLayoutPanel As TableLayoutPanel
    ''' <summary>
    ''' Shared path and status strings are stored once per application, not per form, so every
    ''' instance sees the last value written.
    ''' </summary>
    Private Shared _questionFileType As String
    Private Shared _reportFolder As String
    Dim _lastClickedSender As Object
    Dim _lastItem As Object
    ''' <summary>
    ''' A Bitmap owns a GDI handle, so an instance stored here should be disposed before the field
    ''' is replaced, or the handle stays allocated until finalization.
    ''' </summary>
    Dim _annotationBitmap As Bitmap
    Dim _pictureBox As System.Windows.Forms.PictureBox
    Dim _headerLayoutPanel As TableLayoutPanel
    Dim _footerLayoutPanel As TableLayoutPanel
    Private Shared _imageFolder As String
    Private Shared _allocationStatus As String

    Dim _progressForm As frmProgress

    Dim ZipPath As String
    Dim AnnotationControl As Annotation.Annotation_V_7
    Dim _annotationText As String
    Dim _annotationCount As Integer
    Dim _annotationIndex As Integer
    Dim _annotationType As String
    Dim _valuationDataSet As DataSet
    Dim AnnotationTable As DataTable
    Dim _annotationColumn As DataColumn
    Dim _fileTable As DataTable
    Dim _layoutMode As String
    Dim _canAccept As Boolean
    Dim _isDrawing As Boolean
    Dim IsIncomplete As Boolean
    Dim _annotationTable As DataTable
    Dim _selectedKey As String
    Dim _selectionColumn As DataColumn
    Dim _currentPage As Integer
    Public outfile As String
    Dim _isAnnotationMode As Boolean
    Dim _isClosing As Boolean
    Dim _isLocked As Boolean
    Dim _annotationState As Object
    Dim _pointerCursor As Cursor
    Dim _scrollOffset As Integer
    Dim _questionFilePath As String
    ''' <summary>
    ''' A non-generic Stack, like the ArrayLists here, returns Object from Pop and Peek, so callers
    ''' cast each item back to its real type.
    ''' </summary>
    Dim _navigationStack As Stack
    Dim _studentName As String
    Dim _studentId As String
    Dim _examName As String
    Dim _signatureHandler As Annotation.Annotation_V_7
    Dim _maskTable As DataTable
    Dim _signatureColumn As DataColumn
    Dim _maskRow As DataRow
    Dim _maskTable2 As DataTable
    Dim _maskColumn As DataColumn
    Dim _maskRow2 As DataRow
    Dim _cipher As IEEncryptDecryptLibrary.clsCmnIEEncryptDecrypt
    Dim _exportDataSet As DataSet
    Dim _filterList As ArrayList
    Public dtFiltered As DataTable
    Dim _resultList As ArrayList
    Dim _filteredDataSet As DataSet
    ''' <summary>
    ''' Public Shared counters and totals from here down can be read and changed by any code without
    ''' an instance, and they keep their values after the form closes unless something resets them.
    ''' </summary>
    Public Shared TotalRecordsToBeFiltered1 As Integer
    Dim _categoryOneCount As Integer
    Dim _categoryTwoCount As Integer
    Dim _categoryThreeCount As Integer
    Dim _categoryFourCount As Integer
    Dim _categoryFiveCount As Integer
    Dim _totalCount As Integer
    Dim _answerTable2 As DataTable
    Public Shared MarksQuestionReport As String
    Public Shared totalquestions As String
    Public Shared parentsection As String
    Public Shared superparent As String
    Dim _filteredRows() As DataRow
    Dim _selectedRows() As DataRow
    Dim _rowCursor As Integer
    Dim _sectionStack As Stack
    Dim _pendingSections As ArrayList
    Dim _pendingMarks As Double
    ''' <summary>
    ''' A Shared Double running total; it persists across instances, so a new session starts from
    ''' whatever value the last one left unless it is cleared.
    ''' </summary>
    Public Shared totalmarks As Double
    Public Shared totaltobeattempted As Integer
    Dim _attemptedList As ArrayList
    Dim _skippedList As ArrayList
    Public Shared grandfilteredmarks As Double
    Dim _markList As ArrayList
    Dim _parentPage As FrmDVSParentPage
    Dim _annotationList As ArrayList
    Dim _pageCounter As Integer
    Dim _sectionCounter As Integer
    Dim _historyList As ArrayList
    Dim _lastMousePosition As Point

    ''' <summary>
    ''' The runtime supplies the body of this P/Invoke declaration, so the empty function is
    ''' expected. The call loads a cursor from a file and returns its handle, and a zero handle
    ''' means the load failed. A non-zero handle can be wrapped in a Windows Forms Cursor.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="LoadCursorFromFile")> _
    Public Shared Function LoadCursorFromFile(ByVal filename As String) As IntPtr
    End Function

    ''' <summary>
    ''' Called on the UI thread for each message taken from the thread's queue, before it is
    ''' dispatched. Messages sent directly to a window bypass the queue and never reach this method.
    ''' The message is ByRef, but this implementation does not change it.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' Any listed message resets the idle counter; the filter only watches and never consumes input.
        Select Case m.Msg
            ' Example: a mouse move arrives with Msg = &H200, matches this Case, and sets the
            ' counter to 0. A left-button release (&H202) matches no listed code, so the counter
            ' keeps its value.
            Case _mouseMoveMessage, _keyDownMessage, _leftButtonDownMessage, _rightButtonDownMessage, _middleButtonDownMessage, _xButtonDownMessage, _mouseWheelMessage
                ' The counter is a shared member outside the form, so input in any window pumped
                ' by this thread's message loop resets it, not only input inside this form.
                App.Resources.NetworkStatus.intEventcount = 0
        End Select
        ' Returning False lets normal dispatch continue, so every control still receives the
        ' input.
        Return False
    End Function
End Class
