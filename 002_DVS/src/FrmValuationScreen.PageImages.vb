' Turns the page images held in _fileTable into a scrollable on-screen layout and routes mouse
' events on each image to annotation and signature handling. LoadStripImages fills _fileTable from
' a stored procedure and AddImageRow appends single rows; LoadImages then builds a picture box,
' number label and thin separator for each row, spreading them by index over four table layouts on
' two pages. Every mouse handler first looks in _annotationTable for a row matching the picture
' box's Tag and forwards to AnnotationControl only when none is found. Double-clicking an image
' opens the question panel at the cursor, with a placeholder row at the top of its list.
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.IO
Imports System.Math
Imports System.Resources
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports log4net
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.Xml.Serialization.XmlSerializer
Imports System.Data
Imports System.Threading.Thread
Imports System.Exception
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared fields hold one value for every open instance of the form. The three cursor handles
    ''' below are filled the first time each hover state is seen and then reused, so each cursor
    ''' file is read once per process.
    ''' </summary>
    Private Shared _annotationActive As Boolean
    Private Shared _hoverCursorHandle As IntPtr
    Private Shared _hoverCursorHandle1 As IntPtr
    Private Shared _hoverCursorHandle2 As IntPtr
    ' True while the last placeholder went into a copy, so row 0 of the shared table is a question.
    Private _placeholderInCopy As Boolean


    ''' <summary>
    ''' Each row yields three controls (picture, label, separator) in consecutive layout rows, which
    ''' is why every RowCount is set to three times the row count. Heights start at zero and grow as
    ''' images are added, so each panel ends exactly as tall as its content. _imageRowIndex is a
    ''' field, not a loop local, and keeps its last value after the loop.
    ''' </summary>
    Protected Sub LoadImages()
        Try
            ClearPageLayout()
            InitializeUI()

            _answerLayoutPanel.ColumnCount = 1
            ' RowCount is sized for all images even though each panel receives only a slice of
            ' them, because _scrollStep keeps counting across panels.
            _answerLayoutPanel.RowCount = _fileTable.Rows.Count() * 3
            _answerLayoutPanel.Height = 0

            _markLayoutPanel.ColumnCount = 1
            _markLayoutPanel.RowCount = _fileTable.Rows.Count() * 3
            _markLayoutPanel.Height = 0
            _mainLayoutPanel.ColumnCount = 1
            _mainLayoutPanel.RowCount = _fileTable.Rows.Count() * 3
            _mainLayoutPanel.Height = 0

            _bottomLayoutPanel.Height = 0

            For _imageRowIndex = 0 To _fileTable.Rows.Count() - 1
                Dim picturebox1 As New PictureBox()
                Dim lbl1 As New Label
                lbl1.AutoSize = True
                AddHandler picturebox1.Click, AddressOf Me.OnImageClick
                AddHandler picturebox1.DoubleClick, AddressOf Me.OnImageDoubleClick
                AddHandler picturebox1.MouseMove, AddressOf Me.OnImageMouseMove
                AddHandler picturebox1.Paint, AddressOf Me.OnImagePaint
                AddHandler picturebox1.MouseDown, AddressOf Me.OnImageMouseDown
                AddHandler picturebox1.MouseUp, AddressOf Me.OnImageMouseUp
                AddHandler picturebox1.MouseHover, AddressOf Me.OnImageHover
                AddHandler picturebox1.MouseLeave, AddressOf Me.OnImageMouseLeave

                ' The MemoryStream is left open because GDI+ requires the source stream of an
                ' image to stay open for the image's lifetime.
                Dim blob As Byte() = DirectCast(_fileTable.Rows(_imageRowIndex)(StringTable.ReadTextAt72380Len18()), Byte())
                Dim stream As New MemoryStream(blob)
                picturebox1.Image = Image.FromStream(stream)
                ' The 12-pixel addition leaves a 6-pixel margin on each side around the centred
                ' image, e.g. a 1000 x 1400 image gives a 1012 x 1412 box.
                picturebox1.Width = picturebox1.Image.Width + 12
                picturebox1.Height = picturebox1.Image.Height + 12
                picturebox1.SizeMode = PictureBoxSizeMode.CenterImage
                ' The picture box, its label and its separator all share the 1-based page number
                ' as Name.
                picturebox1.Name = CStr(_imageRowIndex + 1)
                lbl1.Name = CStr(_imageRowIndex + 1)
                _pendingItems.Add(picturebox1)
                ' With signature masking switched on, each image gets one row in _maskTable
                ' carrying the configured point and one in _maskTable2 carrying a fixed point of
                ' 1,1; both tables are written to XML after the loop.
                If UCase(Valuation.strisSignatureMasked) = StringTable.ReadTextAt1378Len2() Then
                    _maskRow = _maskTable.NewRow()
                    _maskRow(StringTable.ReadTextAt6284Len10()) = _imageRowIndex + 1
                    _maskRow(StringTable.ReadTextAt29056Len24()) = picturebox1.Name
                    _maskRow(StringTable.ReadTextAt28428Len26()) = StringTable.ReadTextAt2040Len12()
                    _maskRow(StringTable.ReadTextAt3350Len12()) = Valuation.intPointX
                    _maskRow(StringTable.ReadTextAt3088Len12()) = Valuation.intPointy
                    _maskTable.Rows.Add(_maskRow)

                    _maskRow2 = _maskTable2.NewRow()
                    _maskRow2(StringTable.ReadTextAt6284Len10()) = _imageRowIndex + 1
                    _maskRow2(StringTable.ReadTextAt29056Len24()) = picturebox1.Name
                    _maskRow2(StringTable.ReadTextAt3350Len12()) = 1
                    _maskRow2(StringTable.ReadTextAt3088Len12()) = 1
                    _maskTable2.Rows.Add(_maskRow2)
                End If
                Dim panel As New Panel()
                panel.Name = CStr(_imageRowIndex + 1)
                panel.Height = 5
                panel.Width = picturebox1.Width
                panel.BorderStyle = BorderStyle.FixedSingle
                panel.BackColor = Color.White

                picturebox1.Anchor = AnchorStyles.None
                panel.Anchor = AnchorStyles.None
                lbl1.Anchor = AnchorStyles.None
                Dim pointLocation As New Point(0, 0)
                ' Indices 0 to 35 (36 images) go to _answerLayoutPanel and 36 to 73 (38 images) to
                ' _markLayoutPanel, both on PBPage; 74 to 109 (36 images) go to _mainLayoutPanel
                ' and 110 to 149 (40 images) to _bottomLayoutPanel, both on PBPage2. An index of
                ' 150 or more matches no branch, so its picture box is created and queued but
                ' placed on neither page.
                If _imageRowIndex <= 35 Then

                    lbl1.Text = CStr(_imageRowIndex + 1)
                    ' Each point records the panel's width and its accumulated height before this
                    ' image is added, i.e. the vertical offset where the image will start.
                    pointLocation.X = _answerLayoutPanel.Width
                    pointLocation.Y = _answerLayoutPanel.Height
                    _historyList.Add(pointLocation)
                    ' Since three controls are added per image, Controls.Count is a multiple of
                    ' three here, so the first image keeps the current _scrollStep and later ones
                    ' move one past the previous separator. Starting from 0, image 0 takes rows 0
                    ' to 2, image 1 rows 3 to 5 and image 35 rows 105 to 107.
                    If (_answerLayoutPanel.Controls.Count Mod 3 <> 0 Or _answerLayoutPanel.Controls.Count = 0) Then
                        If _answerLayoutPanel.Controls.Count = 0 Then
                            _scrollStep = _scrollStep
                        Else
                            _scrollStep = _scrollStep + 1
                        End If
                    Else
                        _scrollStep = _scrollStep + 1
                    End If
                    ' Width is reassigned for every image, so the last image in this range decides
                    ' the final panel width.
                    If (picturebox1.Width > 1010) Then
                        _answerLayoutPanel.Width = picturebox1.Width + 20
                    Else
                        _answerLayoutPanel.Width = PBPage.Width - 20
                    End If

                    ' Each image adds picture height + label height + separator height (5) + 5
                    ' spacing; an 812-pixel picture box with a 13-pixel label adds 835.
                    _answerLayoutPanel.Height = _answerLayoutPanel.Height + (picturebox1.Height + lbl1.Height + panel.Height) + 5


                    _answerLayoutPanel.Controls.Add(picturebox1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1

                    _answerLayoutPanel.Controls.Add(lbl1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _answerLayoutPanel.Controls.Add(panel, 0, _scrollStep)

                    PBPage.Controls.Add(_answerLayoutPanel)
                    _layoutOffset = _layoutOffset + 2

                ElseIf _imageRowIndex > 35 And _imageRowIndex < 74 Then
                    lbl1.Text = CStr(_imageRowIndex + 1)
                    pointLocation.X = _markLayoutPanel.Width
                    ' The mark panel sits directly below the answer panel on the same page, so the
                    ' recorded offset includes the answer panel's full height.
                    pointLocation.Y = _answerLayoutPanel.Height + _markLayoutPanel.Height
                    _historyList.Add(pointLocation)
                    ' The first image of this range places the mark panel just below the answer
                    ' panel, whose height is final at that point.
                    If (_imageRowIndex = 36) Then
                        Dim pointLocation1 As New Point(0, _answerLayoutPanel.Height)
                        _markLayoutPanel.Location = pointLocation1
                    End If

                    _markLayoutPanel.Width = PBPage.Width - 20
                    _markLayoutPanel.Height = _markLayoutPanel.Height + (picturebox1.Height + lbl1.Height + panel.Height) + 5
                    ' Here _scrollStep always advances before the picture, continuing after the
                    ' answer panel's last row; with the answer panel ending at row 107, image 36
                    ' lands in row 108.
                    _scrollStep = _scrollStep + 1
                    _markLayoutPanel.Controls.Add(picturebox1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _markLayoutPanel.Controls.Add(lbl1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _markLayoutPanel.Controls.Add(panel, 0, _scrollStep)

                    PBPage.Controls.Add(_markLayoutPanel)

                ElseIf _imageRowIndex >= 74 And _imageRowIndex < 110 Then
                    lbl1.Text = CStr(_imageRowIndex + 1)
                    pointLocation.X = _mainLayoutPanel.Width
                    pointLocation.Y = _mainLayoutPanel.Height
                    _historyList.Add(pointLocation)
                    ' _mainLayoutPanel starts empty at index 74, so its first picture reuses the
                    ' current _scrollStep, which is free in this panel.
                    If (_mainLayoutPanel.Controls.Count Mod 3 <> 0 Or _mainLayoutPanel.Controls.Count = 0) Then
                        If _mainLayoutPanel.Controls.Count = 0 Then
                            _scrollStep = _scrollStep
                        Else
                            _scrollStep = _scrollStep + 1
                        End If
                    Else
                        _scrollStep = _scrollStep + 1
                    End If

                    _mainLayoutPanel.Width = PBPage2.Width - 20
                    _mainLayoutPanel.Height = _mainLayoutPanel.Height + (picturebox1.Height + lbl1.Height + panel.Height) + 5

                    _mainLayoutPanel.Controls.Add(picturebox1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _mainLayoutPanel.Controls.Add(lbl1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _mainLayoutPanel.Controls.Add(panel, 0, _scrollStep)

                    PBPage2.Controls.Add(_mainLayoutPanel)
                    _layoutOffset = _layoutOffset + 2

                ElseIf _imageRowIndex >= 110 And _imageRowIndex < 150 Then
                    lbl1.Text = CStr(_imageRowIndex + 1)
                    pointLocation.X = _mainLayoutPanel.Width
                    pointLocation.Y = _mainLayoutPanel.Height + _bottomLayoutPanel.Height
                    _historyList.Add(pointLocation)
                    ' As with the mark panel, the bottom panel is anchored under the main panel
                    ' once, when the first image of its range arrives.
                    If (_imageRowIndex = 110) Then
                        Dim pointLocation2 As New Point(0, _mainLayoutPanel.Height)
                        _bottomLayoutPanel.Location = pointLocation2
                    End If

                    _bottomLayoutPanel.Width = PBPage2.Width - 20
                    _bottomLayoutPanel.Height = _bottomLayoutPanel.Height + (picturebox1.Height + lbl1.Height + panel.Height) + 5
                    _scrollStep = _scrollStep + 1
                    _bottomLayoutPanel.Controls.Add(picturebox1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _bottomLayoutPanel.Controls.Add(lbl1, 0, _scrollStep)
                    _scrollStep = _scrollStep + 1
                    _bottomLayoutPanel.Controls.Add(panel, 0, _scrollStep)

                    PBPage2.Controls.Add(_bottomLayoutPanel)
                End If

            Next

            PBPage.AutoScroll = True
            PBPage.HorizontalScroll.Enabled = True
            PBPage.VerticalScroll.Enabled = True

            PBPage2.AutoScroll = True
            PBPage2.HorizontalScroll.Enabled = True
            PBPage2.VerticalScroll.Enabled = True

            ' A DataTable can belong to only one DataSet, so this step assumes the mask tables are
            ' not already in another set; otherwise the exception lands in the Catch below and the
            ' XML is not written.
            _exportDataSet.Tables.Add(_maskTable2)
            _exportDataSet.Tables.Add(_maskTable)
            _exportDataSet.WriteXml(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt88204Len40())


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt1860Len34() & ex.Message)
        End Try

        ''Code to modify tab name
        If (TotalPageCount < 75) Then
            TabPage5.Text = StringTable.ReadTextAt702Len18() & TotalPageCount.ToString()
            tbcImages.TabPages.RemoveAt(1)

        Else
            TabPage5.Text = StringTable.ReadTextAt702Len24()
            TabPage6.Text = StringTable.ReadTextAt256Len22() & TotalPageCount.ToString()
        End If
    End Sub
    ''' <summary>
    ''' Pages are matched by comparing the Tag as text to each number from 0 to the row count
    ''' inclusive. A match remembers the sender and focuses whichever page holds it, found through
    ''' the picture box's grandparent (the page containing its layout panel).
    ''' </summary>
    Protected Sub OnImageClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim imageTrack As Integer = 1
            Dim imageTagId As String
            For imageTrack = 0 To _fileTable.Rows.Count
                imageTagId = imageTrack.ToString()

                If imageTagId = sender.Tag() Then
                    Me._lastClickedSender = sender
                    If CType(sender, PictureBox).Parent.Parent.Name = StringTable.ReadTextAt15078Len12() Then
                        PBPage.Focus()
                    Else
                        PBPage2.Focus()
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt67132Len26() & ex.Message)
        End Try

        ' A row in _annotationTable for this page's number blocks forwarding; only pages without
        ' one pass the click to the signature handler and to AnnotationControl. This step runs
        ' outside the Try, so a Tag that cannot be converted to an integer throws to the caller.
        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        If drr.Length = 0 Then
            If UCase(Valuation.strisSignatureMasked) = StringTable.ReadTextAt1378Len2() Then
                _signatureHandler.pictureBox_MouseClick(sender, e)
            End If
            If Not _annotationText = StringTable.ReadTextAt10Len2() Then
                AnnotationControl.pictureBox_MouseClick(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works only for pages without an annotation row. It switches annotation mode off and sets
    ''' _annotationText to the value the other handlers treat as "do not forward", then fills
    ''' ddlQuestionNo and shows pnlQuestion at the cursor.
    ''' </summary>
    Protected Sub OnImageDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        Dim dr As System.Data.DataRow
        Dim dt As System.Data.DataTable
        Dim location1 As Point
        If drr.Length = 0 Then
            lblAnnotaionDesc.Visible = False
            _isAnnotationMode = False
            _annotationText = StringTable.ReadTextAt10Len2()
            _annotationState = ""
            _annotationActive = False
            dt = _dataSet.Tables(StringTable.ReadTextAt22224Len30())
            ' Row 0 is removed unless the last placeholder went into a copy, and a fresh
            ' placeholder is inserted at index 0 below. While dt is still this shared table,
            ' repeated double-clicks therefore keep a single placeholder on top. An empty table
            ' throws here, outside the Try.
            If Not _placeholderInCopy Then dt.Rows(0).Delete()
            ' AcceptChanges turns the deleted row into a real removal, so the remaining rows shift
            ' up and index 0 is free for the new placeholder.
            dt.AcceptChanges()
            Try
                ' For a reviewer with rechecking enabled, the list is narrowed to questions marked
                ' re-attempted or read-only, provided rows exist for this page. CopyToDataTable
                ' throws on an empty query, and the empty Catch then leaves dt as the shared
                ' table.
                If UCase(Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2() And UCase(Valuation.strroleid) = Valuation.strReviwerlogin Then
                    If _dataSet.Tables(StringTable.ReadTextAt8400Len50()).Rows.Count > 0 Then
                        Dim newdt As DataTable = (From dataRow In _dataSet.Tables(StringTable.ReadTextAt22224Len30())
                                                  Where dataRow.Field(Of String)(clsPDFValuation.strrno) = sender.Tag).CopyToDataTable()
                        If newdt.Rows.Count > 0 Then
                            Dim newdtQuestions As DataTable = (From dataRow1 In _dataSet.Tables(StringTable.ReadTextAt22224Len30())
                                                               Where dataRow1.Field(Of Boolean)(clsPDFValuation.strReAttempted) = True Or dataRow1.Field(Of Boolean)(clsPDFValuation.strReadonly) = True).CopyToDataTable()
                            If newdtQuestions.Rows.Count > 0 Then
                                dt = newdtQuestions.Copy
                            End If
                        End If
                    Else
                        ' Without rows in that table the shared question table itself is emptied,
                        ' so the list shows only the placeholder.
                        dt.Clear()
                    End If
                End If
            Catch ex As Exception

            End Try

            dr = dt.NewRow()
            dr(StringTable.ReadTextAt60174Len18()) = StringTable.ReadTextAt474Len12()
            dr(StringTable.ReadTextAt23318Len6()) = StringTable.ReadTextAt2000Len2()
            dt.Rows.InsertAt(dr, 0)
            ' Recording whether dt is a copy decides whether the next double-click deletes row 0
            ' of the shared table.
            _placeholderInCopy = dt IsNot _dataSet.Tables(StringTable.ReadTextAt22224Len30())
            If dt.Rows.Count > 0 Then
                ddlQuestionNo.DataSource = dt
                ddlQuestionNo.DisplayMember = StringTable.ReadTextAt60174Len18()
                ddlQuestionNo.ValueMember = StringTable.ReadTextAt23318Len6()
            Else
                ddlQuestionNo.DataSource = Nothing
                ddlQuestionNo.Items.Clear()
                ddlQuestionNo.Items.Add(StringTable.ReadTextAt35216Len24())
            End If
            ' Index 0 is the placeholder, and the marks box stays empty and disabled with nothing
            ' chosen.
            ddlQuestionNo.SelectedIndex = 0
            txtmarks.Text = ""
            txtmarks.Enabled = False
            lblQuestionMarks.Text = ""
            location1 = GetCursorClientPosition()
            pnlQuestion.Location = location1
            pnlQuestion.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Converts the screen cursor position into the coordinate space of pnlQuestion's parent, as
    ''' Location requires; with the parent's origin at screen (100, 50), a cursor at (500, 400)
    ''' gives (400, 350).
    ''' </summary>
    Private Function GetCursorClientPosition() As System.Drawing.Point
        Dim clientPoint As Point
        clientPoint = pnlQuestion.Parent.PointToClient(Cursor.Position)
        GetCursorClientPosition = clientPoint
    End Function
    ''' <summary>
    ''' Painting is delegated only for pages without an annotation row, the same test the mouse
    ''' handlers use.
    ''' </summary>
    Private Sub OnImagePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        If drr.Length = 0 Then
            AnnotationControl.pictureBox_Paint(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' In annotation mode a right press runs the cross action once, and further right presses are
    ''' ignored until a left press clears _isClosing; a left press runs the tick action once until a
    ''' right press clears _isLocked. Leaving annotation mode resets both flags so the next presses
    ''' act again.
    ''' </summary>
    Private Sub OnImageMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If _isAnnotationMode Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If Not _isClosing Then
                    _annotationActive = True
                    _annotationState = ""
                    _annotationText = StringTable.ReadTextAt16966Len10()
                    AnnotationControl.btnCross_Click(sender, e)
                    _isClosing = True
                    _isLocked = False
                End If
            Else
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If Not _isLocked Then
                        _annotationActive = True
                        _annotationState = ""
                        _annotationText = StringTable.ReadTextAt14360Len8()
                        AnnotationControl.btnTick_Click(sender, e)
                        _isLocked = True
                        _isClosing = False
                    End If
                End If
            End If
        Else
            _isClosing = False
            _isLocked = False
        End If

        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        If drr.Length = 0 Then
            If Not (_annotationText = StringTable.ReadTextAt10Len2()) Then
                AnnotationControl.pictureBox_MouseDown(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Releasing the button both completes the annotation in AnnotationControl and stores it
    ''' through storeAnnotation, in that order.
    ''' </summary>
    Private Sub OnImageMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        If drr.Length = 0 Then
            If Not (_annotationText = StringTable.ReadTextAt10Len2()) Then
                AnnotationControl.pictureBox_MouseUp(sender, e)
                storeAnnotation()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each of the three annotation states maps to its own cursor file. The loaded handle is
    ''' written by reflection into a field of _pointerCursor, and that cursor object is then
    ''' assigned to the form.
    ''' </summary>
    Private Sub OnImageHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If _annotationState = StringTable.ReadTextAt5626Len6() Then
                Dim cursor As IntPtr
                If _hoverCursorHandle = IntPtr.Zero Then _hoverCursorHandle = LoadCursorFromFile(StringTable.ReadTextAt88062Len14()) ''Cursor to be displayed
                cursor = _hoverCursorHandle

                ' SetField through InvokeMember takes the new value as the single element of the
                ' argument array.
                Dim paramList1 As Object() = New Object(0) {}
                paramList1(0) = cursor
                _pointerCursor.GetType().InvokeMember(StringTable.ReadTextAt80554Len12(), BindingFlags.SetField Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, _
                _pointerCursor, paramList1)
                Me.Cursor = _pointerCursor
            End If
            If _annotationState = StringTable.ReadTextAt14360Len8() Then
                Dim cursor1 As IntPtr
                If _hoverCursorHandle1 = IntPtr.Zero Then _hoverCursorHandle1 = LoadCursorFromFile(StringTable.ReadTextAt35406Len16()) ''Cursor to be displayed
                cursor1 = _hoverCursorHandle1

                Dim paramList1 As Object() = New Object(0) {}
                paramList1(0) = cursor1
                _pointerCursor.GetType().InvokeMember(StringTable.ReadTextAt80554Len12(), BindingFlags.SetField Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, _
                _pointerCursor, paramList1)
                Me.Cursor = _pointerCursor
            End If
            If _annotationState = StringTable.ReadTextAt16966Len10() Then

                Dim cursor2 As IntPtr
                If _hoverCursorHandle2 = IntPtr.Zero Then _hoverCursorHandle2 = LoadCursorFromFile(StringTable.ReadTextAt87316Len18()) ''Cursor to be displayed
                cursor2 = _hoverCursorHandle2

                Dim paramList1 As Object() = New Object(0) {}
                paramList1(0) = cursor2
                _pointerCursor.GetType().InvokeMember(StringTable.ReadTextAt80554Len12(), BindingFlags.SetField Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, _
                _pointerCursor, paramList1)
                Me.Cursor = _pointerCursor
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt66460Len36() & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The form cursor is restored to the default whether or not the event was forwarded.
    ''' </summary>
    Private Sub OnImageMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        If drr.Length = 0 Then
            If Not (_annotationText = StringTable.ReadTextAt10Len2()) Then
                AnnotationControl.pictureBox_MouseLeave(sender, e)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub OnImageMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim drr As DataRow() = _annotationTable.Select(StringTable.ReadTextAt88864Len28() & Convert.ToString(Convert.ToInt32(sender.tag)).ToString() & StringTable.ReadTextAt784Len2())
        If drr.Length = 0 Then
            If Not (_annotationText = StringTable.ReadTextAt10Len2()) Then
                AnnotationControl.pictureBox_MouseMove(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the stored procedure with strasid and strcourseid and fills the resulting table in
    ''' _dataSet.
    ''' </summary>
    Protected Sub LoadAnnotationData()
        Try
            _valuation2.OpenImageConnection(_allocationStatus)
            With _command
                .Parameters.Clear()
                ' CommandTimeout is in seconds, so this allows the procedure to run for well over
                ' a week.
                .CommandTimeout = 1000000
                .CommandType = CommandType.StoredProcedure 'to define stored proc use this property
                .CommandText = StringTable.ReadTextAt34884Len76() ''Stored Procedure to be executed
                .Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), strasid)
                .Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), strcourseid)
            End With
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            ''Use Fill method to populate the dataset else use .ExecuteReader
            If _dataSet.Tables.Contains(StringTable.ReadTextAt33076Len36()) Then
                _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Clear()
            End If
            _dataAdapter.Fill(_dataSet, StringTable.ReadTextAt33076Len36())
            ' Exit Sub inside the Try still runs the Finally block, which closes the connection
            ' whenever it is left open.
            Exit Sub
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt33068Len48() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then _valuation2.CloseConnection()
        End Try
    End Sub
    ''' <summary>
    ''' Streams one row per page image for pagetype and appends them to _fileTable. With strip
    ''' masking switched on, each image is decoded and has the configured rectangle painted over
    ''' before its bytes are stored; otherwise the raw bytes are copied. _hasData shows afterwards
    ''' whether the procedure returned any row.
    ''' </summary>
    Protected Sub LoadStripImages(ByVal pagetype As String)
        Try
            Dim backgroundcolor As Color
            ' An all-zero colour setting is read as "not configured" and gives gray; (0, 0, 1)
            ' still gives a colour that is almost black.
            If Valuation.intStripMaskingR = 0 And Valuation.intStripMaskingG = 0 And Valuation.intStripMaskingB = 0 Then
                backgroundcolor = Color.Gray
            Else
                backgroundcolor = Color.FromArgb(Valuation.intStripMaskingR, Valuation.intStripMaskingG, Valuation.intStripMaskingB)
            End If
            NetworkStatus.intEventcount = 0
            _valuation2.OpenImageConnection(_allocationStatus)
            With _command
                .Parameters.Clear()
                .CommandType = CommandType.StoredProcedure
                .CommandText = StringTable.ReadTextAt77490Len82()
                .Parameters.AddWithValue(StringTable.ReadTextAt25432Len14(), pagetype)
                .Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), strcourseid)
                .Parameters.AddWithValue(StringTable.ReadTextAt25218Len16(), _annotationIndex)
            End With
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            _dataReader = _command.ExecuteReader()

            _hasData = False

            Do While _dataReader.Read()
                _hasData = True
                ' Column 0 of each result row holds the image bytes.
                If Valuation.strisStripMasking.ToUpper() = StringTable.ReadTextAt1378Len2() Then
                    Dim rect As Rectangle
                    rect = New Rectangle(Valuation.intStripMaskingX, Valuation.intStripMaskingY, Valuation.intStripMaskingWidth, Valuation.intStripMaskingHeight)
                    Dim mstream As New MemoryStream()
                    Dim arrImage As Byte() = DirectCast(_dataReader(0), Byte())
                    mstream.Write(arrImage, 0, arrImage.Length)
                    Dim bm As New Bitmap(mstream)

                    Dim drImageHardDT As DataRow
                    drImageHardDT = _fileTable.NewRow()
                    drImageHardDT(StringTable.ReadTextAt10366Len12()) = pagetype
                    ' The row is added first and gets its masked image bytes only when
                    ' _annotationIndex is 0 or 1.
                    _fileTable.Rows.Add(drImageHardDT)
                    Dim sr As New SignatureMasking.clsStripBlocking()
                    If _annotationIndex = 0 Or _annotationIndex = 1 Then
                        drImageHardDT(StringTable.ReadTextAt72380Len18()) = sr.ProcessByteArray(bm, _imagePath, backgroundcolor, rect)
                    End If
                    bm.Dispose()
                    mstream.Dispose()
                Else
                    ' Without masking, a row is added only when _annotationIndex is 1 or the
                    ' masking flag has the other recognised value; any other combination skips the
                    ' image entirely.
                    If _annotationIndex = 1 Or Valuation.strisStripMasking.ToUpper() = StringTable.ReadTextAt10Len2() Then
                        Dim startIndex As Long = 0
                        Dim retval As Long
                        ' Passing Nothing as the buffer returns the column's total length. Arrays
                        ' are declared by upper bound, so arrImage is declared to bufferSize - 1
                        ' and holds exactly bufferSize bytes. For example, a 5000-byte column gives
                        ' a 5000-byte array.
                        Dim bufferSize As Integer = _dataReader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                        Dim arrImage(bufferSize - 1) As Byte
                        retval = _dataReader.GetBytes(0, startIndex, arrImage, 0, bufferSize)
                        Dim drImageHardDT As DataRow
                        drImageHardDT = _fileTable.NewRow()
                        drImageHardDT(StringTable.ReadTextAt10366Len12()) = pagetype
                        drImageHardDT(StringTable.ReadTextAt72380Len18()) = arrImage
                        _fileTable.Rows.Add(drImageHardDT)
                    End If
                End If

            Loop
            ' The reader is closed before the connection because the connection cannot be reused
            ' while a reader is open on it.
            _dataReader.Close()
            _valuation2.CloseConnection()
            Exit Sub
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt24760Len26() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then _valuation2.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one row with the page label qNo and the given value in the same two columns that
    ''' LoadStripImages fills.
    ''' </summary>
    Protected Sub AddImageRow(qNo As String, image As Byte)
        Dim drQ As DataRow = _fileTable.NewRow()
        drQ(StringTable.ReadTextAt10366Len12()) = qNo
        drQ(StringTable.ReadTextAt72380Len18()) = image
        _fileTable.Rows.Add(drQ)
    End Sub

    ''' <summary>
    ''' Deletes, in all subfolders of path, files matching each of three patterns in turn. An
    ''' UnauthorizedAccessException ends the whole sweep at the first protected file and is
    ''' swallowed, leaving the remaining files in place; other errors, such as a missing folder or a
    ''' file in use, reach the caller.
    ''' </summary>
    Private Sub DeleteTempFiles(path As String)
        Try
            For Each currentFile As [String] In Directory.GetFiles(path, StringTable.ReadTextAt5678Len10(), SearchOption.AllDirectories)
                File.Delete(currentFile)
            Next
            For Each currentFile As [String] In Directory.GetFiles(path, StringTable.ReadTextAt60406Len10(), SearchOption.AllDirectories)
                File.Delete(currentFile)
            Next
            For Each currentFile As [String] In Directory.GetFiles(path, StringTable.ReadTextAt4980Len10(), SearchOption.AllDirectories)
                File.Delete(currentFile)
            Next

        Catch ex As UnauthorizedAccessException


        End Try
    End Sub

End Class
