' Handles the valuation form's file and mark work: fetching, decrypting and showing the question
' paper, pruning old valuation files, reading marks from the database or from an encrypted XML
' file, and tracking user activity. PrepareValuationFiles calls DownloadQuestionFile, which writes
' a database blob to a local file unless that file already exists. It then reads a key and a file
' type and decrypts the file into the form the PDF viewer loads. The database methods share the
' form's _command, _adapter, _dataSet and _valuation connection, and each closes the connection in
' Finally if it is still open. Mark lookups store their result in the shared Percentage field as
' well as returning it.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports log4net

Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports System.Text
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Substring of the file path that DeleteOldFiles keeps; if it is Nothing, Contains throws on
    ''' the first candidate, the catch logs it and nothing is deleted.
    ''' </summary>
    Private lastvaluatedfile As String


#Region "Delete unncessary folder details"
    'Deletes the valuation files other than the last evaluated one
    Private Sub DeleteOldFiles()
        Try
            ' Folder is the application base directory plus a fixed relative part, so it moves
            ' with the install location.
            Dim foldername As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt63192Len10()

            Dim filsesinfolders() As String = Directory.GetFiles(foldername, StringTable.ReadTextAt62916Len10())
            Dim currentfiles As String
            For Each currentfiles In filsesinfolders
                ' A file is deleted only when its full path contains the fixed marker and does not
                ' contain lastvaluatedfile; any file matching both tests is kept.
                If currentfiles.Contains(StringTable.ReadTextAt35020Len34()) Then
                    If currentfiles.Contains(lastvaluatedfile) = False Then
                        File.Delete(currentfiles)
                    End If

                End If
            Next
        Catch ex As Exception
            ' Any failure, such as a missing folder or a locked file, ends the loop; files deleted
            ' before it stay deleted.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt56870Len50() & ex.Message)
        End Try
    End Sub
#End Region

#Region "PDF Navigations"
    ''' <summary>
    ''' Lets through only backspace (code 8) and the digits '0' to '9' (codes 48 to 57); for example
    ''' 'a' (97) is swallowed by setting Handled, while '5' (53) passes.
    ''' </summary>
    Private Sub btnGoTo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Not (Asc(e.KeyChar) = 8) Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter runs the go-to button's click handler, so typing a number and pressing Enter navigates
    ''' just as a click does.
    ''' </summary>
    Private Sub GoToKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Enter Then
            btnGoTo.PerformClick()
        End If
    End Sub

#End Region


#Region "Creating Datatable"
    Protected Sub InitializeTable()
        Try
            ' Builds ExportTable with two columns of the same type; any exception is swallowed,
            ' which can leave the table with fewer columns.
            ExportTable = New DataTable(StringTable.ReadTextAt146Len10())
            ExportColumn = New DataColumn()

            ExportColumn.ColumnName = StringTable.ReadTextAt73860Len20()
            ExportColumn.DataType = System.Type.GetType(StringTable.ReadTextAt20064Len26())
            ExportTable.Columns.Add(ExportColumn)

            ' A fresh DataColumn is needed because a column already added to a table cannot be
            ' added again.
            ExportColumn = New DataColumn()
            ExportColumn.ColumnName = StringTable.ReadTextAt30590Len14()
            ExportColumn.DataType = System.Type.GetType(StringTable.ReadTextAt20064Len26())
            ExportTable.Columns.Add(ExportColumn)
        Catch ex As Exception
        End Try
    End Sub
#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Components IsNot Nothing Then
            Components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Any of the listed mouse or keyboard messages resets NetworkStatus.intEventcount to 0.
    ''' Returning False passes every message on to its control, so the filter only observes. It runs
    ''' only while it is registered with Application.AddMessageFilter.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case MouseMoveMessage, KeyDownMessage, LeftButtonDownMessage, RightButtonDownMessage, MiddleButtonDownMessage, XButtonDownMessage, MouseWheelMessage
                NetworkStatus.intEventcount = 0
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Calls the annotation paint routine directly with Graphics from CreateGraphics and an empty
    ''' rectangle, so annotations are redrawn without waiting for a normal paint cycle.
    ''' </summary>
    Private Sub PaintPictureBoxes()
        Dim index As Integer
        Dim picture As PictureBox
        Try
            For index = 0 To ItemList.Count - 1
                ' Every ItemList entry must be a PictureBox; any other entry makes CType throw,
                ' which is logged and skips the remaining boxes.
                picture = CType(ItemList(index), PictureBox)
                AnnotationEngine.pictureBox_Paint(picture, New PaintEventArgs(picture.CreateGraphics(), New Rectangle()))
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt82746Length68() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the key's last character matches a fixed marker; in that case it
    ''' fills the mark boxes from the database and shows their sum. Otherwise it returns False, and
    ''' on an exception it returns the Boolean default, False.
    ''' </summary>
    Private Function CalculateObtainedMarks(ByVal questionKey As String) As Boolean
        Dim adapter As SqlDataAdapter
        Dim lastChar As Object
        Dim marksData As DataSet
        Dim rowIndex As Integer
        Dim total As Double
        Dim index As Integer
        Dim marksTable As TableLayoutPanel
        Dim mark As Double
        Dim markBox As TextBox
        Try
            ' An empty key makes Substring get -1 and throw, which is caught and logged.
            lastChar = questionKey.Substring(Len(questionKey) - 1)
            marksData = New DataSet()
            adapter = New SqlDataAdapter()
            rowIndex = 0
            total = 0
            If lastChar.Equals(StringTable.ReadTextAt1752Len2()) Then
                ' The marks grid is taken to be the second child control of PBmarkdetails.
                marksTable = CType(PBmarkdetails.Controls(1), TableLayoutPanel)
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.DecodeStringAt72578Length58()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt87666Len10(), strasid)
                adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                adapter.Fill(marksData, StringTable.ReadTextAt2650Len10())
                ' Controls are visited in collection order. Each one whose type name matches the
                ' fixed name takes the next result row, using column index 3. If there are more
                ' such boxes than rows, the index error is caught and logged, and the total label
                ' is not updated.
                For index = 0 To marksTable.Controls.Count - 1
                    If marksTable.Controls(index).GetType().Name = StringTable.ReadTextAt4244Len14() Then
                        markBox = CType(marksTable.Controls(index), TextBox)
                        markBox.Text = marksData.Tables(0).Rows(rowIndex)(3).ToString()
                        ToolTip1.SetToolTip(markBox, StringTable.DecodeStringAt19290Length22() & marksData.Tables(0).Rows(rowIndex)(3).ToString())
                        mark = 0
                        ' A fixed word, compared case-insensitively, counts as 0; any other text
                        ' goes through CDbl. For example, "4", that word and "3.5" total 7.5.
                        ' Non-numeric text throws and is logged.
                        If UCase(markBox.Text) = StringTable.ReadTextAt810Len4() Then
                            mark = 0
                        Else
                            mark = CDbl(markBox.Text)
                        End If
                        total += Convert.ToDouble(mark)
                        rowIndex = rowIndex + 1
                    End If
                Next
                lblObtainedmark.Text = Convert.ToString(total)
                Return True
            End If
            Return False
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt70420Length26() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the local path of the question paper, built from the base directory, a fixed folder,
    ''' strQPID and a fixed extension. If that file already exists, the database is not queried. On
    ''' an outer exception it returns Nothing.
    ''' </summary>
    Private Function DownloadQuestionFile() As Object
        Dim bytesRead As Long
        Dim startIndex As Long
        Dim bufferSize As Integer
        Dim buffer() As Byte
        Try
            SignatureText = AppDomain.CurrentDomain.BaseDirectory
            SignatureText = SignatureText & StringTable.DecodeStringAt10718Length18()
            If Not File.Exists(SignatureText & StringTable.ReadTextAt5074Len2() & strQPID & StringTable.DecodeStringAt74698Length8()) Then
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.DecodeStringAt57626Length68()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), strQPID)
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                Reader = _command.ExecuteReader()
                Do While Reader.Read()
                    OutputName = SignatureText & StringTable.ReadTextAt5074Len2() & strQPID & StringTable.DecodeStringAt74698Length8()
                    ' Every row returned rewrites the same path from its start, because
                    ' OpenOrCreate does not truncate an existing file.
                    OutputStream = New FileStream(OutputName, FileMode.OpenOrCreate, FileAccess.Write)
                    Writer = New BinaryWriter(OutputStream)
                    bytesRead = 0
                    startIndex = 0
                    Try
                        ' GetBytes with a Nothing buffer returns the field's full length, so the
                        ' buffer covers the whole blob. For a 1000-byte field, the first read
                        ' returns 1000 and the loop writes it. The next read at offset 1000
                        ' returns 0, which ends the loop, and the final Write adds 0 bytes.
                        bufferSize = CInt(Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                        buffer = New Byte(bufferSize - 1) {}
                        bytesRead = Reader.GetBytes(0, startIndex, buffer, 0, bufferSize)
                        ' For an empty field, bufferSize is 0, so the loop is skipped and a
                        ' zero-length write leaves an empty file.
                        Do While bytesRead = bufferSize AndAlso bufferSize > 0
                            Writer.Write(buffer)
                            Writer.Flush()
                            startIndex = startIndex + bufferSize
                            bytesRead = Reader.GetBytes(0, startIndex, buffer, 0, bufferSize)
                        Loop
                        Writer.Write(buffer, 0, CInt(bytesRead))
                        Writer.Flush()
                        Writer.Close()
                    Catch ex As Exception
                        ' On a read or write failure the partial file is closed and deleted, and
                        ' no further rows are read.
                        Writer.Close()
                        File.Delete(OutputName)
                        EncryptedText = Nothing
                        Exit Do
                    End Try
                Loop
                Reader.Close()
            Else
                OutputName = SignatureText & StringTable.ReadTextAt5074Len2() & strQPID & StringTable.DecodeStringAt74698Length8()
            End If
            Return OutputName
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt67320Length40() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ensures the valuation folder exists, gets the question file, then looks up a decryption key
    ''' (column 0) and a file type (column 1, stored in ReportTitle). The type decides the extension
    ''' of the decrypted file. Inner failures are swallowed so that the viewer step in Finally still
    ''' runs.
    ''' </summary>
    Private Function PrepareValuationFiles() As Object
        Dim extensionIndex As Integer
        Dim fileName As String
        Dim inputFile As String
        Dim decryptKey As String
        Try
            If Not Directory.Exists(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + StringTable.ReadTextAt1492Len16()) Then
                Directory.CreateDirectory(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + StringTable.ReadTextAt1492Len16())
            End If
            inputFile = DownloadQuestionFile()
            fileName = inputFile
            Try
                DownloadQuestionFile()
                ' outfile is the input path with its fixed extension removed. If the extension is
                ' not found, LastIndexOf gives -1, Substring throws, and the inner catch swallows
                ' it.
                extensionIndex = fileName.LastIndexOf(CStr(StringTable.DecodeStringAt74698Length8()))
                outfile = inputFile.Substring(0, extensionIndex)
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.Text
                ' Single quotes in strQPID are doubled before it is placed in the SQL text, so a
                ' quote cannot end the string literal early.
                _command.CommandText = StringTable.DecodeStringAt66306Length108() & Replace(strQPID, "'", "''") & StringTable.ReadTextAt784Len2()
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                ' Clearing the table first stops Fill from appending to rows left from an earlier
                ' question paper.
                If _dataSet.Tables.Contains(StringTable.ReadTextAt63392Len30()) Then
                    _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Clear()
                End If
                _adapter.Fill(_dataSet, StringTable.ReadTextAt63392Len30())
                If Not _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Rows.Count = 0 Then
                    decryptKey = _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Rows(0)(0).ToString().Trim()
                    ReportTitle = _dataSet.Tables(CStr(StringTable.ReadTextAt63392Len30())).Rows(0)(1).ToString().Trim()
                    ' Only two type values produce a decrypted file; any other type leaves nothing
                    ' to display.
                    If ReportTitle.ToLower() = StringTable.ReadTextAt72302Len8() Then
                        EncDecFIles.CryptoHelp.DecryptFile(inputFile, outfile & StringTable.DecodeStringAt74370Length8(), decryptKey)
                    ElseIf ReportTitle.ToLower() = StringTable.ReadTextAt79560Len8() Then
                        EncDecFIles.CryptoHelp.DecryptFile(inputFile, outfile & StringTable.ReadTextAt79560Len8(), decryptKey)
                    End If
                End If
            Catch ex As Exception
            Finally
                Try
                    If ReportTitle.ToLower() = StringTable.ReadTextAt72302Len8() Then
                    ElseIf ReportTitle.ToLower() = StringTable.ReadTextAt79560Len8() Then
                        ' For the second type the viewer is pointed at the decrypted file and its
                        ' toolbar is hidden, but only if no source is loaded yet. Otherwise the
                        ' viewer is hidden. If ReportTitle is Nothing, ToLower throws and the
                        ' empty catch ignores it.
                        If AxAcroPDF2.src Is Nothing Then
                            AxAcroPDF2.src = outfile & StringTable.ReadTextAt79560Len8()
                            AxAcroPDF2.setShowToolbar(False)
                        Else
                            AxAcroPDF2.Visible = False
                        End If
                    End If
                Catch ex As Exception
                End Try
            End Try
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt62766Length42() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same key parsing as LoadQuestionMark, but the mark comes from an encrypted XML file instead
    ''' of the database. For flag values other than the two handled, it returns Percentage unchanged
    ''' from whatever call last set it.
    ''' </summary>
    Private Function LoadQuestionMarkFromFile(ByVal questionKey As String, ByVal questionType As String) As Object
        Dim marksData As DataSet
        Dim filePath As String
        Dim questionNumber As String
        Dim rows() As DataRow
        Try
            ' Key layout is questionId@sectionId@flag; for example "Q5@S1@X" gives strQuestionid
            ' "Q5", strQsectionid "S1" and strQflag "X". Fewer than three parts throw, are logged,
            ' and Nothing is returned.
            FilterValues = questionKey.Split("@"c)
            strQsectionid = FilterValues(1).Trim()
            strQuestionid = FilterValues(0).Trim()
            strQflag = FilterValues(2).Trim()
            If strQflag = StringTable.ReadTextAt13946Len2() Or strQflag = StringTable.ReadTextAt0Len2() Then
                questionNumber = QuestionNumberState.getquestionnumber(questionType, FilterValues(2).Trim())
                ' Every table in _dataSet is removed, not just the named one, and the XML read
                ' below replaces it. If the file is missing, the next lookup finds no table and
                ' throws.
                If _dataSet.Tables.Contains(StringTable.ReadTextAt1272Len18()) Then
                    _dataSet.Tables.Clear()
                End If
                marksData = New DataSet()
                filePath = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
                If File.Exists(filePath) Then
                    _dataSet = _xmlEncryptor.ReadEncryptedXML(filePath)
                End If
                If _dataSet.Tables(CStr(StringTable.ReadTextAt87358Len12())).Rows.Count > 0 Then
                    ' The filter is built from strQPID, the question id and the computed question
                    ' number, and only the first matching row is used. CInt rounds half to even,
                    ' so 2.5 becomes 2.
                    rows = _dataSet.Tables(CStr(StringTable.ReadTextAt87358Len12())).Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt45358Len36() & strQuestionid & StringTable.ReadTextAt44514Len34() & questionNumber & StringTable.ReadTextAt784Len2())
                    If rows.Length > 0 Then
                        Percentage = CInt(rows(0)(CStr(StringTable.ReadTextAt87358Len12())))
                    End If
                End If
            End If
            Return Percentage
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt43540Len40() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Looks up a question's mark with one of two stored procedures. For the two handled flags it
    ''' also passes the question number derived from questionType and the flag. The result goes to
    ''' Percentage and is returned.
    ''' </summary>
    Private Function LoadQuestionMark(ByVal questionKey As String, ByVal questionType As String) As Object
        Dim questionNumber As String
        Try
            FilterValues = questionKey.Split("@"c)
            strQsectionid = FilterValues(1).Trim()
            strQuestionid = FilterValues(0).Trim()
            strQflag = FilterValues(2).Trim()
            If strQflag = StringTable.ReadTextAt13946Len2() Or strQflag = StringTable.ReadTextAt0Len2() Then
                questionNumber = QuestionNumberState.getquestionnumber(questionType, FilterValues(2).Trim())
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt8888Len78()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), strQPID)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), FilterValues(1).Trim())
                _command.Parameters.AddWithValue(StringTable.ReadTextAt40662Len8(), FilterValues(0).Trim())
                _command.Parameters.AddWithValue(StringTable.ReadTextAt40496Len20(), questionNumber)
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                ' If the query returns no row, ExecuteScalar gives Nothing and CDbl turns it into
                ' 0. A DBNull value throws instead, is logged, and the function returns Nothing.
                Percentage = CDbl(_command.ExecuteScalar())
            Else
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt8888Len74()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), strQPID)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), FilterValues(1).Trim())
                _command.Parameters.AddWithValue(StringTable.ReadTextAt40662Len8(), FilterValues(0).Trim())
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                ' The two info entries bracket the database call in the log, so a hang or a slow
                ' query shows up between them.
                _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt38048Length162())
                Percentage = CDbl(_command.ExecuteScalar())
                _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt73388Length160())
            End If
            Return Percentage
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt43540Len40() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Function
End Class
