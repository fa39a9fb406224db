' Lets a user pick an exam and then a course, lays out a clickable grid of question numbers with
' their maximum marks, shows the chosen question's text and image, and opens the question paper
' and answer key files. Control flows from loadexam on form load, to loadcourses when the exam
' changes, to getexamid and loadmarkdetails when the course changes, then to OnQuestionClicked,
' ShowQuestion and BuildQuestionPanel when a question link is clicked. All queries share one
' SqlCommand, one SqlDataAdapter, one DataSet and objValuation's connection, so each method resets
' parameters, timeout, command type and text before running and closes the connection in its
' Finally block. The exam id is kept in the Shared field strexamid, which getexamid sets and the
' later mark, image and file queries read. Downloaded images and files are cached in folders under
' the application base directory and fetched from the database only when the cached file is
' missing.
Imports System.Drawing
Imports System.Data.SqlClient

''' <summary>
''' Implements IMessageFilter so keyboard and mouse input can reset an activity counter; the filter
''' only runs after an instance is registered with Application.AddMessageFilter.
''' </summary>
Public Class frmViewQuestionDetails
    Implements System.Windows.Forms.IMessageFilter

    ''' <summary>
    ''' Standard Windows message codes for key-down, mouse-move, button-down and wheel input, which
    ''' PreFilterMessage treats as user activity.
    ''' </summary>
    Const WM_KEYDOWN As Integer = &H100
    Const WM_MOUSEMOVE As Integer = &H200
    Const WM_LBUTTONDOWN As Integer = &H201
    Const WM_RBUTTONDOWN As Integer = &H204
    Const WM_MBUTTONDOWN As Integer = &H207
    Const WM_XBUTTONDOWN As Integer = &H20B
    Const WM_MOUSEWHEEL As Integer = &H20A
    Private ReadOnly Log4Net As log4net.ILog = Global.log4net.LogManager.GetLogger("frmViewQuestionDetails")
    ''' <summary>
    ''' One command object is reused by every query in the form, so a method must clear its
    ''' parameters and set its own text and type first, and two queries must never run at the same
    ''' time.
    ''' </summary>
    Dim ReadOnlyCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
    Dim DataAdapter As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Holds the named tables getexamsname, getcourselist, getmarks and iEncrypt, which are
    ''' refilled on each load; the combo boxes stay bound to the same table objects.
    ''' </summary>
    Dim ds As DataSet = New DataSet
    Dim generateQno As New QuestionNumber
    Dim objValuation As New Valuation
    Dim userid As String = Frmlogin.authorid
    ''' <summary>
    ''' Used as the loop counter in loadmarkdetails.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Grid position for the next link in loadmarkdetails: noderow is the column for the link,
    ''' nodecolumn the column for its max-marks label, ColIndex is set to 2 there, and intnode is
    ''' the grid row.
    ''' </summary>
    Private noderow As Integer
    Private nodecolumn As Integer
    Private ColIndex As Integer
    Private intnode As Integer
    Dim StrAry As String()
    ''' <summary>
    ''' Holds at most the last clicked question link, so its visited colour can be cleared when
    ''' another link is clicked.
    ''' </summary>
    Dim visitedLinks As Stack = New Stack
    Dim objQuestionNumber As New QuestionNumber
    Dim TableDisplay As TableLayoutPanel = New TableLayoutPanel
    ''' <summary>
    ''' Shared across all instances of the form, so the exam id chosen in one instance is what every
    ''' instance uses for its queries.
    ''' </summary>
    Shared strexamid As String
    ''' <summary>
    ''' Replaced by BuildQuestionPanel each time it succeeds; if a build fails, the last panel that
    ''' was built is the one ShowQuestion adds again.
    ''' </summary>
    Dim pnlques As TableLayoutPanel = New TableLayoutPanel
    Dim objdatareader As SqlClient.SqlDataReader
    Dim objparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim bcp As SqlClient.SqlBulkCopy
    Dim dt As DataTable = New DataTable
    ''' <summary>
    ''' The writer and stream are reused by all three download methods; each download makes new
    ''' instances for every row it reads.
    ''' </summary>
    Dim objwriter As System.IO.BinaryWriter
    Dim outstream As IO.FileStream
    Dim outstreamarr() As IO.FileStream
    Private ImageAsBYTEs As Byte()
    Dim strpath As String
    ''' <summary>
    ''' Set only by getmaximunmarks and read by lbZoomIn_LinkClicked, so the zoom dialog receives
    ''' the values from the most recent getmaximunmarks call.
    ''' </summary>
    Private strQuestionNumbers As String
    Private stranswernumber As String
    Private strquestionvalue As String
    Dim strQuestionpath As String
    Dim strCourseName As String
    Dim questionpapername As String
    Dim basepath As String
    Public outfile As String
    Dim strEncrypt As String
    Dim strQuestionPdfPath As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Returning False lets every message continue to its control, so the filter only observes
    ''' input and never consumes it.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_MOUSEMOVE, WM_KEYDOWN, _
                    WM_LBUTTONDOWN, WM_RBUTTONDOWN, _
                    WM_MBUTTONDOWN, WM_XBUTTONDOWN, WM_MOUSEWHEEL
                ' Any key press, mouse move, button press or wheel turn counts as activity and
                ' sets the shared counter back to zero.
                App.Resources.NetworkStatus.intEventcount = 0
        End Select
        Return False
    End Function
    Private Sub frmViewQuestionDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadexam()
    End Sub
    Private Sub cbExams_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExams.SelectedIndexChanged
        ' Index 0 counts as no selection, whether it is the --Select-- placeholder or the first
        ' bound row, and clears the course list and every question display.
        If cbExams.SelectedIndex > 0 Then
            loadcourses()
        Else

            ' The DataSource must be cleared before Items can be changed, because Items cannot be
            ' modified while the combo box is data-bound.
            ddlCourses.DataSource = Nothing
            ddlCourses.Items.Clear()
            ddlCourses.Items.Add("--Select--")
            PBmarkdetails.Controls.Clear()
            TableDisplay.Controls.Clear()
            PBDisplay.Controls.Clear()
            lblqno.Text = ""
            lbZoomIn.Visible = False
            PBmarkdetails.Visible = False
            pnlQuestionDetails.Visible = False
            pnlAKQ.Visible = False
        End If
    End Sub

    Private Sub ddlCourses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlCourses.SelectedIndexChanged
        If ddlCourses.SelectedIndex > 0 Then
            ' getexamid stores its result in the Shared strexamid; a missing id gives Nothing,
            ' which compares equal to "" in Visual Basic, so the mark grid is not loaded.
            getexamid(ddlCourses.SelectedValue.ToString)
            If Not strexamid = "" Then
                PBmarkdetails.Controls.Clear()
                PBDisplay.Controls.Clear()
                lblqno.Text = ""
                lbZoomIn.Visible = True
                PBmarkdetails.Visible = True
                pnlAKQ.Visible = True
                loadmarkdetails(strexamid)
            End If
        Else
            PBmarkdetails.Controls.Clear()
            TableDisplay.Controls.Clear()
            PBDisplay.Controls.Clear()
            lblqno.Text = ""
            lbZoomIn.Visible = False
            PBmarkdetails.Visible = False
            pnlQuestionDetails.Visible = False
            pnlAKQ.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the exam combo from a stored procedure, binding the Examsname column as the display
    ''' text and the Id column as the value that loadcourses sends.
    ''' </summary>
    Private Sub loadexam()
        Try
            objValuation.OpenConnection()
            ReadOnlyCommand.Parameters.Clear()
            ReadOnlyCommand.CommandTimeout = 300
            ReadOnlyCommand.CommandType = CommandType.StoredProcedure
            ReadOnlyCommand.CommandText = "Sp_usp_D_General_ExamNameidget"
            DataAdapter.SelectCommand = ReadOnlyCommand
            ReadOnlyCommand.Connection = objValuation.sqlcon
            ' Fill appends to a table that already exists, so the old rows are cleared first to
            ' keep a reload from doubling the list.
            If ds.Tables.Contains("getexamsname") Then
                ds.Tables("getexamsname").Clear()
            End If
            DataAdapter.Fill(ds, "getexamsname")
            If ds.Tables("getexamsname").Rows.Count <> 0 Then
                cbExams.DataSource = ds.Tables("getexamsname")
                cbExams.DisplayMember = "Examsname"
                cbExams.ValueMember = "Id"
            Else
                cbExams.DataSource = Nothing
                cbExams.Items.Clear()
                cbExams.Items.Add("--Select--")
            End If
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in loading exams : " & ex.Message)
        Finally
            ' The connection is closed only if it is still open, which covers both the normal path
            ' and an exception thrown part-way through.
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the courses for the selected exam into ddlCourses, with Courseid as the value that
    ''' getexamid later receives.
    ''' </summary>
    Private Sub loadcourses()
        Try
            ' Opens through OpenWriterConnection but is closed through CloseConnection in the
            ' Finally block, like the other methods here.
            objValuation.OpenWriterConnection()
            ReadOnlyCommand.Parameters.Clear()
            ReadOnlyCommand.CommandTimeout = 300
            ReadOnlyCommand.CommandType = CommandType.StoredProcedure
            ReadOnlyCommand.CommandText = "Sp_usp_D_General_Subjectlist"
            ReadOnlyCommand.Parameters.AddWithValue("@Examid", cbExams.SelectedValue.ToString.Trim)
            DataAdapter.SelectCommand = ReadOnlyCommand
            ReadOnlyCommand.Connection = objValuation.sqlcon
            If ds.Tables.Contains("getcourselist") Then
                ds.Tables("getcourselist").Clear()
            End If
            DataAdapter.Fill(ds, "getcourselist")
            If ds.Tables("getcourselist").Rows.Count <> 0 Then
                ddlCourses.DataSource = ds.Tables("getcourselist")
                ddlCourses.DisplayMember = "Coursename"
                ddlCourses.ValueMember = "Courseid"
            Else
                ddlCourses.DataSource = Nothing
                ddlCourses.Items.Clear()
                ddlCourses.Items.Add("--Select--")
            End If
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in load courses: " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the exam id for a course with ExecuteScalar and stores it in the Shared strexamid
    ''' as well as returning it; on an exception the field keeps its earlier value and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function getexamid(ByVal strcourseid As String) As String
        Try
            objValuation.OpenWriterConnection()
            ReadOnlyCommand.Parameters.Clear()
            ReadOnlyCommand.CommandTimeout = 300
            ReadOnlyCommand.CommandType = CommandType.StoredProcedure
            ReadOnlyCommand.CommandText = "Sp_usp_Tran_ValuationMarkDetailsid"
            ReadOnlyCommand.Parameters.AddWithValue("@Subjectid", strcourseid)
            DataAdapter.SelectCommand = ReadOnlyCommand
            ReadOnlyCommand.Connection = objValuation.sqlcon
            ' A DBNull result cannot be converted to String and throws, so that case goes to the
            ' Catch block.
            strexamid = ReadOnlyCommand.ExecuteScalar
            objValuation.sqlcon.Close()
            Return strexamid

        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in getexamid() function : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads the mark rows for an exam, adjusts some question labels in place, and lays out one
    ''' link and one max-marks label for each row in a grid six questions wide.
    ''' </summary>
    Private Sub loadmarkdetails(ByVal strrexamid As String)
        Try

            PBmarkdetails.Enabled = True
            ' Grid row and column state is reset at the start of each load, so every load begins
            ' in the top-left cell.
            intnode = 0

            PBmarkdetails.Height = PBmarkdetails.Height

            PBmarkdetails.Controls.Clear()
            TableDisplay.Controls.Clear()
            objValuation.OpenConnection()
            ReadOnlyCommand.Parameters.Clear()
            ReadOnlyCommand.CommandTimeout = 300
            ReadOnlyCommand.CommandType = CommandType.StoredProcedure
            ReadOnlyCommand.CommandText = "Sp_usp_Tran_ValuationMarkDetailsGet"
            ReadOnlyCommand.Parameters.AddWithValue("@intId", strrexamid)
            DataAdapter.SelectCommand = ReadOnlyCommand
            ReadOnlyCommand.Connection = objValuation.sqlcon
            If ds.Tables.Contains("getmarks") Then
                ds.Tables("getmarks").Clear()
            End If
            DataAdapter.Fill(ds, "getmarks")
            Dim dtgetmarks As DataTable = ds.Tables("getmarks")
            ' Making column 1 the primary key lets LoadDataRow below find and overwrite the
            ' existing row with the same key instead of adding a new one.
            Dim primarykeys(0) As DataColumn
            primarykeys(0) = dtgetmarks.Columns(1)
            dtgetmarks.PrimaryKey = primarykeys
            For k As Integer = 0 To dtgetmarks.Rows.Count - 1

                Dim foundRows() As DataRow
                ' Finds every row whose strQIDNum equals column 2 of row k; the number of matches
                ' decides which relabelling rule applies.
                foundRows = dtgetmarks.Select("strQIDNum = '" & dtgetmarks.Rows(k).ItemArray(2).ToString().Trim() & "'")
                ' With a single match whose column 0 contains a dot, the last character of column
                ' 0 is dropped, so "2.5" becomes "2."; the other seven columns are copied
                ' unchanged.
                If foundRows.Length() = 1 Then
                    If foundRows(0).ItemArray(0).ToString.Contains(".") Then
                        Dim values As String()
                        values = New String(7) {}

                        values(0) = foundRows(0).ItemArray(0).ToString.Trim.Remove(foundRows(0).ItemArray(0).ToString.Trim.Length - 1, 1)
                        values(1) = foundRows(0).ItemArray(1)
                        values(2) = foundRows(0).ItemArray(2)
                        values(3) = foundRows(0).ItemArray(3)
                        values(4) = foundRows(0).ItemArray(4)
                        values(5) = foundRows(0).ItemArray(5)
                        values(6) = foundRows(0).ItemArray(6)
                        values(7) = foundRows(0).ItemArray(7)
                        ' The key in values(1) equals the found row's key, so this call updates
                        ' that row in place; passing True with AcceptChanges leaves the table with
                        ' no pending changes.
                        dtgetmarks.LoadDataRow(values, True)
                        dtgetmarks.AcceptChanges()
                    End If
                ElseIf foundRows.Length() = 2 Then

                        ' With two matches, column 0 of the first match is cut to its first three
                        ' characters, so "10(a)" becomes "10("; a value shorter than three
                        ' characters throws and ends the whole load in the Catch block.
                        If foundRows(0).ItemArray(0).ToString.Contains("(") Then
                            Dim values As String()
                            values = New String(4) {}
                            values(0) = foundRows(0).ItemArray(0).ToString.Trim.Substring(0, 3)
                            values(1) = foundRows(0).ItemArray(1)
                            values(2) = foundRows(0).ItemArray(2)
                            values(3) = foundRows(0).ItemArray(3)
                            values(4) = foundRows(0).ItemArray(4)
                            dtgetmarks.LoadDataRow(values, True)
                            dtgetmarks.AcceptChanges()
                        End If

                End If


            Next
            If dtgetmarks.Rows.Count > 10 Then
                Me.TableDisplay.ColumnCount = 20
            Else
                Me.TableDisplay.ColumnCount = 20
            End If
            ' Six questions fill one grid row; the division is floating-point and rounds to the
            ' nearest even integer, so 14 rows give 2.33 + 1 = 3 grid rows and 27 rows give 5.5,
            ' which becomes 6.
            Me.TableDisplay.RowCount = (dtgetmarks.Rows.Count / 6) + 1
            Me.TableDisplay.Width = PBmarkdetails.Width - 20
            Me.noderow = 0
            Me.nodecolumn = 1
            Me.ColIndex = 2
            Dim TT As New ToolTip
            TT.Active = True
            Dim indexcount As Integer = 0
            ' Starting at 1 means row 0 of the table gets no link; the shared field i is the
            ' counter.
            For i = 1 To dtgetmarks.Rows.Count - 1
                Dim lnkQuestion As New System.Windows.Forms.LinkLabel
                Dim labelmax As New System.Windows.Forms.Label
                Dim textp As New Panel
                textp.Width = 1
                textp.Height = 21
                textp.BackColor = Color.White
                textp.BorderStyle = BorderStyle.None
                ' Tag holds column 0 and Name holds the strQIDNum value, and OnQuestionClicked
                ' reads both to find the question.
                lnkQuestion.Tag = dtgetmarks.Rows(i).ItemArray(0).ToString.Trim
                lnkQuestion.Text = dtgetmarks.Rows(i).ItemArray(7).ToString.Trim
                lnkQuestion.TextAlign = ContentAlignment.MiddleCenter
                lnkQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                lnkQuestion.Name = dtgetmarks.Rows(i)("strQIDNum").ToString.Trim
                TT.SetToolTip(lnkQuestion, "Click here to display the question")
                AddHandler lnkQuestion.Click, AddressOf OnQuestionClicked

                lnkQuestion.Width = 55

                lnkQuestion.TabIndex = 0

                ' strQIDNum goes in as the first argument, which getmaximunmarks splits on "@",
                ' and strclsqvalue goes in as the second; this runs one database query per
                ' question while the grid is built.
                labelmax.Text = "Max:" & getmaximunmarks(dtgetmarks.Rows(i)("strQIDNum").ToString.Trim, dtgetmarks.Rows(i)("strclsqvalue").ToString.Trim).ToString
                labelmax.TextAlign = ContentAlignment.MiddleLeft
                labelmax.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                labelmax.Width = 55
                labelmax.ForeColor = Color.Red

                ' After six questions the row advances and the columns go back to 0 and 1.
                If indexcount = 6 Then
                    indexcount = 0
                    Me.intnode = Me.intnode + 1
                    Me.noderow = 0
                    Me.nodecolumn = 1
                End If

                ' Controls.Add takes the column first and then the row, so links go in columns 0,
                ' 3, 6, 9, 12 and 15 and labels in columns 1, 4, 7, 10, 13 and 16, leaving every
                ' third column empty as a gap.
                TableDisplay.Controls.Add(lnkQuestion, noderow, intnode)

                TableDisplay.Controls.Add(labelmax, nodecolumn, intnode)
                noderow = noderow + 3
                nodecolumn = noderow + 1
                indexcount = indexcount + 1
            Next
            TableDisplay.Height = TableDisplay.Height + 700
            ' The grid is added to the scrolling panel only after it is fully built; the DataSet
            ' tables stay filled for later reloads.
            PBmarkdetails.Controls.Add(TableDisplay)
            PBmarkdetails.AutoScroll = True
            PBmarkdetails.HorizontalScroll.Enabled = True
            PBmarkdetails.VerticalScroll.Enabled = True
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in loading markdetails : " & ex.Message)
        Finally

            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Handles a click on a question link: it marks the link as visited, splits its Name on "@"
    ''' into three parts and passes them to ShowQuestion.
    ''' </summary>
    Protected Sub OnQuestionClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strqnumber As String
        Dim strquestionno As String
        Try
            lbZoomIn.Visible = True
            pnlQuestionDetails.Visible = True

            'highlight Start
            If visitedLinks.Count <> 0 Then
                ' Only the previous link is popped and reset, so the stack never holds more than
                ' one link and only the latest link shows as visited.
                With visitedLinks.Pop
                    .LinkVisited = False
                End With
            End If
            visitedLinks.Push(sender)
            ' sender is typed as Object, so LinkVisited, Name, Tag and Text are reached through
            ' late binding on the LinkLabel.
            With sender
                .LinkVisited = True
            End With
            'highlight End

            strCourseName = sender.Name
            questionpapername = sender.Tag
            ' Name has the form part0@part1@part2; part 2 is the question type, and a Name with
            ' fewer than three parts throws and is logged.
            StrAry = sender.Name.Split("@")
            strquestionno = objQuestionNumber.getquestionnumber(sender.Tag, StrAry(2).Trim)
            strqnumber = ":"
            Me.lblqno.Text = sender.Text + " Q.No : "
            ' The parts are reordered here: part 1 becomes pid, part 0 becomes imgid and part 2
            ' becomes the type.
            Me.ShowQuestion(StrAry(1).Trim, StrAry(0).Trim, StrAry(2).Trim, strquestionno, strqnumber)
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception while loading question number : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With no declared return type this returns an Object holding an Integer, which
    ''' loadmarkdetails turns into text after "Max:".
    ''' </summary>
    Public Function getmaximunmarks(ByVal strqvalue As String, ByVal strqnum As String)
        Dim intmaxmarks As Integer
        Try
            ' This overwrites the StrAry field that OnQuestionClicked also uses, and sets the
            ' three fields that the zoom dialog later reads.
            Me.StrAry = strqvalue.Split("@")
            intmaxmarks = 0
            Me.strQuestionNumbers = StrAry(1).Trim
            Me.stranswernumber = StrAry(0).Trim
            Me.strquestionvalue = StrAry(2).Trim
            ' MCQ and Objective Type questions also send a question number built by
            ' QuestionNumber.getquestionnumber; the other types use a stored procedure without it,
            ' and strQuestionpath is left unchanged.
            If Me.strquestionvalue = "MCQ" Or Me.strquestionvalue = "Objective Type" Then
                Me.strQuestionpath = objQuestionNumber.getquestionnumber(strqnum, StrAry(2).Trim)
                objValuation.OpenConnection()
                ReadOnlyCommand.Parameters.Clear()
                ReadOnlyCommand.CommandTimeout = 300
                ReadOnlyCommand.CommandType = CommandType.StoredProcedure
                ReadOnlyCommand.CommandText = "Sp_usp_D_General_Valuationmaxmarks"
                ReadOnlyCommand.Parameters.AddWithValue("@imageid", frmViewQuestionDetails.strexamid)
                ReadOnlyCommand.Parameters.AddWithValue("@images", StrAry(1).Trim)
                ReadOnlyCommand.Parameters.AddWithValue("@imagesid", StrAry(0).Trim)
                ReadOnlyCommand.Parameters.AddWithValue("@questionNumber", Me.strQuestionpath)
                DataAdapter.SelectCommand = ReadOnlyCommand
                ReadOnlyCommand.Connection = objValuation.sqlcon
                Log4Net.Info(Frmlogin.authorid & " Executing SP to get valmax marks.")
                ' No row gives Nothing, which converts to 0; a DBNull value throws, and the
                ' function then returns 0.
                intmaxmarks = ReadOnlyCommand.ExecuteScalar()
                Log4Net.Info(Frmlogin.authorid & " SP to get valmax marks executed successfully.")

            Else
                objValuation.OpenConnection()
                ReadOnlyCommand.Parameters.Clear()
                ReadOnlyCommand.CommandTimeout = 300
                ReadOnlyCommand.CommandType = CommandType.StoredProcedure
                ReadOnlyCommand.CommandText = "Sp_usp_D_General_Valuationmaxmarksnum"
                ReadOnlyCommand.Parameters.AddWithValue("@imageid", frmViewQuestionDetails.strexamid)
                ReadOnlyCommand.Parameters.AddWithValue("@images", StrAry(1).Trim)
                ReadOnlyCommand.Parameters.AddWithValue("@imagesid", StrAry(0).Trim)
                DataAdapter.SelectCommand = ReadOnlyCommand
                ReadOnlyCommand.Connection = objValuation.sqlcon
                Log4Net.Info(Frmlogin.authorid & " Executing SP to get marks.")
                ' The result converts to Integer in the same way as in the MCQ branch above.
                intmaxmarks = ReadOnlyCommand.ExecuteScalar()
                Log4Net.Info(Frmlogin.authorid & " SP to get marks executed successfully.")

            End If
            Return intmaxmarks
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception while fetching marks : " & ex.Message)
            ' After an exception the value returned is whatever intmaxmarks held, which is 0 if
            ' the query never completed.
            Return intmaxmarks
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Clears the display panel and, for the types it recognises, builds and shows the question
    ''' panel; True or False, FOUR Cards, Fill in the blank and Short Descriptive types leave the
    ''' panel empty.
    ''' </summary>
    Protected Sub ShowQuestion(ByVal pid As String, ByVal imgid As String, ByVal strvalue As String, ByVal strqusetionid As String, ByVal strqnumber As String)
        Dim imagepath As String
        Try
            objValuation.OpenConnection()
            ReadOnlyCommand.Parameters.Clear()
            ReadOnlyCommand.CommandTimeout = 300
            ReadOnlyCommand.CommandType = CommandType.StoredProcedure
            ReadOnlyCommand.CommandText = "Sp_usp_D_General_ImagedetailsGet"
            ReadOnlyCommand.Parameters.AddWithValue("@imageid", strexamid)
            ReadOnlyCommand.Parameters.AddWithValue("@images", pid)
            ReadOnlyCommand.Parameters.AddWithValue("@Valuationid", imgid)
            DataAdapter.SelectCommand = ReadOnlyCommand
            ReadOnlyCommand.Connection = objValuation.sqlcon
            imagepath = ReadOnlyCommand.ExecuteScalar
            ' Clearing first means a question type with no branch below ends up with an empty
            ' display, and lbZoomIn then shows its message.
            Me.PBDisplay.Controls.Clear()
            If strvalue = "MCQ" Or strvalue = "Objective Type" Then
                BuildQuestionPanel(imgid, strqusetionid, strqnumber, strvalue)
                PBDisplay.Controls.Add(pnlques)
            ElseIf strvalue = "True or False" Or strvalue = "FOUR Cards Type" Then
            ElseIf strvalue = "Descriptive Type" Or strvalue = "PassageOrFigureOrText Type" Then
                ' Descriptive and passage types pass an empty question id, so BuildQuestionPanel
                ' runs the answer-details procedure for them.
                BuildQuestionPanel(imgid, "", strqnumber, strvalue)
                PBDisplay.Controls.Add(pnlques)
            ElseIf strvalue = "Fill in the blank Type" Then
            ElseIf strvalue = "Short Descriptive Type" Then
            End If
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in display question details : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Picks a stored procedure from the question type and whether a question id is given, fills a
    ''' new DataSet, and builds either a text-only panel or a text-and-image panel into pnlques.
    ''' </summary>
    Protected Sub BuildQuestionPanel(ByVal strimgid As String, ByVal strqusetionid As String, ByVal strqnumber As String, ByVal strvalue As String)
        Dim pbAnswer As System.Windows.Forms.PictureBox
        Dim rtbQuestion As System.Windows.Forms.RichTextBox
        Dim tlpQuestion As System.Windows.Forms.TableLayoutPanel
        Dim Img As Image
        Try
            objValuation.OpenConnection()
            ReadOnlyCommand.Parameters.Clear()
            ReadOnlyCommand.CommandTimeout = 300
            ReadOnlyCommand.CommandType = CommandType.StoredProcedure
            If strvalue = "MCQ" Or strvalue = "Objective Type" Then
                If strqusetionid <> "" Then
                    ReadOnlyCommand.CommandText = "Sp_usp_D_General_ValuationQuestionDetailsGet"
                    ReadOnlyCommand.Parameters.AddWithValue("@Valuationid", strimgid)
                    ReadOnlyCommand.Parameters.AddWithValue("@questionNumber", strqusetionid)
                Else
                    ReadOnlyCommand.CommandText = "Sp_usp_D_General_ValuationQuestionDetailsGet1"
                    ReadOnlyCommand.Parameters.AddWithValue("@Valuationid", strimgid)
                End If
            ElseIf strvalue = "Descriptive Type" Or strvalue = "PassageOrFigureOrText Type" Then
                ReadOnlyCommand.CommandText = "Sp_usp_D_General_AnswerDetailsGet"
                ReadOnlyCommand.Parameters.AddWithValue("@Valuationid", strimgid)
            End If
            DataAdapter.SelectCommand = ReadOnlyCommand
            ReadOnlyCommand.Connection = objValuation.sqlcon
            ' Closing here does not stop the Fill below, because SqlDataAdapter.Fill opens a
            ' closed connection itself and closes it again afterwards.
            objValuation.CloseConnection()
            Dim dsQuestion As DataSet = New DataSet
            If ds.Tables.Contains("Question") Then
                dsQuestion.Tables("Question").Clear()
            End If
            ' When the procedure returns several result sets, Fill names them Question, Question1
            ' and so on, and Question1 holds the image id used further down.
            DataAdapter.Fill(dsQuestion, "Question")

            ' A single result set gives a text-only panel; in both cases the text is column 2 of
            ' the first row, so an empty first table throws and is logged.
            If dsQuestion.Tables.Count = 1 Then
                rtbQuestion = New System.Windows.Forms.RichTextBox
                rtbQuestion.Text = strqnumber & ":" & dsQuestion.Tables("Question").Rows(0).ItemArray(2).ToString.Trim
                rtbQuestion.BorderStyle = BorderStyle.None
                rtbQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                If dsQuestion.Tables("Question").Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    rtbQuestion.Height = 40
                Else
                    ' Up to 70 characters the height is 40; beyond that it is length/10 × 40 −
                    ' 100, so 120 characters give 12 × 40 − 100 = 380.
                    rtbQuestion.Height = Math.Round(dsQuestion.Tables("Question").Rows(0).ItemArray(2).ToString.Trim.Length / 10, 2) * 40 - 100
                End If

                rtbQuestion.Width = 370
                rtbQuestion.ReadOnly = True
                rtbQuestion.IsAccessible = False
                rtbQuestion.BackColor = Color.White

                tlpQuestion = New System.Windows.Forms.TableLayoutPanel
                tlpQuestion.ColumnCount = 1
                tlpQuestion.RowCount = 1
                tlpQuestion.Height = rtbQuestion.Height
                tlpQuestion.Width = 370
                tlpQuestion.Controls.Add(rtbQuestion)
                pnlques = tlpQuestion
            Else
                rtbQuestion = New System.Windows.Forms.RichTextBox
                rtbQuestion.Text = dsQuestion.Tables("Question").Rows(0).ItemArray(2).ToString.Trim
                rtbQuestion.BorderStyle = BorderStyle.None
                rtbQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                If dsQuestion.Tables("Question").Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    rtbQuestion.Height = 40
                Else
                    ' Here the height is length/70 × 40, so 100 characters give 1.43 × 40 = 57.2,
                    ' stored as 57.
                    rtbQuestion.Height = Math.Round(dsQuestion.Tables("Question").Rows(0).ItemArray(2).ToString.Trim.Length / 70, 2) * 40
                End If
                rtbQuestion.Width = 370
                rtbQuestion.ReadOnly = True
                rtbQuestion.IsAccessible = False
                rtbQuestion.BackColor = Color.White
                pbAnswer = New System.Windows.Forms.PictureBox
                ' The image file comes from getQuestionImage, which downloads it if it is not
                ' cached; Image.FromFile keeps that file locked while the image is in use.
                Img = Image.FromFile(getQuestionImage(dsQuestion.Tables("Question1").Rows(0).ItemArray(0).ToString.Trim))
                pbAnswer.Width = Img.Width
                pbAnswer.Height = Img.Height

                pbAnswer.Image = Img
                pbAnswer.Name = "answer"
                tlpQuestion = New System.Windows.Forms.TableLayoutPanel
                tlpQuestion.ColumnCount = 1
                tlpQuestion.RowCount = 2
                ' The table is 50 pixels wider and taller than the image, with horizontal
                ' scrolling for content that still does not fit.
                tlpQuestion.Height = pbAnswer.Height + 50
                tlpQuestion.Width = pbAnswer.Width + 50
                tlpQuestion.AutoScroll = True
                tlpQuestion.HorizontalScroll.Enabled = True
                tlpQuestion.VerticalScroll.Enabled = False
                ' Empty question text puts the image alone in row 0; otherwise the text is in row
                ' 0 and the image in row 1.
                If Not rtbQuestion.Text = "" Then
                    tlpQuestion.Controls.Add(rtbQuestion, 0, 0)
                    tlpQuestion.Controls.Add(pbAnswer, 0, 1)
                ElseIf rtbQuestion.Text = "" Then
                    tlpQuestion.Controls.Add(pbAnswer, 0, 0)
                End If
                pnlques = tlpQuestion
            End If
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in display questionsGet : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the cached JPEG path for an image id, first writing it from the database if the file
    ''' does not exist yet; on an exception it returns Nothing.
    ''' </summary>
    Public Function getQuestionImage(ByVal strimageid As String)
        Dim strImagepath As String
        Try
            ' The cache is QuestionPaperImages\<id>.jpg under the base directory; nothing here
            ' creates that folder, so it must already exist for the file to be written.
            strImagepath = getfolderpathforquestion() + "\" + strimageid + ".jpg"
            If Not System.IO.File.Exists(strImagepath) Then
                objValuation.OpenConnection()
                ReadOnlyCommand.Parameters.Clear()
                ReadOnlyCommand.CommandTimeout = 300
                ReadOnlyCommand.CommandType = CommandType.StoredProcedure
                ReadOnlyCommand.CommandText = "Sp_usp_W_General_ValuationQuestionImageGet"
                ReadOnlyCommand.Parameters.AddWithValue("@qNo", strimageid)
                DataAdapter.SelectCommand = ReadOnlyCommand
                ReadOnlyCommand.Connection = objValuation.sqlcon
                objdatareader = ReadOnlyCommand.ExecuteReader()
                While objdatareader.Read()
                    ' Each row returned is written to the same path from the start of the file.
                    outstream = New IO.FileStream(strImagepath, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                    objwriter = New IO.BinaryWriter(outstream)
                    Dim startIndex As Long = 0
                    Dim retval As Long
                    Dim buffersize As Integer
                    Dim buffer() As Byte
                    ' Calling GetBytes with a Nothing buffer returns the full length of the value,
                    ' which is then used as the chunk size.
                    buffersize = CInt(objdatareader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                    ' ReDim takes the upper bound, so the buffer holds buffersize + 1 bytes, and
                    ' only the first buffersize are written.
                    ReDim buffer(buffersize)
                    retval = objdatareader.GetBytes(0, startIndex, buffer, 0, buffersize)
                    ' For a 5000-byte value the first read returns 5000, which is written; the
                    ' next read at offset 5000 returns 0, the loop ends and the final Write writes
                    ' 0 bytes. An empty value skips the loop and leaves an empty file.
                    While retval = buffersize AndAlso buffersize > 0
                        objwriter.Write(buffer, 0, buffersize)
                        objwriter.Flush()
                        startIndex += buffersize
                        retval = objdatareader.GetBytes(0, startIndex, buffer, 0, buffersize)
                    End While
                    objwriter.Write(buffer, 0, CInt(retval))
                    objwriter.Flush()
                    objwriter.Close()
                End While
                objdatareader.Close()
            End If
            Return strImagepath
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in question image getting : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Function
    ''' <summary>
    ''' BaseDirectory is joined directly to the folder name, relying on its trailing separator.
    ''' </summary>
    Public Function getfolderpathforquestion()
        Dim basepath As String
        basepath = System.AppDomain.CurrentDomain.BaseDirectory
        basepath = basepath & "QuestionPaperImages"
        Return basepath
    End Function
    Private Sub lbZoomIn_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbZoomIn.LinkClicked
        Try
            ' A question must be on display before the zoom dialog opens; the dialog gets the
            ' fields set by getmaximunmarks, the question label text twice, the course and paper
            ' names from the clicked link, the exam id and the selected course value.
            If PBDisplay.Controls.Count > 0 Then
                Dim objqstnui As QuestionUI = New QuestionUI(Me.strQuestionNumbers, Me.stranswernumber, Me.strquestionvalue, strQuestionpath, lblqno.Text, strCourseName, questionpapername, strexamid, lblqno.Text, ddlCourses.SelectedValue)
                objqstnui.ShowDialog()
            Else
                MsgBox("Please select the question to view the image", MsgBoxStyle.OkOnly, "DVS")
            End If
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in zoom in: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the answer key path Images\&lt;examid&gt;dvs, with no dot before dvs, downloading
    ''' the file from the database first if it is not there.
    ''' </summary>
    Public Function getAnswerFile()
        Try
            basepath = System.AppDomain.CurrentDomain.BaseDirectory
            basepath = basepath & "Images"
            ' An existing file is reused without checking it against the database, so a stale
            ' cached copy stays in use until it is deleted.
            If Not System.IO.File.Exists(basepath & "\" & strexamid & "dvs") Then
                objValuation.OpenConnection()
                ReadOnlyCommand.Parameters.Clear()
                ReadOnlyCommand.CommandTimeout = 300
                ReadOnlyCommand.CommandType = CommandType.StoredProcedure
                ReadOnlyCommand.CommandText = "Sp_usp_D_General_ValuationPDFDownload"
                ReadOnlyCommand.Parameters.AddWithValue("@imageid", strexamid)
                DataAdapter.SelectCommand = ReadOnlyCommand
                ReadOnlyCommand.Connection = objValuation.sqlcon
                objdatareader = ReadOnlyCommand.ExecuteReader()
                ' If the reader returns no rows, strpath is not assigned here and keeps whatever
                ' the field held before.
                While objdatareader.Read()
                    strpath = basepath & "\" & strexamid & "dvs"
                    outstream = New IO.FileStream(strpath, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                    objwriter = New IO.BinaryWriter(outstream)
                    Dim startIndex As Long = 0
                    Dim retval As Long
                    Dim buffersize As Integer
                    Dim buffer() As Byte
                    Try
                        buffersize = CInt(objdatareader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                        ReDim buffer(buffersize)
                        retval = objdatareader.GetBytes(0, startIndex, buffer, 0, buffersize)
                        While retval = buffersize AndAlso buffersize > 0
                            objwriter.Write(buffer, 0, buffersize)
                            objwriter.Flush()
                            startIndex = startIndex + buffersize
                            retval = objdatareader.GetBytes(0, startIndex, buffer, 0, buffersize)
                        End While
                        objwriter.Write(buffer, 0, CInt(retval))
                        objwriter.Flush()
                        objwriter.Close()
                    Catch ex As Exception
                        Log4Net.Error(Frmlogin.authorid & " Exception in answer PDF :" & ex.Message)
                        objwriter.Close()
                        ' A failed copy sets the path to Nothing and stops reading; File.Exists
                        ' returns False for Nothing, so the caller shows its not-found message.
                        strpath = Nothing
                        Exit While
                    End Try
                End While
                objdatareader.Close()
                objValuation.CloseConnection()
            Else
                strpath = basepath & "\" & strexamid & "dvs"
            End If
            Return strpath
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in answer PDF : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same cache-or-download pattern as getAnswerFile, for QPDF\&lt;examid&gt;.pdf; errors while
    ''' copying chunks are not logged here.
    ''' </summary>
    Public Function getQuestionFile()
        Try
            basepath = System.AppDomain.CurrentDomain.BaseDirectory
            basepath = basepath & "QPDF"
            If Not System.IO.File.Exists(basepath & "\" & strexamid & ".pdf") Then
                objValuation.OpenConnection()
                ReadOnlyCommand.Parameters.Clear()
                ReadOnlyCommand.CommandTimeout = 300
                ReadOnlyCommand.CommandType = CommandType.StoredProcedure
                ReadOnlyCommand.CommandText = "Sp_usp_W_General_ValuationQuestionImageNewGet"
                ReadOnlyCommand.Parameters.AddWithValue("@imageid", strexamid)
                DataAdapter.SelectCommand = ReadOnlyCommand
                ReadOnlyCommand.Connection = objValuation.sqlcon
                objdatareader = ReadOnlyCommand.ExecuteReader()
                While objdatareader.Read()
                    strQuestionPdfPath = basepath & "\" & strexamid & ".pdf"
                    outstream = New IO.FileStream(strQuestionPdfPath, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                    objwriter = New IO.BinaryWriter(outstream)
                    Dim startIndex As Long = 0
                    Dim retval As Long
                    Dim buffersize As Integer
                    Dim buffer() As Byte
                    Try
                        buffersize = CInt(objdatareader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                        ReDim buffer(buffersize)
                        retval = objdatareader.GetBytes(0, startIndex, buffer, 0, buffersize)
                        While retval = buffersize AndAlso buffersize > 0
                            objwriter.Write(buffer, 0, buffersize)
                            objwriter.Flush()
                            startIndex = startIndex + buffersize
                            retval = objdatareader.GetBytes(0, startIndex, buffer, 0, buffersize)
                        End While
                        objwriter.Write(buffer, 0, CInt(retval))
                        objwriter.Flush()
                        objwriter.Close()
                    Catch ex As Exception
                        objwriter.Close()
                        ' Nothing tells getQuestionpaper that the download failed; the Substring
                        ' call there then throws inside its inner Try.
                        strQuestionPdfPath = Nothing
                        Exit While
                    End Try
                End While
                objdatareader.Close()
            Else
                strQuestionPdfPath = basepath & "\" & strexamid & ".pdf"
            End If
            Return strQuestionPdfPath
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in question PDF : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Gets the cached question file, reads the key and the output type for the exam, and decrypts
    ''' the file to a new path, which it returns; Nothing is returned if any step fails or no key
    ''' row exists.
    ''' </summary>
    Public Function getQuestionpaper() As String

        Dim strApath As String
        Dim strAfinalpath As String
        Dim intindex As Integer
        Dim strQuestionPaper As String

        Try

            ' Makes sure the BundleFiles\Question folder exists before any file work.
            If Not System.IO.Directory.Exists(getfolderpathforvaluation() + "\" + "Question") Then
                System.IO.Directory.CreateDirectory(getfolderpathforvaluation() + "\" + "Question")
            End If
            strAfinalpath = getQuestionFile()
            strApath = strAfinalpath

            Try
                ' Removing the ".pdf" extension gives the base name, so ...\QPDF\123.pdf gives
                ' ...\QPDF\123.
                intindex = strApath.LastIndexOf(".pdf")
                outfile = strAfinalpath.Substring(0, intindex)
                objValuation.OpenConnection()
                ReadOnlyCommand.Parameters.Clear()
                ReadOnlyCommand.CommandTimeout = 300
                ReadOnlyCommand.CommandType = CommandType.Text
                ' A plain text query with a parameter, reading the first token key and encryption
                ' type for the exam.
                ReadOnlyCommand.CommandText = "Select top 1 strTokenKey,strEncryption from mCfg_Qc_Encrypt where strQPID=@strQPID"
                ReadOnlyCommand.Parameters.AddWithValue("@strQPID", strexamid)
                DataAdapter.SelectCommand = ReadOnlyCommand
                ReadOnlyCommand.Connection = objValuation.sqlcon
                If ds.Tables.Contains("iEncrypt") Then
                    ds.Tables("iEncrypt").Clear()
                End If
                DataAdapter.Fill(ds, "iEncrypt")
                If ds.Tables("iEncrypt").Rows.Count <> 0 Then
                    Dim strKey As String = ds.Tables("iEncrypt").Rows(0)(0).ToString.Trim
                    strEncrypt = ds.Tables("iEncrypt").Rows(0)(1).ToString.Trim
                    ' The type chooses the output name: "pdf" gives <base>VF_QPDF.pdf and "dvs"
                    ' gives <base>dvs; DecryptFile gets the cached file, that target path and the
                    ' key, and runs again on every click.
                    If strEncrypt.ToLower = "pdf" Then
                        strQuestionPaper = outfile & "VF_QPDF.pdf"
                        EncDecFIles.CryptoHelp.DecryptFile(strAfinalpath, outfile & "VF_QPDF.pdf", strKey)
                    ElseIf strEncrypt.ToLower = "dvs" Then
                        strQuestionPaper = outfile & "dvs"
                        EncDecFIles.CryptoHelp.DecryptFile(strAfinalpath, outfile & "dvs", strKey)
                    End If
                End If


            Catch ex As Exception

            End Try
            ' Errors inside the inner Try are swallowed without logging, so a failure only shows
            ' up as a Nothing result.
            Return strQuestionPaper
        Catch ex As Exception
            Log4Net.Error(Frmlogin.authorid & " Exception in question paper open : " & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If

        End Try

    End Function
    ''' <summary>
    ''' Base directory plus BundleFiles, used only to make sure the Question subfolder exists.
    ''' </summary>
    Public Function getfolderpathforvaluation()
        Dim basepath As String
        basepath = System.AppDomain.CurrentDomain.BaseDirectory
        basepath = basepath & "BundleFiles"
        Return basepath
    End Function
    ''' <summary>
    ''' Opens the decrypted question paper with the shell's default program, or shows a message when
    ''' no file was produced.
    ''' </summary>
    Private Sub lblQuestionPaper_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblQuestionPaper.LinkClicked
        Dim strQuestionPaper As String
        strQuestionPaper = getQuestionpaper()
        If System.IO.File.Exists(strQuestionPaper) Then
            Process.Start(strQuestionPaper)
        Else
            MsgBox("The Following File Not Found.", MsgBoxStyle.OkOnly, "DVS")
        End If
    End Sub

    ''' <summary>
    ''' Opens the answer key file with the shell's default program; a Nothing path fails File.Exists
    ''' and shows the message.
    ''' </summary>
    Private Sub lblAnswerKey_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAnswerKey.LinkClicked
        Dim strAnswerKey As String = getAnswerFile()
        If System.IO.File.Exists(strAnswerKey) Then
            Process.Start(strAnswerKey)
        Else
            MsgBox("The Following File Not Found.", MsgBoxStyle.OkOnly, "DVS")
        End If
    End Sub

End Class
