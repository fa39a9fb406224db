' Loads the pages of an answer script on a background worker and lays them out on the form's page
' tabs. ProcessValuationPages walks the page rows of _dataSet through the shared _currentIndex. It
' stores one fixed image file for masked pages, hands every other page to ReadPageImages, and
' writes the export dataset to XML once the last row is read. Tab names, the progress bar and the
' timing labels are changed through Me.Invoke calls to the small UI-step methods at the end, in
' the order the worker makes them. The three anchor handlers re-align the pictures, labels and
' panels inside the four page tables, which they find by their index in PBPage and PBPage2.
Imports System.ComponentModel
Imports System.IO
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Event handler that left-aligns the content of four page tables: PBPage.Controls(1) and (2),
    ''' and PBPage2.Controls(0) and (1). It depends on those tables sitting at exactly those
    ''' indexes. Inside a TableLayoutPanel, a Left anchor pins a control to the left edge of its
    ''' cell. Each table has its own Try block, so a missing table or a failed cast ends only that
    ''' table's loop, and the tables after it are still handled. Failures are not reported.
    ''' </summary>
    Private Sub AnchorControlsLeft(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim tableOne As TableLayoutPanel
            tableOne = CType(PBPage.Controls(1), TableLayoutPanel)
            Dim picture As PictureBox
            For index = 0 To tableOne.Controls.Count - 1
                ' A child is matched on its runtime type name against a StringTable entry and only
                ' then cast. The three checks are separate Ifs, so every child is compared with
                ' all three names.
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableOne.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Left
                End If
                ' The second name decides which children are cast to Label.
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    Dim textLabel As Label = CType(tableOne.Controls(index), Label)
                    textLabel.Anchor = AnchorStyles.Left
                End If
                ' The third name decides which children are cast to Panel. Nested panels are
                ' changed themselves, not searched.
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableOne.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Left
                End If
            Next
        Catch ex As Exception
        End Try

        Try
            Dim tableTwo As TableLayoutPanel
            ' On PBPage the tables start at index 1, so whatever sits at index 0 is never touched
            ' by these handlers.
            tableTwo = CType(PBPage.Controls(2), TableLayoutPanel)
            Dim picture As PictureBox
            For index = 0 To tableTwo.Controls.Count - 1
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableTwo.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Left
                End If
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    Dim textLabel As Label = CType(tableTwo.Controls(index), Label)
                    textLabel.Anchor = AnchorStyles.Left
                End If
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableTwo.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Left
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableThree As TableLayoutPanel
            ' On PBPage2 the tables are at indexes 0 and 1.
            tableThree = CType(PBPage2.Controls(0), TableLayoutPanel)
            Dim picture As PictureBox
            For index = 0 To tableThree.Controls.Count - 1
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableThree.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Left
                End If
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    Dim textLabel As Label = CType(tableThree.Controls(index), Label)
                    textLabel.Anchor = AnchorStyles.Left
                End If
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableThree.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Left
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableFour As TableLayoutPanel
            tableFour = CType(PBPage2.Controls(1), TableLayoutPanel)
            Dim picture As PictureBox
            For index = 0 To tableFour.Controls.Count - 1
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableFour.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Left
                End If
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    Dim textLabel As Label = CType(tableFour.Controls(index), Label)
                    textLabel.Anchor = AnchorStyles.Left
                End If
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableFour.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Left
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Walks the same four tables as AnchorControlsLeft, with the same separate Try blocks. It
    ''' clears the anchor instead of setting it. With AnchorStyles.None, a control in a
    ''' TableLayoutPanel cell is centred in that cell, so this handler centres the matched pictures,
    ''' labels and panels.
    ''' </summary>
    Private Sub AnchorControlsNone(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim tableOne As TableLayoutPanel
            tableOne = CType(PBPage.Controls(1), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableOne.Controls.Count - 1
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableOne.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.None
                End If
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableOne.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.None
                End If
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableOne.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.None
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableTwo As TableLayoutPanel
            tableTwo = CType(PBPage.Controls(2), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableTwo.Controls.Count - 1
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableTwo.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.None
                End If
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableTwo.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.None
                End If
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableTwo.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.None
                End If
            Next
        Catch ex As Exception
        End Try


        Try
            Dim tableThree As TableLayoutPanel
            tableThree = CType(PBPage2.Controls(0), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableThree.Controls.Count - 1
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableThree.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.None
                End If
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableThree.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.None
                End If
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableThree.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.None
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableFour As TableLayoutPanel
            tableFour = CType(PBPage2.Controls(1), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableFour.Controls.Count - 1
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableFour.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.None
                End If
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableFour.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.None
                End If
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableFour.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.None
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The right-aligning counterpart of the two handlers above, for the same four tables and the
    ''' same three type names. A Right anchor pins each matched control to the right edge of its
    ''' cell. A failure in one table leaves the other tables to be handled.
    ''' </summary>
    Private Sub AnchorControlsRight(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim tableOne As TableLayoutPanel
            tableOne = CType(PBPage.Controls(1), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableOne.Controls.Count - 1
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableOne.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Right
                End If
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableOne.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.Right
                End If
                If tableOne.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableOne.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Right
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableTwo As TableLayoutPanel
            tableTwo = CType(PBPage.Controls(2), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableTwo.Controls.Count - 1
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableTwo.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Right
                End If
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableTwo.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.Right
                End If
                If tableTwo.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableTwo.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Right
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableThree As TableLayoutPanel
            tableThree = CType(PBPage2.Controls(0), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableThree.Controls.Count - 1
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableThree.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Right
                End If
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableThree.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.Right
                End If
                If tableThree.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableThree.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Right
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            Dim tableFour As TableLayoutPanel
            tableFour = CType(PBPage2.Controls(1), TableLayoutPanel)
            Dim picture As PictureBox
            Dim captionLabel As Label
            For index = 0 To tableFour.Controls.Count - 1
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt11910Len20() Then
                    picture = CType(tableFour.Controls(index), PictureBox)
                    picture.Anchor = AnchorStyles.Right
                End If
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt20998Len10() Then
                    captionLabel = CType(tableFour.Controls(index), Label)
                    captionLabel.Anchor = AnchorStyles.Right
                End If
                If tableFour.Controls(index).[GetType]().Name = StringTable.ReadTextAt8052Len10() Then
                    Dim innerPanel As Panel = CType(tableFour.Controls(index), Panel)
                    innerPanel.Anchor = AnchorStyles.Right
                End If
            Next
        Catch ex As Exception
        End Try


    End Sub

#Region "Background Worker"
    ''' <summary>
    ''' DoWork handler, so it runs off the UI thread. The loop counter i only sets how many passes
    ''' run (PageCount). The row actually handled is _currentIndex, which this method advances and
    ''' which must already point at the first row to read. blnASLoadCmplt stays True until the first
    ''' batch of loadAll calls has run; after that, pages are shown one at a time.
    ''' </summary>
    Private Sub ProcessValuationPages(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim blnASLoadCmplt As Boolean = True
        For i = 0 To PageCount - 1
            ' Each page adds one step to the bar. Once it has reached 100, the bar is set back to
            ' 0 and hidden on the UI thread before the next page.
            If ProgressBar1.Value >= 100 Then
                Me.Invoke(New MethodInvoker(AddressOf ResetProgressBar))
            End If
            Try
                Dim blnlistcontains As Boolean = False
                ' intmaskedpagedetails is a comma-separated list of page numbers that get the
                ' fixed image instead of their own. For example, "2,5" masks the rows at
                ' _currentIndex 1 and 4.
                Dim strpagedetails As String = DVS.Valuation.intmaskedpagedetails
                Dim SSplit() As String = strpagedetails.Split(",")
                For m = 0 To SSplit.Length - 1
                    ' The masked list holds 1-based page numbers, so the 0-based _currentIndex is
                    ' compared as _currentIndex + 1. Splitting an empty list gives one empty
                    ' entry, which is skipped.
                    If SSplit(m) <> "" AndAlso SSplit(m) = (_currentIndex) + 1.ToString() Then
                        blnlistcontains = True
                    End If
                Next

                ' Column 0 of the current page row identifies the page. That value keys both the
                ' masked image row and the ReadPageImages call.
                Dim objdocidentitynew As Object = _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows(_currentIndex).Item(0)
                If blnlistcontains = True Then


                    ' Every masked page gets the same file from the application folder. The file
                    ' is read whole into a byte array each time a masked page comes up, with its
                    ' length taken from FileInfo first.
                    Dim strimagepart As String = (AppDomain.CurrentDomain.BaseDirectory) + StringTable.ReadTextAt56840Len30()
                    Dim blob_File As New FileInfo(strimagepart)
                    Dim _Size As Long = blob_File.Length
                    Dim fs As New FileStream(strimagepart, FileMode.Open, FileAccess.Read)
                    Dim br As New BinaryReader(fs)
                    Dim FileContent() As Byte = br.ReadBytes(_Size)
                    br.Close()
                    fs.Close()

                    'COPYING IMAGE FROM IMAGE TABLE TO MASKED IMAGE TABLE
                    Dim maskedImageRow As DataRow = GraphDetailsTable.NewRow()
                    ' The new row holds the page identity and the image bytes. It goes into
                    ' GraphDetailsTable, whose row count later sizes the layout panels.
                    maskedImageRow(StringTable.ReadTextAt10366Len12()) = objdocidentitynew
                    maskedImageRow(StringTable.ReadTextAt72380Len18()) = FileContent
                    GraphDetailsTable.Rows.Add(maskedImageRow)
                Else
                    ' In the Else branch this check is always true. Unmasked pages are read by
                    ' ReadPageImages with the page identity.
                    If blnlistcontains = False Then
                        ReadPageImages(objdocidentitynew)
                    End If
                End If
                ' The increment comes before the checks below, so from here on _currentIndex
                ' counts the pages already handled: after the first page it is 1. If an exception
                ' is thrown above this line, the index is not advanced, and the next pass handles
                ' the same row again.
                _currentIndex = _currentIndex + 1
                ' This runs when the last row of the page table has been handled. The two export
                ' tables are attached to _exportDataSet and written as one XML file in the
                ' application folder.
                If _currentIndex = _dataSet.Tables(StringTable.ReadTextAt33076Len36()).Rows.Count Then

                    _exportDataSet.Tables.Add(_exportTableA)
                    _exportDataSet.Tables.Add(_exportTableB)

                    _exportDataSet.WriteXml(AppDomain.CurrentDomain.BaseDirectory + (StringTable.ReadTextAt88204Len40()))

                    ' Tab captions depend on the page count. Below 75 pages, the first tab shows
                    ' the count and the second tab is removed. From 75 up, both tabs stay: with 80
                    ' pages, the first tab gets a fixed name and the second shows the count.
                    If (PageCount < 75) Then
                        Me.Invoke(New MethodInvoker(AddressOf ShowPageCountOnFirstTab))
                        Me.Invoke(New MethodInvoker(AddressOf RemoveSecondPageTab))
                    Else
                        Me.Invoke(New MethodInvoker(AddressOf NameFirstPageTab))
                        Me.Invoke(New MethodInvoker(AddressOf ShowPageCountOnSecondTab))
                    End If
                End If
                ' No step is added once the last page is done.
                If _currentIndex < PageCount Then
                    Me.Invoke(New MethodInvoker(AddressOf AdvanceProgressBar))
                End If
                ' After the first page, the layout panels are created with one column each. Their
                ' RowCount is three rows per row in GraphDetailsTable at that moment, so one row
                ' gives a RowCount of 3. Heights start at 0. These lines run on the worker thread
                ' without Invoke.
                If _currentIndex = 1 Then
                    CreatePageColumns()
                    CreateImageGrids()
                    LeftColumnPanel.ColumnCount = 1
                    LeftColumnPanel.RowCount = GraphDetailsTable.Rows.Count * 3
                    LeftColumnPanel.Height = 0
                    RightColumnPanel.ColumnCount = 1
                    RightColumnPanel.RowCount = GraphDetailsTable.Rows.Count * 3
                    RightColumnPanel.Height = 0
                    _imageGridOne.ColumnCount = 1
                    _imageGridOne.RowCount = GraphDetailsTable.Rows.Count * 3
                    _imageGridOne.Height = 0
                    _imageGridTwo.Height = 0
                End If
                ' Once DVS.Valuation.intASImageBufferSize pages are read, all of them are shown
                ' together and the progress form closes. Each later page is shown as soon as it is
                ' read. With a buffer of 5, reaching index 5 runs loadAll(0) to loadAll(4), and
                ' the sixth page then runs loadAll(5). If PageCount is below the buffer size,
                ' neither branch runs.
                If _currentIndex = DVS.Valuation.intASImageBufferSize And blnASLoadCmplt = True Then
                    blnASLoadCmplt = False
                    For j = 0 To DVS.Valuation.intASImageBufferSize - 1
                        loadAll(j)
                    Next
                    ProgressForm.Close()
                    ProgressForm.Dispose()
                Else
                    If _currentIndex > DVS.Valuation.intASImageBufferSize And blnASLoadCmplt = False Then
                        loadAll(_currentIndex - 1)
                    End If
                End If
            Catch ex As Exception
                ' A failed page closes the progress form and hides the bar. It still passes the
                ' previous index to loadAll, then logs the author id with the error message. The
                ' loop then goes on to its next pass.
                ProgressForm.Close()
                ProgressForm.Dispose()
                Me.Invoke(New MethodInvoker(AddressOf HideProgressBarOnFailure))
                loadAll(_currentIndex - 1)
                _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt76718Len48() + ex.Message)
            End Try
            ' Runs after the pass that handles the last page. The elapsed time since _startTime is
            ' formatted in seconds, and the summary labels are shown one Invoke at a time, in this
            ' order.
            If _currentIndex = PageCount Then
                _endTime = Now
                _elapsed = _endTime.Subtract(_startTime)
                Dim elapsedSeconds As Double = _elapsed.TotalSeconds
                _elapsedText = elapsedSeconds.ToString(StringTable.ReadTextAt75586Len16())
                Me.Invoke(New MethodInvoker(AddressOf RecordAnswerScriptDownload))
                Me.Invoke(New MethodInvoker(AddressOf HideProgressBar))
                Me.Invoke(New MethodInvoker(AddressOf HideLoadingLabel))
                Me.Invoke(New MethodInvoker(AddressOf ShowStartTimeCaption))
                Me.Invoke(New MethodInvoker(AddressOf ShowStartTime))
                Me.Invoke(New MethodInvoker(AddressOf ShowTimeCaption))
                Me.Invoke(New MethodInvoker(AddressOf ShowHours))
                Me.Invoke(New MethodInvoker(AddressOf ShowMinuteSecondSeparator))
                Me.Invoke(New MethodInvoker(AddressOf ShowMinutes))
                Me.Invoke(New MethodInvoker(AddressOf ShowSeconds))
                Me.Invoke(New MethodInvoker(AddressOf ShowHourMinuteSeparator))
                Me.Invoke(New MethodInvoker(AddressOf ShowTotalPagesCaption))
                Me.Invoke(New MethodInvoker(AddressOf ShowTotalPages))
                ' _useAlternateSequence decides whether the marking controls open (accept, mark
                ' details, finish, reject) or stay closed, with finish and reject hidden.
                If _useAlternateSequence = True Then
                    Me.Invoke(New MethodInvoker(AddressOf ShowAcceptButton))
                    Me.Invoke(New MethodInvoker(AddressOf EnableMarkDetails))
                    Me.Invoke(New MethodInvoker(AddressOf EnableFinishButton))
                    Me.Invoke(New MethodInvoker(AddressOf ShowFinishButton))
                    Me.Invoke(New MethodInvoker(AddressOf ShowRejectButton))
                Else
                    Me.Invoke(New MethodInvoker(AddressOf DisableFinishButton))
                    Me.Invoke(New MethodInvoker(AddressOf HideFinishButton))
                    Me.Invoke(New MethodInvoker(AddressOf HideRejectButton))
                    Me.Invoke(New MethodInvoker(AddressOf DisableMarkDetails))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepare the two page columns on PBPage (pages up to index 74) and the two grids on PBPage2.
    ''' The worker calls these directly, so they only create the panels: LoadAllPages adds them to
    ''' the pages on the UI thread, keeping the order the Anchor handlers rely on.
    ''' </summary>
    Private Sub CreatePageColumns()
        LeftColumnPanel = New TableLayoutPanel
        RightColumnPanel = New TableLayoutPanel
    End Sub

    ''' <summary>
    ''' Called together with CreatePageColumns after the first page. The new grids replace any
    ''' panels these fields held before.
    ''' </summary>
    Private Sub CreateImageGrids()
        _imageGridOne = New TableLayoutPanel
        _imageGridTwo = New TableLayoutPanel
    End Sub

    ''' <summary>
    ''' UI-thread steps of the page loader, run in order through Me.Invoke.
    ''' ShowPageCountOnFirstTab to ShowPageCountOnSecondTab name the page tabs once every page is
    ''' read (fewer than 75 pages keep only the first tab), AdvanceProgressBar moves the progress
    ''' bar one page on, HideProgressBarOnFailure hides it after a failed page,
    ''' RecordAnswerScriptDownload to ShowTotalPages record the download and show the timing labels,
    ''' ShowAcceptButton to ShowRejectButton open marking and DisableFinishButton to
    ''' DisableMarkDetails close it.
    ''' </summary>
    Private Sub ShowPageCountOnFirstTab()
        ' The caption is a StringTable prefix followed by the page count.
        TabPage5.Text = StringTable.ReadTextAt702Len18() & PageCount.ToString()
    End Sub
    Private Sub RemoveSecondPageTab()
        ' Removes the tab at index 1, so it must run only once. Any later tabs shift down one
        ' index.
        tbcImages.TabPages.RemoveAt(1)
    End Sub
    Private Sub NameFirstPageTab()
        ' The first tab gets a fixed caption without a count when the pages are split over two
        ' tabs.
        TabPage5.Text = StringTable.ReadTextAt702Len24()
    End Sub
    Private Sub ShowPageCountOnSecondTab()
        ' The count goes on the second tab when 75 or more pages are loaded.
        TabPage6.Text = StringTable.ReadTextAt256Len22() & PageCount.ToString()
    End Sub
    Private Sub AdvanceProgressBar()
        ' Adds one step. ProcessValuationPages checks the value against 100 before each page and
        ' resets it there.
        ProgressBar1.Value = ProgressBar1.Value + 1
    End Sub
    Private Sub HideProgressBarOnFailure()
        ' Called only from the worker's Catch block, after a page fails.
        ProgressBar1.Visible = False
    End Sub
    Private Sub RecordAnswerScriptDownload()
        ' Wraps SaveAnswerScriptDownload so it can be passed to Me.Invoke as a MethodInvoker.
        SaveAnswerScriptDownload()
    End Sub
    Private Sub HideProgressBar()
        ' Called in the normal completion sequence, just before the loading label is hidden.
        ProgressBar1.Visible = False
    End Sub
    Private Sub ResetProgressBar()
        ' Sets the bar back to 0 and also hides it, so later steps build up on a hidden bar.
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
    End Sub
    Private Sub HideLoadingLabel()
        lblLoaded.Visible = False
    End Sub
    ''' <summary>
    ''' This and the methods below each reveal one timing or page-total label. They are called in
    ''' the completion sequence in the order listed there.
    ''' </summary>
    Private Sub ShowStartTimeCaption()
        lblstarttime.Visible = True
    End Sub
    Private Sub ShowStartTime()
        lblst.Visible = True
    End Sub
    Private Sub ShowTimeCaption()
        TimeLabel.Visible = True
    End Sub
    Private Sub ShowHours()
        lblhours.Visible = True
    End Sub
    Private Sub ShowMinuteSecondSeparator()
        lblseperator2.Visible = True
    End Sub
    Private Sub ShowMinutes()
        lblminutes.Visible = True
    End Sub
    Private Sub ShowSeconds()
        lblseconds.Visible = True
    End Sub
    Private Sub ShowHourMinuteSeparator()
        lblseperator1.Visible = True
    End Sub
    Private Sub ShowTotalPagesCaption()
        lblTotPages.Visible = True
    End Sub
    Private Sub ShowTotalPages()
        lblTotalPgs.Visible = True
    End Sub
    ''' <summary>
    ''' Opens marking when _useAlternateSequence is True.
    ''' </summary>
    Private Sub ShowAcceptButton()
        Btnaccept.Visible = True
    End Sub
    Private Sub EnableMarkDetails()
        PBmarkdetails.Enabled = True
    End Sub
    Private Sub EnableFinishButton()
        BtnFinish.Enabled = True
    End Sub
    Private Sub ShowFinishButton()
        BtnFinish.Visible = True
    End Sub
    Private Sub ShowRejectButton()
        RejectButton.Visible = True
    End Sub
    ''' <summary>
    ''' Used when _useAlternateSequence is False.
    ''' </summary>
    Private Sub DisableFinishButton()
        BtnFinish.Enabled = False
    End Sub
    Private Sub HideFinishButton()
        BtnFinish.Visible = False
    End Sub
    Private Sub HideRejectButton()
        RejectButton.Visible = False
    End Sub
    Private Sub DisableMarkDetails()
        PBmarkdetails.Enabled = False
    End Sub
#End Region
End Class
