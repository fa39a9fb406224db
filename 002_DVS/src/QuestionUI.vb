' Renders one question, or a parent question with its numbered sub-questions, into the PBDisplay
' container. It reads the data from SQL Server stored procedures when online, and from an
' encrypted XML file when Frmlogin.isOffline is set. The Load handler splits senderName into
' question id, section id and flag, then calls ShowQuestion, which refreshes the strQflag field
' and dispatches on the flag to one builder. Each builder assigns a new TableLayoutPanel to the
' shared questionPanel field, and the caller docks and adds that panel right after the call, so
' the builder must run first. All queries reuse the single questionCommand and questionAdapter
' pair on connectionHelper's connection, and images are resolved through getQuestionImage, which
' caches image bytes as files under the application's base directory.
Imports System.Data.SqlClient
Imports System.IO
Imports log4net
Imports CryptoXML
Imports App.Resources

''' <summary>
''' ShowQuestion and every builder share this instance's fields. A second ShowQuestion call on the
''' same instance therefore reuses questionData and overwrites strQflag, questionPanel and
''' imagePath.
''' </summary>
Public Class QuestionUI
    Dim questionConnection As New SqlConnection
    ''' <summary>
    ''' Shared by every method. Before each query the method clears Parameters and resets
    ''' CommandType and CommandText. Without the Clear, the previous query's parameters would be
    ''' sent along with the new ones.
    ''' </summary>
    Dim questionCommand As New SqlCommand
    ''' <summary>
    ''' SelectCommand is pointed at questionCommand before each Fill, so a Fill runs whatever the
    ''' last method put into that shared command.
    ''' </summary>
    Dim questionAdapter As New SqlDataAdapter
    ''' <summary>
    ''' Offline cache. ShowQuestion fills it from the decrypted XML only when the table it needs is
    ''' missing, so ShowQuestion reads the file at most once per instance while that table is
    ''' present.
    ''' </summary>
    Dim questionData As New DataSet
    Dim queryText As String
    Dim imageReader As SqlDataReader
    Dim questionParameter As New SqlParameter
    Dim bulkCopy As SqlBulkCopy
    Dim workTable As New DataTable
    Dim imageWriter As BinaryWriter
    Dim imageStream As FileStream
    Dim imageStreams As FileStream()
    Dim imageBytes As Byte()
    Dim imageName As String
    ''' <summary>
    ''' Each catch block writes Frmlogin.authorid, a fixed StringTable message fragment and the
    ''' exception text through this logger, and then the method ends. Failures therefore show up
    ''' only in the log, not on screen.
    ''' </summary>
    Private ReadOnly logger As ILog = LogManager.GetLogger("QuestionUI")
    Dim bundlePath As String
    Dim valuationHelper As New Valuation
    ''' <summary>
    ''' Supplies the question number in the Load handler and the option letters through getcharacter
    ''' in BuildCharacterGrid.
    ''' </summary>
    Dim numbering As New QuestionNumber
    Dim wordConverter As New Number_to_Word_Conversion.NTWC
    Public strasid As String
    Public strcourseid As String
    Public strcoursename As String
    Public senderName As String
    Public sendertext As String
    Public strflag As String
    Public strQPID As String
    Public strTemplateID As String
    Public strQsectionid As String
    Public strQuestionid As String
    ''' <summary>
    ''' Set by the constructor and overwritten from senderName on Load. ShowQuestion then replaces
    ''' it with the stored value, and LoadQuestionPanel replaces it with each child's flag.
    ''' BuildSingleQuestionView reads it to choose its stored procedure.
    ''' </summary>
    Public strQflag As String
    Public strPairIndex As String
    Dim textParts() As String
    Dim imagePath As String
    Dim tempText1 As String
    Dim tempText2 As String
    Dim tempText3 As String
    Dim tempText4 As String
    Dim senderParts As String()
    Dim flag1 As Boolean = False
    Dim flag2 As Boolean = False
    Dim tempTable1 As New DataTable
    Dim tempTable2 As New DataTable
    Dim tempColumn As New DataColumn
    Dim tempRow1 As DataRow
    Dim tempRow2 As DataRow
    Dim counter1 As Integer
    Dim counter2 As Integer
    Dim counter3 As Integer
    Dim counter4 As Integer
    Dim counter5 As Integer
    Dim counter6 As Integer
    Dim counter7 As Integer
    Dim counter8 As Integer
    Dim counter9 As Integer
    Dim counter10 As Integer
    Dim counter11 As Integer
    Dim counter12 As Integer
    Dim tempValue As Double
    Dim tempLayout As New TableLayoutPanel
    Dim index1 As Integer = 0
    Dim index2 As Integer = 0
    Dim index3 As Integer = 0
    Dim index4 As Integer = 0
    Dim index5 As Integer = 0
    Dim index6 As Integer = 0
    Dim tempImage As Image
    Dim tempDate As Date
    Dim tempText As String = Nothing
    Dim position1 As Integer
    Dim position2 As Integer
    Dim position3 As Integer
    Dim position4 As Integer
    Dim position5 As Integer
    ''' <summary>
    ''' Serves as the loop variable in LoadQuestionPanel, both to place each sub-question row and to
    ''' number it.
    ''' </summary>
    Dim rowIndex As Integer
    ''' <summary>
    ''' Output slot of the builders. Each Build method replaces it with the panel it creates, and
    ''' callers read it straight after the call. When a builder throws or its data checks fail, it
    ''' still holds the previous build's panel.
    ''' </summary>
    Dim questionPanel As New TableLayoutPanel

    Dim imageList As New ArrayList
    Dim limit1 As Integer = 2
    Dim limit2 As Integer = 3
    Dim stateFlag As Boolean
    Dim stateValue As Integer
    ''' <summary>
    ''' Every query runs on this helper's sqlcon. Each method's Finally closes it again if an
    ''' exception left it open.
    ''' </summary>
    Dim connectionHelper As New Valuation
    Dim optionIndex As Integer = Nothing

    Dim detailPanel As New TableLayoutPanel
    Private tempObject1 As Object
    Private tempObject2 As Object
    Private tempBitmap As Bitmap
    Private tempPicture As New PictureBox
    Dim outerPanel As New TableLayoutPanel
    Dim innerPanel As New TableLayoutPanel

    Dim tempKey As String
    ''' <summary>
    ''' Decrypts the offline data file. Both constructor arguments are read from the same
    ''' StringTable entry.
    ''' </summary>
    Dim xmlEncryptor As New XMLEncryptor(CStr(StringTable.ReadTextAt202Len6()), CStr(StringTable.ReadTextAt202Len6()))
    Private tempPath As String

    ''' <summary>
    ''' senderName must hold at least three '@'-separated parts: question id, section id and flag.
    ''' For "41@7@x", strQuestionid becomes "41", strQsectionid "7" and strQflag "x". With fewer
    ''' parts the index throws, the catch logs it, and nothing is displayed.
    ''' </summary>
    Private Sub QuestionUI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim prefixText As String
        Dim questionNo As String
        Try
            senderParts = senderName.Split("@"c)
            strQsectionid = senderParts(1).Trim()
            strQuestionid = senderParts(0).Trim()
            strQflag = senderParts(2).Trim()
            ' The trimmed third part is passed as the flag. The resulting question number is
            ' forwarded for the numbered stored procedure and the offline row filter.
            questionNo = numbering.getquestionnumber(sendertext, senderParts(2).Trim())
            ' The prefix is the same StringTable entry that the builders insert between the prefix
            ' and the question text.
            prefixText = CStr(StringTable.ReadTextAt8Len2())
            Me.ShowQuestion(strQsectionid, strQuestionid, strQflag, questionNo, prefixText)
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadBlobText_47578_34()) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the identifiers in the public fields and shows qnum in Label1. Every argument is an
    ''' Object and is converted implicitly to String on assignment. The Load handler later
    ''' overwrites strQsectionid, strQuestionid and strQflag from senderName, so the constructor's
    ''' values for those three last only until the form loads.
    ''' </summary>
    Public Sub New(strQsection As Object, strQuestion As Object, strQflg As Object, strPair As Object, qno1 As Object, sName As Object, stext As Object, qpid1 As Object, qnum As Object, coursecode As Object)
        Me.InitializeComponent()
        Me.Label1.Text = qnum
        strQsectionid = strQsection
        strQuestionid = strQuestion
        strQflag = strQflg
        strPairIndex = strPair
        senderName = sName
        sendertext = stext
        strQPID = qpid1
        strcourseid = coursecode
    End Sub

    ''' <summary>
    ''' The dispatch below tests the questionFlag argument that Load passed in. The builders instead
    ''' read the strQflag field, which the first step of this method refreshes.
    ''' </summary>
    Protected Sub ShowQuestion(sectionId As String, questionId As String, questionFlag As String, questionNo As String, prefixText As String)
        Try

            ' Online: a scalar stored procedure keyed on strQPID, the section id and the question
            ' id returns this question's stored flag, which replaces strQflag. If no row comes
            ' back, ExecuteScalar yields Nothing and strQflag becomes Nothing.
            If Frmlogin.isOffline = False Then
                connectionHelper.OpenConnection()
                questionCommand.Parameters.Clear()
                questionCommand.CommandType = System.Data.CommandType.StoredProcedure
                questionCommand.CommandText = CStr(StringTable.ReadTextAt53248Len68())
                questionCommand.Parameters.AddWithValue("@QPID", strQPID)
                questionCommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt51566Len30()), sectionId)
                questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
                questionAdapter.SelectCommand = questionCommand
                questionCommand.Connection = connectionHelper.sqlcon
                strQflag = questionCommand.ExecuteScalar
                connectionHelper.CloseConnection()
            Else

                ' Offline: the encrypted XML file in the base directory is decrypted into
                ' questionData only if the needed table is not cached yet. When the file is
                ' missing, the table stays absent, questionTable below is Nothing, and the Select
                ' call throws into the catch.
                If questionData.Tables.Contains(CStr(StringTable.ReadTextAt14154Len26())) = False Then

                    Dim strFilePath As String = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt46594Len36())
                    If System.IO.File.Exists(strFilePath) = True Then
                        questionData = xmlEncryptor.ReadEncryptedXML(strFilePath)
                    End If

                End If
                Dim questionTable As DataTable = questionData.Tables(CStr(StringTable.ReadTextAt14154Len26()))
                ' The filter is built by concatenating StringTable fragments around strQPID,
                ' sectionId and questionId. Only the first matching row is used, and its column 3
                ' becomes strQflag. With no match, strQflag keeps its Load value.
                Dim rows As DataRow() = questionTable.[Select](CStr(StringTable.ReadTextAt24674Len12()) & strQPID & CStr(StringTable.ReadTextAt50910Len50()) & sectionId & CStr(StringTable.ReadTextAt45358Len36()) & questionId & CStr(StringTable.ReadTextAt784Len2()))
                If rows.Length <> 0 Then
                    strQflag = rows(0).Item(3).ToString()
                End If
            End If

            ' Clearing first makes each call replace the previous question rather than stack
            ' panels on top of it.
            Me.PBDisplay.Controls.Clear()
            ' Each branch accepts a pair of flag codes. Only this first pair has separate online
            ' and offline builders; every other branch queries the database even when offline.
            If (questionFlag = CStr(StringTable.ReadTextAt13946Len2()) Or questionFlag = CStr(StringTable.ReadTextAt0Len2())) Then

                If Not Frmlogin.isOffline Then
                    BuildSingleQuestionView(questionId, questionNo, prefixText)
                Else
                    BuildOfflineQuestion(questionId, questionNo, prefixText)
                End If
                Me.questionPanel.Dock = DockStyle.Fill
                Me.PBDisplay.Controls.Add(Me.questionPanel)
            ElseIf questionFlag = CStr(StringTable.ReadTextAt1378Len2()) Or questionFlag = CStr(StringTable.ReadTextAt936Len2()) Then
                BuildLabelledPanel(questionId, prefixText)
                Me.questionPanel.Dock = DockStyle.Fill
                Me.PBDisplay.Controls.Add(Me.questionPanel)
            ElseIf (questionFlag = CStr(StringTable.ReadTextAt90Len2()) Or questionFlag = CStr(StringTable.ReadTextAt34Len2())) Then
                BuildCharacterGrid(questionId, prefixText)
                Me.questionPanel.Dock = DockStyle.Fill
                Me.PBDisplay.Controls.Add(Me.questionPanel)
            ElseIf questionFlag = CStr(StringTable.ReadTextAt10Len2()) Or questionFlag = CStr(StringTable.ReadTextAt122Len2()) Then
                BuildSingleQuestionView(questionId, "", prefixText)
                Me.questionPanel.Dock = DockStyle.Fill
                Me.PBDisplay.Controls.Add(Me.questionPanel)
            ElseIf questionFlag = CStr(StringTable.ReadTextAt3320Len2()) Then
                BuildThreeColumnGrid(questionId, prefixText)
                Me.questionPanel.Dock = DockStyle.Fill
                Me.PBDisplay.Controls.Add(Me.questionPanel)
            ElseIf questionFlag = CStr(StringTable.ReadTextAt570Len2()) Then
                LoadQuestionPanel(questionId)
                Me.questionPanel.Dock = DockStyle.Fill
            End If
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt49188Len40()) & ex.Message)
            ' The Finally block still runs after Exit Sub, so a connection left open by the
            ' failing query is closed.
            Exit Sub
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a parent question: its text or image in row 0, and below it a two-column grid with
    ''' one numbered row per sub-question. Each sub-question is rendered by the same builders
    ''' ShowQuestion uses. The loop depends on each builder replacing questionPanel, which is read
    ''' immediately after the call.
    ''' </summary>
    Protected Sub LoadQuestionPanel(questionId As String)
        Try
            Dim mainPanel As New TableLayoutPanel
            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = System.Data.CommandType.StoredProcedure
            questionCommand.CommandText = CStr(StringTable.ReadTextAt48218Len92())
            questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            ' The scalar result is the parent's text. When it equals a particular StringTable
            ' marker, the parent is shown as an image instead of text.
            Dim questionText As String = questionCommand.ExecuteScalar
            connectionHelper.CloseConnection()

            Dim rtbText As New RichTextBox
            If questionText <> CStr(StringTable.ReadTextAt80Len2()) Then
                rtbText.Text = questionText
                rtbText.BorderStyle = BorderStyle.None
                rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                ' Height rule: 70 trimmed characters or fewer get 40 pixels. Longer text gets
                ' round(len/50, 2)*35-100, with a floor of 40. For 71 characters that is
                ' 1.42*35-100 = -50.3, so the floor gives 40; for 300 characters it is 6*35-100 =
                ' 110.
                If questionText.Trim.Length <= 70 Then
                    rtbText.Height = 40
                Else
                    rtbText.Height = Math.Max(40, CInt(Math.Round(questionText.Trim.Length / 50, 2) * 35 - 100))
                End If
                rtbText.Width = 360
                rtbText.ReadOnly = True
                rtbText.IsAccessible = False
                rtbText.BackColor = Color.White
                mainPanel.ColumnCount = 1
                mainPanel.Height = rtbText.Height
                mainPanel.Width = 360
            Else
                Dim pbImage As New PictureBox
                ' getQuestionImage returns the cached file path, downloading the image first if
                ' needed. If it fails it returns Nothing, and Image.FromFile throws into this
                ' method's catch.
                Dim img As Image = Image.FromFile(Me.getQuestionImage(questionId))
                pbImage.Width = img.Width
                pbImage.Height = img.Height
                pbImage.Image = img
                mainPanel.ColumnCount = 1
                mainPanel.Width = img.Width
                mainPanel.Height = pbImage.Height
                mainPanel.Controls.Add(pbImage, 0, 0)
            End If

            ' The second query lists the sub-questions into a fresh DataSet. The connection is
            ' still open during this Fill and is closed explicitly right after it.
            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = System.Data.CommandType.StoredProcedure
            questionCommand.CommandText = CStr(StringTable.ReadTextAt39800Len100())
            questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            Dim ds As New DataSet
            If (questionData.Tables.Contains(CStr(StringTable.ReadTextAt6000Len18()))) Then
                ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Clear()
            End If
            questionAdapter.Fill(ds, CStr(StringTable.ReadTextAt6000Len18()))
            connectionHelper.CloseConnection()

            Dim subPanel As New TableLayoutPanel
            ' With no sub-question rows, subPanel stays empty and only the parent content is
            ' shown.
            If ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows.Count <> 0 Then
                subPanel.ColumnCount = 2
                subPanel.RowCount = ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows.Count + 1
                subPanel.Width = 360
                ' In each row, column 0 holds the sub-question id and column 3 its flag.
                For rowIndex = 0 To ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows.Count - 1
                    Dim lblNumber As New Label
                    lblNumber.Width = 20
                    ' Rows are numbered from 1. For example, the third row gets "3" followed by a
                    ' StringTable suffix.
                    lblNumber.Text = (rowIndex + 1).ToString() & CStr(StringTable.ReadTextAt82Len2())
                    lblNumber.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    ' Writing the child's flag into strQflag before the call is what lets
                    ' BuildSingleQuestionView pick the stored procedure for that child. It also
                    ' leaves strQflag holding the last child's flag once the loop finishes.
                    strQflag = ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(rowIndex).ItemArray(3).ToString().Trim
                    If strQflag = CStr(StringTable.ReadTextAt13946Len2()) Or strQflag = CStr(StringTable.ReadTextAt0Len2()) Then
                        ' Children are built with an empty question number and an empty prefix.
                        ' Their text therefore starts with the separator alone, and
                        ' BuildSingleQuestionView uses its variant without a question-number
                        ' parameter.
                        BuildSingleQuestionView(ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(rowIndex).ItemArray(0).ToString().Trim, "", "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt1378Len2()) Or strQflag = CStr(StringTable.ReadTextAt936Len2()) Then
                        BuildLabelledPanel(ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(rowIndex).ItemArray(0).ToString().Trim, "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt90Len2()) Or strQflag = CStr(StringTable.ReadTextAt34Len2()) Then
                        BuildCharacterGrid(ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(rowIndex).ItemArray(0).ToString().Trim, "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt10Len2()) Or strQflag = CStr(StringTable.ReadTextAt122Len2()) Then
                        BuildSingleQuestionView(ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(rowIndex).ItemArray(0).ToString().Trim, "", "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt3320Len2()) Then
                        BuildThreeColumnGrid(ds.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(rowIndex).ItemArray(0).ToString().Trim, "")
                    End If
                    ' subPanel grows by each child panel's height, so the outer height below covers
                    ' all sub-questions.
                    subPanel.Height = subPanel.Height + questionPanel.Height
                    ' The grid starts 360 pixels wide and widens to fit the 20-pixel number label
                    ' plus the widest child panel.
                    subPanel.Width = Math.Max(subPanel.Width, lblNumber.Width + questionPanel.Width)
                    subPanel.Controls.Add(lblNumber, 0, rowIndex)
                    subPanel.Controls.Add(questionPanel, 1, rowIndex)
                Next
            End If

            ' Scrolling on PBDisplay lets a tall parent with many sub-questions be viewed.
            PBDisplay.AutoScroll = True
            PBDisplay.HorizontalScroll.Enabled = True
            PBDisplay.VerticalScroll.Enabled = True
            ' The final height is the parent content height plus the accumulated subPanel height
            ' plus 30 pixels of spacing. The text or image goes in row 0 and the sub-question grid
            ' in row 1.
            mainPanel.Height = mainPanel.Height + subPanel.Height + 30
            mainPanel.Controls.Add(rtbText, 0, 0)
            mainPanel.Controls.Add(subPanel, 0, 1)
            PBDisplay.Controls.Add(mainPanel)
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt34592Len60()) & ex.Message)
            Exit Sub
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Offline counterpart for the first flag pair. It decrypts the data file on every call rather
    ''' than using the questionData cache, finds the row for questionId and questionNo, and shows
    ''' either that row's text or the question's cached image file. It sets questionPanel only when
    ''' questionNo is non-empty and a row matches; otherwise questionPanel keeps its earlier panel,
    ''' which ShowQuestion then adds.
    ''' </summary>
    Protected Sub BuildOfflineQuestion(questionId As String, questionNo As String, prefixText As String)
        Try

            Dim da As DataSet
            da = New DataSet
            If (da.Tables.Contains(CStr(StringTable.ReadTextAt12570Len38()))) Then
                da.Tables(CStr(StringTable.ReadTextAt12570Len38())).Clear()
            End If
            Dim strFilePath As String = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt46594Len36())
            ' If the file is missing, da has no tables. The table lookup below then returns
            ' Nothing, and reading Rows throws into the catch.
            If System.IO.File.Exists(strFilePath) = True Then
                da = xmlEncryptor.ReadEncryptedXML(strFilePath)
            End If
            If da.Tables(CStr(StringTable.ReadTextAt12570Len38())).Rows.Count > 0 Then
                If questionNo <> "" Then
                    Dim dataTable1 As DataTable = da.Tables(CStr(StringTable.ReadTextAt12570Len38()))
                    ' The filter is built by concatenating StringTable fragments with questionId
                    ' and questionNo. Only the first match is used.
                    Dim rows As DataRow() = dataTable1.[Select](CStr(StringTable.ReadTextAt45370Len24()) & questionId & CStr(StringTable.ReadTextAt32520Len36()) & questionNo & CStr(StringTable.ReadTextAt784Len2()))

                    If rows.Length <> 0 Then
                        Dim supportingText As String = rows(0)(CStr(StringTable.ReadTextAt31510Len16())).ToString()
                        ' A non-empty text column selects the text layout. An empty one shows the
                        ' question's image from the offline course folder instead.
                        If supportingText <> "" Then

                            Dim rtbText As New RichTextBox
                            rtbText.Text = prefixText & CStr(StringTable.ReadTextAt8Len2()) & supportingText
                            rtbText.BorderStyle = BorderStyle.None
                            rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                            ' Height: up to 70 characters gets 40 pixels; longer text gets
                            ' round(len/10, 2)*40-100. For 100 characters that is 10*40-100 = 300,
                            ' and at 71 characters it is already 7.1*40-100 = 184.
                            If supportingText.Length <= 70 Then
                                rtbText.Height = 40
                            Else
                                rtbText.Height = CInt(Math.Round(supportingText.Length / 10, 2) * 40 - 100)
                            End If
                            rtbText.Width = 370
                            rtbText.ReadOnly = True
                            rtbText.IsAccessible = False
                            rtbText.BackColor = Color.White

                            Dim tableLayoutOpQue As New TableLayoutPanel
                            tableLayoutOpQue.ColumnCount = 1
                            tableLayoutOpQue.RowCount = 1
                            tableLayoutOpQue.Height = rtbText.Height
                            tableLayoutOpQue.Width = 370
                            tableLayoutOpQue.Controls.Add(rtbText)
                            Me.questionPanel = tableLayoutOpQue
                        Else

                            Dim rtbText1 As New RichTextBox
                            rtbText1.Text = ""
                            rtbText1.BorderStyle = BorderStyle.None
                            rtbText1.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                            rtbText1.Height = 40
                            rtbText1.Width = 370
                            rtbText1.ReadOnly = True
                            rtbText1.IsAccessible = False
                            rtbText1.BackColor = Color.White

                            Dim image1 As New PictureBox
                            ' The file name is questionId and questionNo joined with nothing
                            ' between them. So id "12" with number "3" and id "1" with number "23"
                            ' resolve to the same file.
                            Dim img1 As Image = Image.FromFile(getQuestionOfflineImage(questionId & questionNo))
                            image1.Width = img1.Width
                            image1.Height = img1.Height
                            image1.Image = img1
                            image1.Name = CStr(StringTable.ReadTextAt11910Len20())

                            Dim tablelayout1 As New TableLayoutPanel
                            tablelayout1.ColumnCount = 1
                            tablelayout1.RowCount = 2
                            tablelayout1.Height = image1.Height + 50
                            tablelayout1.Width = 360
                            ' Only horizontal scrolling is enabled, for images wider than the
                            ' 360-pixel panel. The panel is as tall as the image plus 50 pixels.
                            tablelayout1.AutoScroll = True
                            tablelayout1.HorizontalScroll.Enabled = True
                            tablelayout1.VerticalScroll.Enabled = False
                            ' rtbText1 was just given empty text, so the image-only branch runs
                            ' and the image sits in row 0.
                            If (rtbText1.Text <> "") Then
                                tablelayout1.Controls.Add(rtbText1, 0, 0)
                                tablelayout1.Controls.Add(image1, 0, 1)
                            ElseIf (rtbText1.Text = "") Then
                                tablelayout1.Controls.Add(image1, 0, 0)
                            End If

                            Me.questionPanel = tablelayout1
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt30784Len54()) & ex.Message)
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the path base folder + separator + strcourseid + separator + strQID + suffix without
    ''' touching the disk, so offline images are grouped per course id. The String result is
    ''' returned as Object.
    ''' </summary>
    Public Function getQuestionOfflineImage(strQID As String) As Object
        Dim folderPath As String = Me.getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + strcourseid
        Dim offlinePath As String = folderPath & CStr(StringTable.ReadTextAt5074Len2()) & strQID & CStr(StringTable.ReadTextAt5680Len8())
        Return offlinePath
    End Function

    Protected Sub BuildSingleQuestionView(questionId As String, questionNo As String, prefixText As String)
        Try
            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = CommandType.StoredProcedure

            If strQflag = CStr(StringTable.ReadTextAt13946Len2()) Or strQflag = CStr(StringTable.ReadTextAt0Len2()) Then

                If (questionNo <> "") Then
                    questionCommand.CommandText = CStr(StringTable.ReadTextAt29618Len94())
                    questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
                    questionCommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt40496Len20()), questionNo)
                Else
                    questionCommand.CommandText = CStr(StringTable.ReadTextAt27254Len94())
                    questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
                End If

            ElseIf strQflag = CStr(StringTable.ReadTextAt10Len2()) Or strQflag = CStr(StringTable.ReadTextAt122Len2()) Then
                questionCommand.CommandText = CStr(StringTable.ReadTextAt25070Len80())
                questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            End If
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            ' The connection is closed before Fill runs. SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again when it finishes.
            connectionHelper.CloseConnection()

            Dim da As DataSet
            da = New DataSet

            If (questionData.Tables.Contains(CStr(StringTable.ReadTextAt1492Len16()))) Then
                da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Clear()
            End If
            ' When the procedure returns several result sets, Fill adds one table per set and
            ' names the later ones by appending 1, 2 and so on to the given name. Tables.Count
            ' therefore separates text-only results (one table) from text-plus-image results (more
            ' than one).
            questionAdapter.Fill(da, CStr(StringTable.ReadTextAt1492Len16()))

            ' One table: column 2 of its first row is the text. With zero rows, Rows(0) throws,
            ' the catch logs it, and questionPanel is left unchanged.
            If da.Tables.Count = 1 Then
                Dim rtbText As New RichTextBox
                rtbText.Text = prefixText & CStr(StringTable.ReadTextAt8Len2()) & da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim
                rtbText.BorderStyle = BorderStyle.None
                rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                ' Height: up to 70 trimmed characters gets 40 pixels; longer text gets
                ' round(len/10, 2)*40-100. For example, 150 characters gives 15*40-100 = 500.
                If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length <= 70 Then
                    rtbText.Height = 40
                Else
                    rtbText.Height = CInt(Math.Round(da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length / 10, 2) * 40 - 100)
                End If

                rtbText.Width = 370
                rtbText.ReadOnly = True
                rtbText.IsAccessible = False
                rtbText.BackColor = Color.White

                Dim tableLayoutOpQue As New TableLayoutPanel
                tableLayoutOpQue.ColumnCount = 1
                tableLayoutOpQue.RowCount = 1
                tableLayoutOpQue.Height = rtbText.Height
                tableLayoutOpQue.Width = 370

                tableLayoutOpQue.Controls.Add(rtbText)
                Me.questionPanel = tableLayoutOpQue
            Else
                ' More than one table: the text is shown without the prefix in a 12-pixel font.
                ' The image id comes from column 0 of the first row of the other named table.
                Dim rtbText As New RichTextBox
                rtbText.Text = da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim
                rtbText.BorderStyle = BorderStyle.None
                rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                ' Height here is round(len/70, 2)*40 with no offset. For example, 140 characters
                ' gives 2*40 = 80 pixels.
                If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length <= 70 Then
                    rtbText.Height = 40
                Else
                    rtbText.Height = CInt(Math.Round(da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length / 70, 2) * 40)
                End If

                rtbText.Width = 370
                rtbText.ReadOnly = True
                rtbText.IsAccessible = False
                rtbText.BackColor = Color.White

                Dim pbImage As New PictureBox
                Dim img As Image = Image.FromFile(Me.getQuestionImage(da.Tables(CStr(StringTable.ReadTextAt23440Len18())).Rows(0).ItemArray(0).ToString().Trim))
                pbImage.Width = img.Width
                pbImage.Height = img.Height
                pbImage.Image = img
                pbImage.Name = CStr(StringTable.ReadTextAt11910Len20())

                Dim tableLayoutQuesOp As New TableLayoutPanel
                tableLayoutQuesOp.ColumnCount = 1
                tableLayoutQuesOp.RowCount = 2
                tableLayoutQuesOp.Height = pbImage.Height + 50
                tableLayoutQuesOp.Width = 360
                tableLayoutQuesOp.AutoScroll = True
                tableLayoutQuesOp.HorizontalScroll.Enabled = True
                tableLayoutQuesOp.VerticalScroll.Enabled = False

                ' Empty text leaves the text box out and puts the image in row 0.
                If Not rtbText.Text = "" Then
                    tableLayoutQuesOp.Controls.Add(rtbText, 0, 0)
                    tableLayoutQuesOp.Controls.Add(pbImage, 0, 1)
                ElseIf rtbText.Text = "" Then
                    tableLayoutQuesOp.Controls.Add(pbImage, 0, 0)
                End If
                Me.questionPanel = tableLayoutQuesOp
            End If

        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt30784Len54()) & ex.Message)
            Exit Sub
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the base directory plus a fixed relative folder from StringTable. Both the image
    ''' cache and the offline per-course folders are built on this path.
    ''' </summary>
    Public Function getfolderpathforquestion() As Object
        Dim strpath As String
        strpath = AppDomain.CurrentDomain.BaseDirectory
        strpath &= CStr(StringTable.ReadTextAt10718Len28())
        Return strpath
    End Function

    ''' <summary>
    ''' Returns the local path for an image id, downloading the image first when the file is not
    ''' there. An existing file, even an empty one, is returned without any database call. On an
    ''' exception the return value is never assigned, so the function returns Nothing and the
    ''' caller's Image.FromFile fails inside the caller's own catch.
    ''' </summary>
    Public Function getQuestionImage(strimageid As String) As Object
        Try
            Dim lengthRead As Int64
            Dim startPosition As Int64
            Dim bufferSize As Integer
            Dim qBuffer As Byte()

            ' imagePath is a field, so the last resolved path stays visible to the rest of the
            ' instance.
            imagePath = Me.getfolderpathforquestion + StringTable.ReadTextAt5074Len2() + strimageid + StringTable.ReadTextAt5680Len8()

            If File.Exists(imagePath) = False Then

                Me.connectionHelper.OpenConnection()
                questionCommand.Parameters.Clear()
                questionCommand.CommandType = CommandType.StoredProcedure
                questionCommand.CommandText = CStr(StringTable.ReadTextAt22932Len70())
                questionCommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt21012Len16()), strimageid)

                questionAdapter.SelectCommand = questionCommand

                questionCommand.Connection = connectionHelper.sqlcon
                ' Each row read writes column 0 to the same imagePath. OpenOrCreate does not
                ' truncate, so a later row overwrites the file starting from offset 0.
                imageReader = questionCommand.ExecuteReader
                While imageReader.Read
                    imageStream = New FileStream(imagePath, FileMode.OpenOrCreate, FileAccess.Write)
                    imageWriter = New BinaryWriter(imageStream)
                    lengthRead = 0
                    startPosition = 0
                    ' GetBytes with a Nothing buffer returns the field's total length, so the
                    ' buffer is sized for the whole blob. In Visual Basic, New Byte(n) holds n+1
                    ' elements.
                    bufferSize = CInt(imageReader.GetBytes(0, 0, Nothing, 0, Int32.MaxValue))
                    qBuffer = New [Byte](bufferSize) {}
                    lengthRead = imageReader.GetBytes(0, startPosition, qBuffer, 0, bufferSize)
                    ' Chunked copy: while a read returns a full bufferSize bytes, write them and
                    ' advance. Because the buffer already fits the whole blob, a 5000-byte image
                    ' is written in one pass. The next read at offset 5000 returns 0, and the
                    ' final Write below writes 0 bytes. A zero-length blob skips the loop and
                    ' leaves an empty file, which later calls treat as already cached.
                    While lengthRead = bufferSize AndAlso bufferSize > 0
                        imageWriter.Write(qBuffer, 0, bufferSize)
                        imageWriter.Flush()
                        startPosition += bufferSize
                        lengthRead = imageReader.GetBytes(0, startPosition, qBuffer, 0, bufferSize)
                    End While
                    imageWriter.Write(qBuffer, 0, CInt(lengthRead))
                    imageWriter.Flush()
                    ' Closing the BinaryWriter also closes imageStream, which releases the file
                    ' before Image.FromFile opens it.
                    imageWriter.Close()
                End While
                imageReader.Close()
                connectionHelper.CloseConnection()
            End If
            getQuestionImage = imagePath

        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt74986Len42()) & ex.Message)
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Builds question text with two labels under it. Each label is a StringTable prefix plus
    ''' column 2 of one row from the second result table. It needs exactly two result tables, both
    ''' non-empty; otherwise questionPanel stays as it was. Only Rows.Count &lt;&gt; 0 is checked,
    ''' so a second table with a single row makes Rows(1) throw into the catch.
    ''' </summary>
    Protected Sub BuildLabelledPanel(questionId As String, prefixText As String)
        Try
            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = System.Data.CommandType.StoredProcedure
            questionCommand.CommandText = CStr(StringTable.ReadTextAt20152Len82())
            questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            connectionHelper.CloseConnection()

            Dim da As DataSet
            da = New DataSet
            If (questionData.Tables.Contains(CStr(StringTable.ReadTextAt1492Len16()))) Then
                da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Clear()
            End If
            questionAdapter.Fill(da, CStr(StringTable.ReadTextAt1492Len16()))

            If da.Tables.Count = 2 Then
                If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows.Count <> 0 And da.Tables(CStr(StringTable.ReadTextAt23440Len18())).Rows.Count <> 0 Then
                    Dim rtbText As New RichTextBox
                    rtbText.Text = prefixText & CStr(StringTable.ReadTextAt8Len2()) & da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim
                    rtbText.BorderStyle = BorderStyle.None
                    rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length <= 70 Then
                        rtbText.Height = 50
                    Else
                        ' Height: 50 pixels up to 70 characters; otherwise round(len/70, 2)*60.
                        ' For example, 140 characters gives 2*60 = 120.
                        rtbText.Height = CInt(Math.Round(da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length / 70, 2) * 60)
                    End If
                    rtbText.Width = 360
                    rtbText.ReadOnly = True
                    rtbText.IsAccessible = False
                    rtbText.BackColor = Color.White

                    Dim lblFirst As New Label
                    lblFirst.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    lblFirst.Text = CStr(StringTable.ReadTextAt18562Len10()) & da.Tables(CStr(StringTable.ReadTextAt23440Len18())).Rows(0).ItemArray(2).ToString().Trim
                    Dim lblSecond As New Label
                    lblFirst.Height = 21
                    lblSecond.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    lblSecond.Text = CStr(StringTable.ReadTextAt18292Len10()) & da.Tables(CStr(StringTable.ReadTextAt23440Len18())).Rows(1).ItemArray(2).ToString().Trim
                    lblSecond.Height = 21

                    Dim tableLayout As New TableLayoutPanel
                    tableLayout.ColumnCount = 1
                    tableLayout.RowCount = 3
                    ' The panel height is the text height plus the two 21-pixel labels, for
                    ' example 50 + 21 + 21 = 92.
                    tableLayout.Height = rtbText.Height + lblFirst.Height + lblSecond.Height
                    tableLayout.Width = 360
                    tableLayout.Controls.Add(rtbText, 0, 0)
                    tableLayout.Controls.Add(lblFirst, 0, 1)
                    tableLayout.Controls.Add(lblSecond, 0, 2)
                    Me.questionPanel = tableLayout
                End If
            End If
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt18128Len48()) & ex.Message)
            Exit Sub
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a question with lettered options. A single result table means text only; more tables
    ''' mean question text plus an image whose id is in the second table. In both cases a second
    ''' stored procedure lists the options, each giving text in column 2 and an optional image id in
    ''' column 3. Options are laid out with a letter from numbering.getcharacter(i) in the first
    ''' column and the content in the second.
    ''' </summary>
    Protected Sub BuildCharacterGrid(questionId As String, prefixText As String)
        Try
            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = System.Data.CommandType.StoredProcedure
            questionCommand.CommandText = CStr(StringTable.ReadTextAt9720Len108())
            questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            connectionHelper.CloseConnection()

            Dim da As DataSet
            da = New DataSet
            If (da.Tables.Contains(CStr(StringTable.ReadTextAt1492Len16()))) Then
                da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Clear()
            End If
            questionAdapter.Fill(da, CStr(StringTable.ReadTextAt1492Len16()))

            If da.Tables.Count = 1 Then
                Dim rtbText As New RichTextBox
                rtbText.Text = prefixText & CStr(StringTable.ReadTextAt8Len2()) & da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim
                rtbText.BorderStyle = BorderStyle.None
                rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length <= 70 Then
                    rtbText.Height = 50
                Else
                    ' Same sizing as BuildLabelledPanel: 50 pixels up to 70 characters; otherwise
                    ' round(len/70, 2)*60.
                    rtbText.Height = CInt(Math.Round(da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length / 70, 2) * 60)
                End If
                rtbText.Width = 360
                rtbText.ReadOnly = True
                rtbText.IsAccessible = False
                rtbText.BackColor = Color.White

                connectionHelper.OpenConnection()
                questionCommand.Parameters.Clear()
                questionCommand.CommandType = System.Data.CommandType.StoredProcedure
                questionCommand.CommandText = CStr(StringTable.ReadTextAt1530Len106())
                questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
                questionAdapter.SelectCommand = questionCommand
                questionCommand.Connection = connectionHelper.sqlcon
                connectionHelper.CloseConnection()

                Dim ds As New DataSet
                If (ds.Tables.Contains(CStr(StringTable.ReadTextAt1574Len14()))) Then
                    ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Clear()
                End If
                ' The options go into a fresh DataSet under their own table name. An empty result
                ' leaves pnOptions empty at its default height.
                questionAdapter.Fill(ds, CStr(StringTable.ReadTextAt1574Len14()))

                Dim pnOptions As New Panel
                pnOptions.Width = 360
                If (ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count > 0) Then
                    Dim tblOptions As New TableLayoutPanel
                    tblOptions.Width = 360
                    tblOptions.RowCount = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count
                    tblOptions.ColumnCount = 2

                    Dim intRowCount As Integer
                    For i As Integer = 0 To ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count - 1
                        Dim lblOption As New Label
                        lblOption.Text = numbering.getcharacter(i)
                        lblOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                        lblOption.TextAlign = ContentAlignment.MiddleCenter
                        lblOption.Width = 50

                        Dim rtbOption As New RichTextBox
                        rtbOption.Text = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim
                        rtbOption.BorderStyle = BorderStyle.None
                        rtbOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                        ' Option height: 50 pixels up to 65 characters; otherwise round(len/65,
                        ' 2)*60. For example, 130 characters gives 2*60 = 120.
                        If ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim.Length <= 65 Then
                            rtbOption.Height = 50
                        Else
                            rtbOption.Height = CInt(Math.Round(ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim.Length / 65, 2) * 60)
                        End If
                        rtbOption.Width = 340
                        rtbOption.ReadOnly = True
                        rtbOption.IsAccessible = False
                        rtbOption.BackColor = Color.White

                        Dim pbOption As New PictureBox
                        ' Column 3 holds an image id. A blank value leaves pbOption with no image
                        ' and at its default size.
                        If Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            Dim img As Image = Image.FromFile(Me.getQuestionImage(ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim))
                            pbOption.Width = img.Width
                            pbOption.Height = img.Height
                            pbOption.Image = img
                        End If

                        ' Row counter: option 0 stays on row 0, and every later option moves down
                        ' one row whether i is odd or even. An option with both text and image
                        ' takes one extra row below. For option A with text and image followed by
                        ' option B with text only, A uses rows 0 and 1 and B lands on row 2.
                        If Not i Mod 2 = 0 Or i = 0 Then
                            If i = 0 Then
                                intRowCount = intRowCount
                            Else
                                intRowCount += 1
                            End If
                        Else
                            intRowCount += 1
                        End If
                        ' There are three layouts: text with the image below it, image only, or
                        ' text only. An option with neither text nor image adds no controls but
                        ' has still advanced the row counter. The table height grows by the
                        ' heights of the controls that were added.
                        If Not rtbOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            tblOptions.Controls.Add(lblOption, 0, intRowCount)
                            tblOptions.Controls.Add(rtbOption, 1, intRowCount)
                            intRowCount += 1
                            tblOptions.Controls.Add(pbOption, 1, intRowCount)
                            tblOptions.Height += rtbOption.Height + pbOption.Height + lblOption.Height
                        ElseIf rtbOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            tblOptions.Controls.Add(lblOption, 0, intRowCount)
                            tblOptions.Controls.Add(pbOption, 1, intRowCount)
                            tblOptions.Height += pbOption.Height + lblOption.Height
                        ElseIf Not rtbOption.Text = "" And ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            tblOptions.Controls.Add(lblOption, 0, intRowCount)
                            tblOptions.Controls.Add(rtbOption, 1, intRowCount)
                            tblOptions.Height += rtbOption.Height + lblOption.Height
                        End If
                    Next
                    ' Adds a fixed 50 pixels of padding, then the holding panel takes the table's
                    ' height.
                    tblOptions.Height += 50
                    pnOptions.Height = tblOptions.Height
                    pnOptions.Controls.Add(tblOptions)
                End If

                Dim tableLayout As New TableLayoutPanel
                tableLayout.ColumnCount = 1
                tableLayout.RowCount = 2
                ' The outer layout is fixed at 450 pixels tall whatever the options contain.
                tableLayout.Height = 450
                tableLayout.Width = 370
                tableLayout.Controls.Add(rtbText, 0, 0)
                tableLayout.Controls.Add(pnOptions, 0, 1)
                Me.questionPanel = tableLayout
            Else
                Dim rtbText As New RichTextBox
                ' Image branch: the text is shown without the prefix, and the image id comes from
                ' column 0 of the second table's first row.
                rtbText.Text = da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim
                rtbText.BorderStyle = BorderStyle.None
                rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length <= 70 Then
                    rtbText.Height = 50
                Else
                    rtbText.Height = CInt(Math.Round(da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length / 70, 2) * 60)
                End If
                rtbText.Width = 360
                rtbText.ReadOnly = True
                rtbText.IsAccessible = False
                rtbText.BackColor = Color.White

                Dim pbImage As New PictureBox
                Dim questionImage As Image = Image.FromFile(Me.getQuestionImage(da.Tables(CStr(StringTable.ReadTextAt23440Len18())).Rows(0).ItemArray(0).ToString().Trim))
                pbImage.Width = questionImage.Width
                pbImage.Height = questionImage.Height
                pbImage.Image = questionImage

                connectionHelper.OpenConnection()
                questionCommand.Parameters.Clear()
                questionCommand.CommandType = System.Data.CommandType.StoredProcedure
                questionCommand.CommandText = CStr(StringTable.ReadTextAt1530Len106())
                questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
                questionAdapter.SelectCommand = questionCommand
                questionCommand.Connection = connectionHelper.sqlcon
                connectionHelper.CloseConnection()

                Dim ds As New DataSet
                If (ds.Tables.Contains(CStr(StringTable.ReadTextAt1574Len14()))) Then
                    ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Clear()
                End If
                questionAdapter.Fill(ds, CStr(StringTable.ReadTextAt1574Len14()))

                Dim pnOptions As New Panel
                pnOptions.Width = 350
                If (ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count > 0) Then
                    Dim tblOptions As New TableLayoutPanel
                    tblOptions.Width = 370
                    tblOptions.RowCount = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count
                    tblOptions.ColumnCount = 2

                    Dim intRowCount As Integer
                    For i As Integer = 0 To ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count - 1
                        Dim lblOption As New Label
                        lblOption.Text = numbering.getcharacter(i)
                        lblOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                        lblOption.TextAlign = ContentAlignment.MiddleCenter
                        lblOption.Width = 50

                        Dim rtbOption As New RichTextBox
                        rtbOption.Text = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim
                        rtbOption.BorderStyle = BorderStyle.None
                        rtbOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                        If ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim.Length <= 65 Then
                            rtbOption.Height = 50
                        Else
                            rtbOption.Height = CInt(Math.Round(ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim.Length / 65, 2) * 60)
                        End If
                        rtbOption.Width = 350
                        rtbOption.ReadOnly = True
                        rtbOption.IsAccessible = False
                        rtbOption.BackColor = Color.White

                        Dim pbOption As New PictureBox
                        If Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            Dim img As Image = Image.FromFile(Me.getQuestionImage(ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim))
                            pbOption.Width = img.Width
                            pbOption.Height = img.Height
                            pbOption.Image = img
                        End If

                        ' Same row-counter rule as in the text-only branch above.
                        If Not i Mod 2 = 0 Or i = 0 Then
                            If i = 0 Then
                                intRowCount = intRowCount
                            Else
                                intRowCount += 1
                            End If
                        Else
                            intRowCount += 1
                        End If
                        If Not rtbOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            tblOptions.Controls.Add(lblOption, 0, intRowCount)
                            tblOptions.Controls.Add(rtbOption, 1, intRowCount)
                            intRowCount += 1
                            tblOptions.Controls.Add(pbOption, 1, intRowCount)
                            tblOptions.Height += rtbOption.Height + pbOption.Height + lblOption.Height
                        ElseIf rtbOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            tblOptions.Controls.Add(lblOption, 0, intRowCount)
                            tblOptions.Controls.Add(pbOption, 1, intRowCount)
                            tblOptions.Height += pbOption.Height + lblOption.Height
                        ElseIf Not rtbOption.Text = "" And ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                            tblOptions.Controls.Add(lblOption, 0, intRowCount)
                            tblOptions.Controls.Add(rtbOption, 1, intRowCount)
                            tblOptions.Height += rtbOption.Height + lblOption.Height
                        End If
                    Next
                    tblOptions.Height += 50
                    pnOptions.Height = tblOptions.Height
                    pnOptions.Controls.Add(tblOptions)
                End If

                Dim tableLayout As New TableLayoutPanel
                ' Scrolling lets the fixed 450-pixel layout show a question image plus options
                ' that do not fit in it.
                tableLayout.AutoScroll = True
                tableLayout.HorizontalScroll.Enabled = True
                tableLayout.VerticalScroll.Enabled = True
                tableLayout.ColumnCount = 1
                tableLayout.RowCount = 3
                tableLayout.Height = 450
                tableLayout.Width = 370
                ' With empty text, the image and the options move up to rows 0 and 1.
                If Not rtbText.Text = "" Then
                    tableLayout.Controls.Add(rtbText, 0, 0)
                    tableLayout.Controls.Add(pbImage, 0, 1)
                    tableLayout.Controls.Add(pnOptions, 0, 2)
                Else
                    tableLayout.Controls.Add(pbImage, 0, 0)
                    tableLayout.Controls.Add(pnOptions, 0, 1)
                End If
                Me.questionPanel = tableLayout
            End If
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt82924Len62()) & ex.Message)
            Exit Sub
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a question with a three-column option grid. Column 0 is the row label: option column
    ''' 1 plus a StringTable suffix. Grid column 1 shows option column 2 as text or column 3 as an
    ''' image, and grid column 2 shows option column 4 as text or column 5 as an image. Both queries
    ''' are keyed only on questionId.
    ''' </summary>
    Protected Sub BuildThreeColumnGrid(questionId As String, prefixText As String)
        Try
            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = System.Data.CommandType.StoredProcedure
            questionCommand.CommandText = CStr(StringTable.ReadTextAt81480Len78())
            questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            connectionHelper.CloseConnection()

            Dim da As DataSet
            da = New DataSet

            If (da.Tables.Contains(CStr(StringTable.ReadTextAt1492Len16()))) Then
                da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Clear()
            End If
            ' There is no Tables.Count check here. The first row of the first table is used
            ' directly, so zero rows throw into the catch.
            questionAdapter.Fill(da, CStr(StringTable.ReadTextAt1492Len16()))
            Dim rtbText As New RichTextBox
            rtbText.Text = prefixText & CStr(StringTable.ReadTextAt8Len2()) & da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(1).ToString().Trim
            rtbText.BorderStyle = BorderStyle.None
            rtbText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
            If da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length <= 70 Then
                rtbText.Height = 50
            Else
                rtbText.Height = CInt(Math.Round(da.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim.Length / 70, 2) * 60)
            End If

            rtbText.Width = 360
            rtbText.ReadOnly = True
            rtbText.IsAccessible = False
            rtbText.BackColor = Color.White

            connectionHelper.OpenConnection()
            questionCommand.Parameters.Clear()
            questionCommand.CommandType = System.Data.CommandType.StoredProcedure
            questionCommand.CommandText = CStr(StringTable.ReadTextAt79444Len68())
            questionCommand.Parameters.AddWithValue("@QuestionID", questionId)
            questionAdapter.SelectCommand = questionCommand
            questionCommand.Connection = connectionHelper.sqlcon
            connectionHelper.CloseConnection()
            Dim ds As New DataSet
            If (ds.Tables.Contains(CStr(StringTable.ReadTextAt1574Len14()))) Then
                ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Clear()
            End If
            questionAdapter.Fill(ds, CStr(StringTable.ReadTextAt1574Len14()))

            Dim pnchoicemath As New Panel
            pnchoicemath.Width = 360
            If (ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count > 0) Then
                Dim TblLayoutChoicemathOuterOptions As New TableLayoutPanel
                TblLayoutChoicemathOuterOptions.Width = 360
                TblLayoutChoicemathOuterOptions.RowCount = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count
                TblLayoutChoicemathOuterOptions.ColumnCount = 3

                Dim intRowCount As Integer
                For i As Integer = 0 To ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count - 1
                    Dim lblouteroption As New Label
                    lblouteroption.Text = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(1).ToString().Trim & CStr(StringTable.ReadTextAt18294Len4())
                    lblouteroption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    lblouteroption.TextAlign = ContentAlignment.MiddleCenter
                    lblouteroption.Width = 50

                    Dim lblOption As New Label
                    lblOption.Text = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim
                    lblOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    lblOption.TextAlign = ContentAlignment.MiddleCenter
                    Dim lblinneroption As New Label
                    lblinneroption.Text = ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(4).ToString().Trim
                    lblinneroption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    lblinneroption.TextAlign = ContentAlignment.MiddleCenter

                    Dim pbchoicemathOpImage1 As New PictureBox
                    If Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" Then
                        Dim img As Image = Image.FromFile(Me.getQuestionImage(ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim))
                        pbchoicemathOpImage1.Width = img.Width
                        pbchoicemathOpImage1.Height = img.Height
                        pbchoicemathOpImage1.Image = img
                    End If
                    Dim pbchoicemathOpImage2 As New PictureBox
                    If Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim = "" Then
                        Dim img2 As Image = Image.FromFile(Me.getQuestionImage(ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim))
                        pbchoicemathOpImage2.Width = img2.Width
                        pbchoicemathOpImage2.Height = img2.Height
                        pbchoicemathOpImage2.Image = img2
                    End If

                    ' Same row-counter rule as in BuildCharacterGrid: row 0 for the first option,
                    ' one row further down for each later option, and one extra row when both
                    ' images go below the texts.
                    If Not i Mod 2 = 0 Or i = 0 Then
                        If i = 0 Then
                            intRowCount = intRowCount
                        Else
                            intRowCount += 1
                        End If
                    Else
                        intRowCount += 1
                    End If
                    ' Five combinations are accepted. They are: both texts and both images, with
                    ' texts on one row and images on the next; both images only; both texts only;
                    ' left text with right image; and left image with right text. Any other mix,
                    ' such as one side with both text and image and the other with text only, adds
                    ' nothing for that option.
                    If Not lblOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" And Not lblinneroption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim = "" Then
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblouteroption, 0, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblOption, 1, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblinneroption, 2, intRowCount)
                        intRowCount += 1
                        TblLayoutChoicemathOuterOptions.Controls.Add(pbchoicemathOpImage1, 1, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(pbchoicemathOpImage2, 2, intRowCount)
                        ' The height grows by the controls added. In the two-row case it counts
                        ' lblOption for the text row and the right-hand image for the image row.
                        TblLayoutChoicemathOuterOptions.Height += lblOption.Height + pbchoicemathOpImage2.Height + lblouteroption.Height
                    ElseIf lblOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" And lblinneroption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim = "" Then
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblouteroption, 0, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(pbchoicemathOpImage1, 1, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(pbchoicemathOpImage2, 2, intRowCount)
                        TblLayoutChoicemathOuterOptions.Height += pbchoicemathOpImage1.Height + lblouteroption.Height
                    ElseIf Not lblOption.Text = "" And ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" And Not lblinneroption.Text = "" And ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim = "" Then
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblouteroption, 0, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblOption, 1, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblinneroption, 2, intRowCount)
                        TblLayoutChoicemathOuterOptions.Height += lblOption.Height + lblouteroption.Height
                    ElseIf Not lblOption.Text = "" And ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" And lblinneroption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim = "" Then
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblouteroption, 0, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblOption, 1, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(pbchoicemathOpImage2, 2, intRowCount)
                        TblLayoutChoicemathOuterOptions.Height += pbchoicemathOpImage2.Height + lblouteroption.Height
                    ElseIf lblOption.Text = "" And Not ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim = "" And Not lblinneroption.Text = "" And ds.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim = "" Then
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblouteroption, 0, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(pbchoicemathOpImage1, 1, intRowCount)
                        TblLayoutChoicemathOuterOptions.Controls.Add(lblinneroption, 2, intRowCount)
                        TblLayoutChoicemathOuterOptions.Height += pbchoicemathOpImage1.Height + lblouteroption.Height
                    End If
                Next
                ' Adds 50 pixels of padding, then the holding panel takes that height.
                TblLayoutChoicemathOuterOptions.Height += 50
                pnchoicemath.Height = TblLayoutChoicemathOuterOptions.Height
                pnchoicemath.Controls.Add(TblLayoutChoicemathOuterOptions)
            End If

            'Add controls to the tablelayout
            Dim tableLayout As New TableLayoutPanel
            tableLayout.ColumnCount = 1
            tableLayout.RowCount = 2
            ' Fixed 450-by-360 layout, with the question text in row 0 and the option panel in row
            ' 1.
            tableLayout.Height = 450
            tableLayout.Width = 360
            tableLayout.Controls.Add(rtbText, 0, 0)
            tableLayout.Controls.Add(pnchoicemath, 0, 1)
            Me.questionPanel = tableLayout

        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt78004Len44()) & ex.Message)
            Exit Sub
        Finally
            If connectionHelper.sqlcon.State = ConnectionState.Open Then
                connectionHelper.CloseConnection()
            End If
        End Try

    End Sub

End Class
