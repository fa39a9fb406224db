' Handles mouse, paint and click events for the page picture boxes and loads the answer-page
' images behind them. Each page handler first sets _currentPageIndex from the sender's Name. It
' forwards the event to AnnotationView only when PageRowsTable has no row for that page.
' ReadPageImages or AddAnnotationRow fill GraphDetailsTable with one image per row, and
' BuildPageViewers then scales each row's image and gives it to the control named after that row's
' index plus one. The annotation mode and state fields are shared by these handlers and reset when
' the question list opens.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports Annotation
Imports SignatureMasking
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits Form

    ''' <summary>
    ''' Shared by all instances of the form. A mouse down that switches to tick or cross mode sets
    ''' it to True, and opening the question list sets it back to False.
    ''' </summary>
    Private Shared _annotationPending As Boolean

    ''' <summary>
    ''' Cursor handles are cached after the first LoadCursorFromFile call and reused after that.
    ''' IntPtr.Zero means that cursor has not been loaded yet.
    ''' </summary>
    Private _captionCursorHandle, _tickCursorHandle, _crossCursorHandle As IntPtr

    ''' <summary>
    ''' When the clicked page has no matching row in PageRowsTable, this resets the annotation
    ''' state, binds the question dropdown to a filtered copy of the question table, and shows
    ''' pnlQuestion at the mouse position.
    ''' </summary>
    Protected Sub PopulateQuestionList(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' sender is late bound and its Name carries the page number. If reading Name fails,
            ' the error is swallowed and _currentPageIndex keeps its previous value.
            Me._currentPageIndex = sender.Name
        Catch ex As Exception

        End Try
        Dim foundRows() As DataRow
        ' The filter is a string-table prefix, then the page number, then a suffix. This
        ' conversion sits outside the Try, so a Name that is not numeric raises an exception out
        ' of the handler.
        foundRows = Me.PageRowsTable.Select(CStr(StringTable.ReadTextAt88864Len28()) & Convert.ToString(Convert.ToInt32(sender.Name)).ToString() & CStr(StringTable.ReadTextAt784Len2()))
        If foundRows.Length = 0 Then
            lblAnnotaionDesc.Visible = False
            _annotationActive = False
            _annotationMode = CStr(StringTable.ReadTextAt10Len2())
            _annotationState = ""
            _annotationPending = False
            ' The table is copied so that deleting row 0 leaves the dataset's own table untouched.
            ' AcceptChanges then removes the deleted row from the copy for good.
            Dim dtdisplayquestion As DataTable = _dataSet.Tables(CStr(StringTable.ReadTextAt22224Len30())).Copy()
            dtdisplayquestion.Rows(0).Delete()
            dtdisplayquestion.AcceptChanges()
            Try
                ' Filtering by recheck level happens only when the setting matches and the two
                ' characters at position 20 of QuestionId appear in the comma list. For example,
                ' with the list "01,03" and "03" at that position, the filter applies. If
                ' QuestionId is shorter than 22 characters, Substring throws and the empty Catch
                ' leaves the list unfiltered.
                If UCase(Valuation.strEnableRecheckingQuestions) = CStr(StringTable.ReadTextAt1378Len2()) And Array.IndexOf(Valuation.strEditLevelofRecheckingQuestionMarks.Split(","c), QuestionId.Substring(20, 2)) >= 0 Then

                    If _dataSet.Tables(CStr(StringTable.ReadTextAt8400Len50())).Rows.Count > 0 Then
                        Dim dtrechekcedquestion As DataTable
                        ' CopyToDataTable throws when Select returns no rows. The Catch then keeps
                        ' dtdisplayquestion as it was before this block.
                        dtrechekcedquestion = System.Data.DataTableExtensions.CopyToDataTable(_dataSet.Tables(CStr(StringTable.ReadTextAt22224Len30())).Select("RecheckLevel= 'Yes'"))
                        If dtrechekcedquestion.Rows.Count > 0 Then
                            Dim dt5 As DataTable
                            dt5 = System.Data.DataTableExtensions.CopyToDataTable(_dataSet.Tables(CStr(StringTable.ReadTextAt22224Len30())).Select("RecheckLevel='Yes'"))
                            If dt5.Rows.Count > 0 Then
                                dtdisplayquestion = dt5.Copy
                            End If
                        End If
                    Else
                        ' If the checked table has no rows, the dropdown ends up holding only the
                        ' placeholder row inserted below.
                        dtdisplayquestion.Clear()
                    End If
                End If
            Catch ex As Exception

            End Try
            Dim MyNewRow As DataRow
            ' A placeholder row is put at index 0 so that setting SelectedIndex to 0 selects it
            ' rather than a real question.
            MyNewRow = dtdisplayquestion.NewRow()
            MyNewRow.Item(CStr(StringTable.ReadTextAt60174Len18())) = StringTable.ReadTextAt474Len12()
            MyNewRow.Item(CStr(StringTable.ReadTextAt23318Len6())) = StringTable.ReadTextAt2000Len2()
            dtdisplayquestion.Rows.InsertAt(MyNewRow, 0)
            If dtdisplayquestion.Rows.Count > 0 Then
                ddlQuestionNo.DataSource = dtdisplayquestion
                ddlQuestionNo.DisplayMember = CStr(StringTable.ReadTextAt60174Len18())
                ddlQuestionNo.ValueMember = CStr(StringTable.ReadTextAt23318Len6())

            Else


                ddlQuestionNo.DataSource = Nothing
                ddlQuestionNo.Items.Clear()

                ddlQuestionNo.Items.Add(StringTable.ReadTextAt35216Len24())

            End If
            ddlQuestionNo.SelectedIndex = 0


            ' The marks box is cleared and disabled each time the panel opens, so no earlier entry
            ' carries over to the new question choice.
            txtmarks.Text = ""
            txtmarks.Enabled = False
            lblQuestionMarks.Text = ""
            ' The panel is placed where the mouse is, in the coordinates of its parent.
            pnlQuestion.Location = GetCursorClientPoint()

            pnlQuestion.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Converts the screen cursor position into client coordinates of pnlQuestion's parent, which
    ''' is the space that Location is measured in.
    ''' </summary>
    Private Function GetCursorClientPoint() As Point
        Dim clientPoint As Point = pnlQuestion.Parent.PointToClient(Cursor.Position)
        clientPoint = clientPoint
        Return clientPoint
    End Function

    ''' <summary>
    ''' Annotation drawing runs only for pages that have no row in PageRowsTable.
    ''' </summary>
    Private Sub OnPagePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim foundRows() As DataRow
        Try
            _currentPageIndex = sender.Name
        Catch ex As Exception

        End Try
        foundRows = Me.PageRowsTable.Select(CStr(StringTable.ReadTextAt88864Len28()) & Convert.ToString(Convert.ToInt32(sender.Name)).ToString() & CStr(StringTable.ReadTextAt784Len2()))

        If foundRows.Length = 0 Then
            AnnotationView.pictureBox_Paint(sender, e)

        End If
    End Sub
    Private Sub OnPageMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim foundRows() As DataRow

        Try
            _currentPageIndex = sender.Name
        Catch ex As Exception

        End Try
        ' A left button selects tick mode and a right button selects cross mode. The selected
        ' flags make the button handler run only when the mode actually changes. For example, two
        ' left clicks in a row call btnTick_Click once. When annotation is inactive, both flags
        ' are cleared so the next activation runs the handler again.
        If _annotationActive = True Then
            If (e.Button = Windows.Forms.MouseButtons.Right) Then
                If _crossSelected = False Then
                    _annotationPending = True
                    _annotationState = ""
                    _annotationMode = "Cross"
                    AnnotationView.btnCross_Click(sender, e)
                    _crossSelected = True
                    _tickSelected = False
                End If
            ElseIf (e.Button = Windows.Forms.MouseButtons.Left) Then
                If _tickSelected = False Then
                    _annotationPending = True
                    _annotationState = ""
                    _annotationMode = "Tick"
                    AnnotationView.btnTick_Click(sender, e)
                    _tickSelected = True
                    _crossSelected = False
                End If
            End If
        Else
            _crossSelected = False
            _tickSelected = False

        End If

        foundRows = Me.PageRowsTable.Select(CStr(StringTable.ReadTextAt88864Len28()) & Convert.ToString(Convert.ToInt32(sender.Name)).ToString() & CStr(StringTable.ReadTextAt784Len2()))

        If foundRows.Length = 0 Then
            ' Nothing is forwarded while _annotationMode holds the string-table value that
            ' PopulateQuestionList assigns, so opening the question list stops drawing until a
            ' tick or cross is chosen.
            If _annotationMode <> CStr(StringTable.ReadTextAt10Len2()) Then
                AnnotationView.pictureBox_MouseDown(sender, e)
            End If
        End If
    End Sub

    Private Sub OnPageMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim foundRows() As DataRow
        Try
            _currentPageIndex = sender.Name
        Catch ex As Exception

        End Try

        foundRows = Me.PageRowsTable.Select(CStr(StringTable.ReadTextAt88864Len28()) & Convert.ToString(Convert.ToInt32(sender.Name)).ToString() & CStr(StringTable.ReadTextAt784Len2()))



        If foundRows.Length = 0 Then
            If _annotationMode <> CStr(StringTable.ReadTextAt10Len2()) Then
                ' AnnotationView finishes the stroke first, and only then does storeAnnotation
                ' save it.
                AnnotationView.pictureBox_MouseUp(sender, e)
                storeAnnotation()
            End If
        End If
    End Sub
    'Set Cursor Type during Annotation
    Private Sub ApplyAnnotationCursor(ByVal sender As Object, ByVal e As System.EventArgs)


        Try
            _currentPageIndex = sender.Name
        Catch ex As Exception

        End Try
        ' Only the branch whose name matches _annotationState takes effect, and any other state
        ' leaves the cursor as it is. Failures are logged with the author id.
        Try
            Dim captionHandle, tickHandle, crossHandle As IntPtr

            If _annotationState = StringTable.ReadTextAt5626Len6() Then
                If _captionCursorHandle = IntPtr.Zero Then
                    _captionCursorHandle = LoadCursorFromFile(CStr(StringTable.ReadTextAt88062Len14()))
                End If
                captionHandle = _captionCursorHandle
                ' Reflection writes the Cursor object's internal "handle" field, so the one shared
                ' _annotationCursor instance shows whichever cursor file was loaded.
                _annotationCursor.GetType().InvokeMember("handle", BindingFlags.SetField Or BindingFlags.NonPublic _
                 Or BindingFlags.Public Or BindingFlags.Instance, Nothing, _annotationCursor, New Object() {captionHandle})
                Me.Cursor = _annotationCursor
            End If

            If _annotationState = "Tick" Then
                If _tickCursorHandle = IntPtr.Zero Then
                    _tickCursorHandle = LoadCursorFromFile("Tick.Cur")
                End If
                tickHandle = _tickCursorHandle
                _annotationCursor.GetType().InvokeMember("handle", BindingFlags.SetField Or BindingFlags.NonPublic _
                 Or BindingFlags.Public Or BindingFlags.Instance, Nothing, _annotationCursor, New Object() {tickHandle})
                Me.Cursor = _annotationCursor
            End If
            If _annotationState = "Cross" Then
                If _crossCursorHandle = IntPtr.Zero Then
                    _crossCursorHandle = LoadCursorFromFile(CStr(StringTable.ReadTextAt87316Len18()))
                End If
                crossHandle = _crossCursorHandle
                _annotationCursor.GetType().InvokeMember("handle", BindingFlags.SetField Or BindingFlags.NonPublic _
                  Or BindingFlags.Public Or BindingFlags.Instance, Nothing, _annotationCursor, New Object() {crossHandle})
                Me.Cursor = _annotationCursor
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt66460Len36()) & ex.Message)
        End Try
    End Sub

    Private Sub OnPageMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim foundRows() As DataRow
        Try
            _currentPageIndex = sender.Name
        Catch ex As Exception

        End Try

        foundRows = Me.PageRowsTable.Select(CStr(StringTable.ReadTextAt88864Len28()) & Convert.ToString(Convert.ToInt32(sender.Name)).ToString() & CStr(StringTable.ReadTextAt784Len2()))

        If foundRows.Length = 0 Then
            If _annotationMode <> CStr(StringTable.ReadTextAt10Len2()) Then
                AnnotationView.pictureBox_MouseLeave(sender, e)
            End If
        End If
        ' The cursor returns to the default on every leave, whether or not the page forwarded the
        ' event.
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub OnPageMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim foundRows() As DataRow
        Try
            _currentPageIndex = sender.Name
        Catch ex As Exception

        End Try
        foundRows = Me.PageRowsTable.Select(CStr(StringTable.ReadTextAt88864Len28()) & Convert.ToString(Convert.ToInt32(sender.Name)).ToString() & CStr(StringTable.ReadTextAt784Len2()))


        If foundRows.Length = 0 Then
            If _annotationMode <> CStr(StringTable.ReadTextAt10Len2()) Then
                Me.AnnotationView.pictureBox_MouseMove(sender, e)
            End If
        End If
    End Sub
    'Fetch Query
    Protected Sub LoadPageData()
        ' Runs a stored procedure with the asId and course id and refills one dataset table with
        ' the result.
        Try

            _imageValuation.OpenImageConnectionThread(PaperName)
            _imageCommand.Parameters.Clear()
            ' Allows the command up to 300 seconds.
            _imageCommand.CommandTimeout = 300
            _imageCommand.CommandType = CommandType.StoredProcedure
            _imageCommand.CommandText = CStr(StringTable.ReadTextAt34884Len76())
            _imageCommand.Parameters.AddWithValue("@asId", strasid)
            _imageCommand.Parameters.AddWithValue("@CourseId", strcourseid)

            _imageAdapter.SelectCommand = Me._imageCommand
            _imageCommand.Connection = _imageValuation.sqlconImage
            ' Without this Clear, Fill would add the new rows to those already in the table.
            If _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt33076Len36())) Then
                _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Clear()
            End If
            _imageAdapter.Fill(_dataSet, CStr(StringTable.ReadTextAt33076Len36()))

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt33068Len48()) & ex.Message)
        Finally
            ' Closes the connection if it is still open, whether the fill succeeded or failed.
            If _imageValuation.sqlconImage.State = ConnectionState.Open Then
                _imageValuation.CloseImageConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads every image row for the given page file and adds each one to GraphDetailsTable,
    ''' masking a strip first when masking is enabled.
    ''' </summary>
    Protected Sub ReadPageImages(ByVal filename As String)
        Try
            Dim maskColor As Color
            ' An all-zero RGB setting falls back to gray. For example, (0,0,0) gives Gray, while
            ' (255,0,0) gives red.
            If Valuation.intStripMaskingR = 0 And Valuation.intStripMaskingG = 0 And Valuation.intStripMaskingB = 0 Then
                maskColor = Color.Gray
            Else
                maskColor = Color.FromArgb(Valuation.intStripMaskingR, Valuation.intStripMaskingG, Valuation.intStripMaskingB)
            End If
            Dim bytGetValue As Byte()
            Dim pageBitmap As Bitmap
            Dim pageRow As DataRow
            Dim stripBlocking As clsStripBlocking
            Dim maskArea As Rectangle
            NetworkStatus.intEventcount = 0
            _imageValuation.OpenImageConnectionThread(PaperName)
            _imageCommand.Parameters.Clear()
            _imageCommand.CommandTimeout = 300
            _imageCommand.CommandType = CommandType.StoredProcedure
            _imageCommand.CommandText = CStr(StringTable.ReadTextAt77490Len82())
            _imageCommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt25432Len14()), filename)
            _imageCommand.Parameters.AddWithValue("@CourseId", strcourseid)
            _imageCommand.Parameters.AddWithValue(CStr(StringTable.ReadTextAt25218Len16()), _maskMode)
            _imageAdapter.SelectCommand = Me._imageCommand
            _imageCommand.Connection = _imageValuation.sqlconImage
            ' Column 0 of each reader row holds the image bytes. _rowsRead records whether any row
            ' came back.
            _imageReader = _imageCommand.ExecuteReader()
            _rowsRead = False
            While _imageReader.Read() = True
                _rowsRead = True
                ' With masking on, mode 0 stores the masked result from ProcessByteArray and mode
                ' 1 stores the raw bytes. The row is added before its image column is set, which
                ' works because pageRow refers to the row already in the table.
                If Valuation.strisStripMasking.ToUpper = CStr(StringTable.ReadTextAt1378Len2()) Then
                    maskArea = New Rectangle(Valuation.intStripMaskingX, Valuation.intStripMaskingY, Valuation.intStripMaskingWidth, Valuation.intStripMaskingHeight)
                    Dim imageStream As New System.IO.MemoryStream()
                    bytGetValue = CType((_imageReader.Item(0)), Byte())
                    imageStream.Write(bytGetValue, 0, bytGetValue.Length)
                    pageBitmap = New Bitmap(imageStream)
                    pageRow = GraphDetailsTable.NewRow()
                    pageRow("pageno") = filename
                    GraphDetailsTable.Rows.Add(pageRow)
                    stripBlocking = New clsStripBlocking()
                    If _maskMode = 0 Then
                        pageRow(CStr(StringTable.ReadTextAt72380Len18())) = (stripBlocking.ProcessByteArray(pageBitmap, GraphPath, maskColor, maskArea))
                    ElseIf _maskMode = 1 Then
                        pageRow(CStr(StringTable.ReadTextAt72380Len18())) = bytGetValue
                    End If
                    ' The decoded bitmap and its stream are disposed only on the success path.
                    pageBitmap.Dispose()
                    imageStream.Dispose()
                ElseIf (_maskMode = 1 Or Valuation.strisStripMasking.ToUpper = CStr(StringTable.ReadTextAt10Len2())) Then

                    Dim bytesRead As Long = 0
                    Dim readOffset As Long = 0
                    ' A GetBytes call with a Nothing buffer returns the field's total length,
                    ' which sizes the array. The second call then reads the whole field into it.
                    Dim imageLength As Integer = _imageReader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                    Dim imageBytes(imageLength - 1) As Byte
                    bytesRead = _imageReader.GetBytes(0, readOffset, imageBytes, 0, imageLength)
                    pageRow = GraphDetailsTable.NewRow()
                    pageRow("pageno") = filename
                    pageRow(CStr(StringTable.ReadTextAt72380Len18())) = imageBytes
                    GraphDetailsTable.Rows.Add(pageRow)
                End If
            End While
            ' The reader is closed before its connection. The Finally block closes the connection
            ' again only if it is still open.
            _imageReader.Close()
            _imageValuation.CloseImageConnection()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & " " & "ViewImage: " & " " & ex.Message)
        Finally
            If _imageValuation.sqlconImage.State = ConnectionState.Open Then
                _imageValuation.CloseImageConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds a page row from bytes the caller already has, in the same shape ReadPageImages
    ''' produces, so BuildPageViewers can render it.
    ''' </summary>
    Protected Sub AddAnnotationRow(ByVal filename As String, ByVal bytGetValue As Byte())
        Dim pageRow As DataRow
        pageRow = GraphDetailsTable.NewRow()
        pageRow("pageno") = filename
        pageRow(CStr(StringTable.ReadTextAt72380Len18())) = bytGetValue
        GraphDetailsTable.Rows.Add(pageRow)

    End Sub

    ''' <summary>
    ''' Deletes .tif files, files matching a string-table pattern, and .pdf files in the folder and
    ''' all its subfolders. An UnauthorizedAccessException stops any deletions still to come, and
    ''' other exceptions are not caught here.
    ''' </summary>
    Private Sub DeleteTemporaryFiles(ByVal path As String)
        Dim filePath As String

        Try
            Dim tifs As String()
            tifs = System.IO.Directory.GetFiles(path, "*.tif", System.IO.SearchOption.AllDirectories)
            For Each filePath In tifs
                File.Delete(filePath)

            Next
            Dim jpgs As String()
            jpgs = System.IO.Directory.GetFiles(path, CStr(StringTable.ReadTextAt60406Len10()), System.IO.SearchOption.AllDirectories)
            For Each filePath In jpgs
                File.Delete(filePath)

            Next

            Dim gifs As String()
            gifs = System.IO.Directory.GetFiles(path, "*.pdf", System.IO.SearchOption.AllDirectories)
            For Each filePath In gifs
                File.Delete(filePath)
            Next

        Catch UnauthorizedEx As UnauthorizedAccessException


        End Try

    End Sub
    ''' <summary>
    ''' For each page number in the comma list, copies the same source file from the application
    ''' folder into the valuation folder under strasid, naming it after the page. Targets that
    ''' already exist are skipped. For example, the list "3,7" yields two target files.
    ''' </summary>
    Private Sub CopyPageFiles()
        Dim pageDetails As String

        Dim pageNumbers As String()
        Dim index As Integer
        Dim sourcePath As String
        Dim targetPath As String
        Dim pageFolder As String
        Try
            pageDetails = Valuation.intmaskedpagedetails
            pageNumbers = pageDetails.Split(","c)
            For index = 0 To pageNumbers.Length - 1
                pageFolder = CStr(StringTable.ReadTextAt2000Len2()) & pageNumbers(index).ToString()
                sourcePath = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt56840Len30())
                ' The target path is the valuation folder, then strasid, then the page folder name
                ' with a string-table suffix.
                targetPath = getfolderpathforvaluation() + "\" + strasid + "\" + pageFolder + StringTable.ReadTextAt23826Len8()
                If System.IO.File.Exists(targetPath) = False Then
                    System.IO.File.Copy(sourcePath, targetPath, True)
                End If
            Next

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt80458Len44()) & ex.Message)

        End Try
    End Sub

    Public Function getfolderpathforvaluation() As Object
        Return ScreenHelper.GetLogFilePath(Me)

    End Function


    Public Sub gettotalpagecount()
        ScreenHelper.LoadQuestionCount(Me)
    End Sub

    Public Function getAnswerFile() As Object
        Return ScreenHelper.DownloadQuestionFileFromDatabase(Me)

    End Function

    Private Sub OnZoomInClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The connection-failure dialog is modal, and the viewer logic below still runs after it
        ' closes.
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            DVS.frmConnectionFailure.ShowDialog()
        End If
        ' Without loaded pages, an information message is shown instead of the viewer.
        If _hasPages = True Then
            ShowGraphViewer()
        Else
            MessageBox.Show(CStr(StringTable.ReadBlobText_7300_54()), CStr(StringTable.ReadBlobText_6198_22()), MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub
    ''' <summary>
    ''' Opens frmGraphViewer for the current page unless that page appears in the masked-page list,
    ''' in which case only a message is shown.
    ''' </summary>
    Private Sub ShowGraphViewer()
        Dim pageDetails As String

        Dim pageNumbers As String()
        Dim index As Integer
        Dim graphViewer As frmGraphViewer

        Dim isMaskedPage As Boolean

        Try
            pageDetails = Valuation.intmaskedpagedetails
            pageNumbers = pageDetails.Split(","c)
            For index = 0 To pageNumbers.Length - 1
                ' Any matching entry marks the page as masked, and the loop still checks every
                ' entry.
                If (pageNumbers(index) = CInt(PageViewer.Name)) Then
                    isMaskedPage = True
                End If
            Next
            If (isMaskedPage = True) Then
                MsgBox(StringTable.ReadTextAt65068Len90(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
            Else
                graphViewer = New frmGraphViewer("", PageViewer.Name.ToString(), GraphDetailsTable)
                graphViewer.ShowDialog()
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & " " & "Graphload: " & " " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each row of GraphDetailsTable, decodes the image, scales it to 1.5 times its size, and
    ''' assigns it to the control whose name is the row index plus one. The left and right column
    ''' panels grow as pages are added.
    ''' </summary>
    Private Sub BuildPageViewers(ByVal AnswerFile As String)
        Dim pageIndex As Integer
        Dim pageKey As String
        Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(AnswerFile)
        For pageIndex = 0 To GraphDetailsTable.Rows.Count - 1
            pageKey = pageIndex

            LoadedPages.Add(pageKey)
            PBPage.AutoScroll = True
            PBPage.HorizontalScroll.Enabled = True
            PBPage.VerticalScroll.Enabled = True
            Dim imageStream As System.IO.MemoryStream
            Dim pageBitmap As Bitmap
            Dim bytGetValue As Byte()

            bytGetValue = GraphDetailsTable.Rows.Item(pageKey).Item(CStr(StringTable.ReadTextAt72380Len18()))
            imageStream = New System.IO.MemoryStream(bytGetValue)
            ' The image is copied into a new Bitmap because an image loaded by Image.FromStream
            ' needs its stream open. The copy lets the stream and the original be disposed here.
            Dim decodedImage As Image = Image.FromStream(imageStream)
            pageBitmap = New Bitmap(decodedImage)
            decodedImage.Dispose()
            imageStream.Dispose()

            ' Only pages up to 2600 pixels wide after scaling are shown. For example, a width of
            ' 1700 scales to 2550 and is drawn, while 1800 would give 2700 and shows a message
            ' instead.
            If (CInt(pageBitmap.Width * 1.5) <= 2600) Then

                ScaledBitmap = New Bitmap(CInt(pageBitmap.Width * 1.5), CInt(pageBitmap.Height * 1.5))

                Dim pageGraphics As Graphics = Graphics.FromImage(ScaledBitmap)

                ' The image is drawn one pixel beyond the target size on each axis.
                pageGraphics.DrawImage(pageBitmap, 0, 0, ScaledBitmap.Width + 1, ScaledBitmap.Height + 1)
                pageGraphics.Dispose()

                PageWidth = ScaledBitmap.Width
                PageHeight = ScaledBitmap.Height
                Try


                    ' Searches all nested controls. Indexing (0) throws when no control has that
                    ' name, and the empty Catch then skips this page's layout.
                    Dim foundControl As Object = Me.Controls.Find((pageIndex + 1).ToString(), True)(0)
                    PageViewer = foundControl
                    ' Properties are set by their string names through late binding, so
                    ' PageViewer's type is not fixed here.
                    CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Let, ScaledBitmap)
                    CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Let, ScaledBitmap.Width)
                    CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Let, ScaledBitmap.Height)

                    ' Rows at index 25 or below grow the left column, and later rows grow the
                    ' right column, each only while that column is under 950 wide. The height
                    ' grows by a third of the scaled height, so a 3300-pixel scaled page adds
                    ' 1100. The column's width is set to the viewer's width.
                    If CInt(pageKey) <= 25 And LeftColumnPanel.Width < 950 Then
                        Dim newHeight As Integer
                        newHeight = LeftColumnPanel.Height + (ScaledBitmap.Height / 3)
                        LeftColumnPanel.Width = CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get)
                        LeftColumnPanel.Height = newHeight
                        Dim rightLocation As Point
                        rightLocation = RightColumnPanel.Location
                        ' The right column moves down by the same amount the left column grew and
                        ' is placed at X 0.
                        RightColumnPanel.Location = New Point(0, rightLocation.Y + (ScaledBitmap.Height / 3))

                    ElseIf CInt(pageKey) > 25 And RightColumnPanel.Width < 950 Then

                        Dim newHeight As Integer
                        newHeight = RightColumnPanel.Height + (ScaledBitmap.Height / 3)
                        RightColumnPanel.Width = CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get)
                        RightColumnPanel.Height = newHeight

                    End If
                    PBPage.AutoScroll = True
                    PBPage.VerticalScroll.Enabled = True
                    PBPage.HorizontalScroll.Enabled = True

                Catch ex As Exception

                End Try
            Else

                MessageBox.Show(CStr(StringTable.ReadTextAt59930Len82()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Only the unscaled bitmap is disposed. ScaledBitmap stays alive because the viewer
            ' now shows it.
            pageBitmap.Dispose()

        Next

    End Sub

End Class
