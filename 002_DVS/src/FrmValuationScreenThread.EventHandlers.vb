' Event handlers for the valuation screen: page navigation, annotation tool choice, question-mark
' entry, connection checks, error-page reporting and closing the form. The page buttons and the
' go-to box only change _pageIndex within the bounds of _pageList and enable picBoxScroll.
' ShowCurrentPage then reads _pageIndex, picks the tab and scroll position for that page, and
' disables picBoxScroll again. The annotation tool handlers record the chosen mode in shared
' fields and pass the click on to AnnotationView. A mark entered in the question panel is copied
' into the matching TextBox of the mark grid before BuildValuationRows runs.
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts CountErrorClick calls for the life of the form; it is never reset, so each log entry
    ''' shows the running total.
    ''' </summary>
    Private _errorClickCount As Integer

    ''' <summary>
    ''' Asks the user to confirm, then opens FrmErrorPageDetails for the current script and
    ''' question. Only when that dialog leaves errorcheck at 2 does control return to the parent
    ''' page.
    ''' </summary>
    Private Sub ReportErrorPages(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oFrmErrorPageDetails As FrmErrorPageDetails
        Try
            ' The connection-failure dialog is only shown; when it closes, the confirmation below
            ' still runs.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                frmConnectionFailure.ShowDialog()
            End If
            _messageResult = MessageBox.Show(CStr(StringTable.ReadTextAt64634Len90()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If _messageResult = DialogResult.OK Then
                oFrmErrorPageDetails = New FrmErrorPageDetails(Me.strasid, Frmlogin.authorid, QuestionId, Me.strcourseid)
                oFrmErrorPageDetails.ShowDialog()
                ' Any errorcheck value other than 2 leaves this screen open and unchanged.
                If oFrmErrorPageDetails.errorcheck = 2 Then
                    ' Re-enables the parent page's navigation buttons and hides this screen, then
                    ' opens the next screen as a maximized MDI child inside PBfrm.
                    FrmDVSParentPage.Show()
                    FrmDVSParentPage.BtnAllocation.Enabled = True
                    FrmDVSParentPage.BtnProfile.Enabled = True
                    FrmDVSParentPage.BtnStartValuation.Enabled = True
                    FrmDVSParentPage.BtnSummary.Enabled = True
                    FrmDVSParentPage.PBHome.Enabled = True
                    Me.Hide()
                    ' The automatic-allocation setting decides which screen follows:
                    ' FrmAutomaticAllocation when it equals the stored value, otherwise a new
                    ' FrmValuation.
                    If DVS.Valuation.strAutomaticAllocation = CStr(StringTable.ReadTextAt1378Len2()) Then
                        Dim oFrmAutomaticAllocation As New FrmAutomaticAllocation
                        oFrmAutomaticAllocation.MdiParent = FrmDVSParentPage
                        oFrmAutomaticAllocation.WindowState = FormWindowState.Maximized
                        FrmDVSParentPage.PBfrm.Controls.Add(oFrmAutomaticAllocation)
                        oFrmAutomaticAllocation.Show()
                    Else
                        Dim oFrmValuation As New FrmValuation
                        oFrmValuation.MdiParent = FrmDVSParentPage
                        oFrmValuation.WindowState = FormWindowState.Maximized
                        FrmDVSParentPage.PBfrm.Controls.Add(oFrmValuation)
                        oFrmValuation.Show()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Failures are logged with the author id and are not shown to the user.
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt62612Len40()) & ex.Message)
        End Try
    End Sub

    Private Sub OnLoadPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnViewQuestionLinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' The question view opens only when PBDisplay already holds controls; otherwise a
            ' message box is shown in its place.
            If PBDisplay.Controls.Count > 0 Then
                Dim obj1 As New QuestionUI(strQsectionid, strQuestionid, strQflag, strPairIndex, lblqno.Text, _examTitle, _examCode, _examVersion, lblqno.Text, strcourseid)
                obj1.ShowDialog()
            Else
                MsgBox(StringTable.ReadTextAt61838Len54(), , StringTable.ReadTextAt25814Len18())
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt56424Len48()) & ex.Message)
        End Try
    End Sub

    Private Sub OnPageBorderPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)


    End Sub

    Private Sub OnShownPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PBPage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub OnResizePlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnActivatePlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Brings an already open total-question window to the front, restoring it if minimized. Only
    ''' when no open form has the expected title does the newly built window open as a modal dialog.
    ''' </summary>
    Private Sub OpenTotalQuestionView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oFrmTotalQuestionUI As FrmTotalQuestionUI
        Dim blnFormOpen As Boolean
        Dim frmOpen As Form
        Try
            ' The window is built before the search, so it exists even when an open copy is
            ' reused.
            oFrmTotalQuestionUI = New FrmTotalQuestionUI(strQPID, strcoursename, outfile & CStr(StringTable.ReadTextAt79560Len8()))
            blnFormOpen = False
            For Each frmOpen In My.Application.OpenForms
                ' Open windows are matched by their title text alone.
                If frmOpen.Text = CStr(StringTable.ReadTextAt43812Len28()) Then
                    frmOpen.Activate()
                    If frmOpen.WindowState = FormWindowState.Minimized Then
                        frmOpen.WindowState = FormWindowState.Normal
                    End If
                    blnFormOpen = True
                    Exit For
                End If
                blnFormOpen = False
            Next
            If Not blnFormOpen Then
                oFrmTotalQuestionUI.ShowDialog()
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt60450Len42()) & ex.Message)
        End Try
    End Sub

    Private Sub OnPaintPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''Validatepageid
    Public Sub validatePageid(ByVal txtvalmark As TextBox)
        ' Hands the mark box to ScreenActions together with this form.
        ScreenActions.ValidateFractionInput(Me, txtvalmark)
    End Sub

    ''' <summary>
    ''' This is the only tool handler that sets _annotationActive to True; every other tool handler
    ''' sets it to False.
    ''' </summary>
    Private Sub ShowAnnotationDescription(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblAnnotaionDesc.Text = CStr(StringTable.ReadTextAt55446Len112())
        lblAnnotaionDesc.Visible = True
        _annotationActive = True
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Tick, cross and pen each write the same text to _annotationState and _annotationMode before
    ''' forwarding the click to AnnotationView. Tick and cross set _annotationPending to True, while
    ''' pen sets it to False.
    ''' </summary>
    Private Sub ApplyTickAnnotation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblAnnotaionDesc.Text = CStr(StringTable.ReadTextAt52774Len62())
        lblAnnotaionDesc.Visible = True
        _annotationActive = False
        _annotationPending = True
        _annotationState = StringTable.ReadTextAt14360Len8()
        _annotationMode = CStr(StringTable.ReadTextAt14360Len8())
        AnnotationView.btnTick_Click(sender, e)
    End Sub

    Private Sub ApplyCrossAnnotation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblAnnotaionDesc.Text = CStr(StringTable.ReadTextAt16944Len64())
        lblAnnotaionDesc.Visible = True
        _annotationActive = False
        _annotationPending = True
        _annotationState = StringTable.ReadTextAt16966Len10()
        _annotationMode = CStr(StringTable.ReadTextAt16966Len10())
        AnnotationView.btnCross_Click(sender, e)
    End Sub

    Private Sub ApplyPenAnnotation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblAnnotaionDesc.Text = CStr(StringTable.ReadTextAt49728Len78())
        lblAnnotaionDesc.Visible = True
        _annotationActive = False
        _annotationPending = False
        _annotationState = StringTable.ReadTextAt5626Len6()
        _annotationMode = CStr(StringTable.ReadTextAt5626Len6())
        AnnotationView.btnPen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Pointer and delete clear _annotationState and leave _annotationPending as it was, so a tick
    ''' or cross chosen earlier can still count as pending.
    ''' </summary>
    Private Sub ApplyPointerAnnotation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblAnnotaionDesc.Text = CStr(StringTable.ReadTextAt47820Len72())
        lblAnnotaionDesc.Visible = True
        _annotationActive = False
        _annotationMode = CStr(StringTable.ReadTextAt48380Len18())
        _annotationState = ""
        AnnotationView.btnPointer_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Unlike the other tools, delete leaves lblAnnotaionDesc showing the previous tool's text.
    ''' </summary>
    Private Sub ApplyDeleteAnnotation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _annotationActive = False
        _annotationMode = CStr(StringTable.ReadTextAt18Len12())
        _annotationState = ""
        AnnotationView.btnDelete_Click(sender, e)

    End Sub

    Private Sub PickAnnotationColor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _annotationActive = False
        ' The dialog result is not checked. After Cancel, ColorDialog1.Color keeps its previous
        ' value, and that colour is passed to AnnotationView again.
        ColorDialog1.ShowDialog()
        AnnotationView.UserColor(ColorDialog1.Color)
    End Sub

    Private Sub SetLineWidthFromText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' cbLinWidth must hold numeric text. For example, "3" converts to 3, while any other text
        ' makes this implicit conversion throw.
        Dim lineWidth As Integer = cbLinWidth.Text.ToString
        AnnotationView.LineWidth(lineWidth)


    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)


    End Sub

    Private Sub OnWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)


    End Sub

    ''' <summary>
    ''' Both conditions are evaluated, so IsConnected runs on every tick, even in offline mode.
    ''' </summary>
    Private Sub CheckConnectionOnTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
            frmConnectionFailure.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Checks the connection only on every intInternetCheck-th tick. With intInternetCheck = 3,
    ''' ticks 1 and 2 only count, and tick 3 tests the link; the counter then returns to 0.
    ''' </summary>
    Private Sub OnInternetCheckTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _internetCheckCount = _internetCheckCount + 1

        If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline And _internetCheckCount = DVS.Valuation.intInternetCheck Then
            ' Disabling the form and the valuation timer freezes the screen while the question is
            ' open.
            Me.Enabled = False
            TValuationtime.Enabled = False
            _messageResult = MessageBox.Show(CStr(StringTable.ReadTextAt4008Len202()), CStr(StringTable.ReadTextAt55038Len32()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If _messageResult = DialogResult.OK Then
                tInternetConnection.Enabled = False
                Me.Close()
                Try
                    Application.Exit()
                Catch ex As Exception

                End Try
            ElseIf _messageResult = DialogResult.Cancel Then
                ' Cancel restarts the count but leaves the form disabled; the check below
                ' re-enables it on a later tick once the connection is back.
                _internetCheckCount = 0
            End If

        End If
        ' Resets the counter at the threshold whether or not the connection was lost, so the count
        ' restarts from 0.
        If _internetCheckCount = DVS.Valuation.intInternetCheck Then
            _internetCheckCount = 0
        End If
        ' Restores the valuation timer and the form once connectivity returns, and turns
        ' tInternetConnection off.
        If Me.Enabled = False And NetworkStatus.IsConnected() Then
            TValuationtime.Enabled = True
            tInternetConnection.Enabled = False
            Me.Enabled = True
        End If
    End Sub

    Private Sub OnTabIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Records that the second image tab has been seen at least once; nothing here sets the
        ' flag back to False.
        If tbcImages.SelectedIndex = 1 Then
            _isSecondPageShown = True
        End If
    End Sub

    Public Function CheckforAnnotationRequiredinAllPages() As Boolean
        ' Returns whatever ScreenActions.CollectAnnotatedPages reports for this form.
        Return ScreenActions.CollectAnnotatedPages(Me)
    End Function

    ''' <summary>
    ''' Lists the first-column values of dtSource that appear nowhere in dtCompare's first column;
    ''' values are compared as strings. For example, if the source holds A, B, C and the compare
    ''' table holds B, the result is A and C, each followed by the separator, with the last two
    ''' characters then removed.
    ''' </summary>
    Private Function BuildMissingQuestionList(ByVal dtSource As DataTable, ByVal dtCompare As DataTable) As String
        Dim strMissing As String = ""
        Dim blnFound As Boolean
        Dim i, j As Integer
        For i = 0 To dtSource.Rows.Count - 1
            blnFound = False
            ' The inner loop always runs to the end. A value repeated in dtSource is reported once
            ' per row.
            For j = 0 To dtCompare.Rows.Count - 1
                If dtSource.Rows(i)(0).ToString() = dtCompare.Rows(j)(0).ToString() Then
                    blnFound = True
                End If
            Next
            If Not blnFound Then
                strMissing = strMissing & dtSource.Rows(i)(0).ToString() & CStr(StringTable.ReadTextAt230Len6())
            End If
        Next
        ' An empty dtSource, or one fully matched by dtCompare, returns an empty string without
        ' trimming.
        If strMissing <> "" Then
            strMissing = strMissing.Substring(0, strMissing.Length - 2)
        End If
        Return strMissing
    End Function

    Private Sub OnSessionTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the session flag on every tick before checking for incomplete pages.
        Frmlogin.strEnableSession = CStr(StringTable.ReadTextAt1378Len2())
        If HasIncompletePages Then
            NotifyIncompletePages()
        End If
    End Sub

    Private Sub SetLogOutToolTip(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only sets the tooltip text; the tooltip itself is shown by ToolTip1.
        Me.ToolTip1.SetToolTip(Me.btnLogOut, CStr(StringTable.ReadTextAt15954Len12()))
    End Sub

    ''' <summary>
    ''' The navigation buttons only change _pageIndex and enable picBoxScroll. ShowCurrentPage reads
    ''' the new index and turns picBoxScroll off again.
    ''' </summary>
    Private Sub OnFirstPageButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _pageIndex = 0 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt43690Len94()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        _pageIndex = 0
        picBoxScroll.Enabled = True

    End Sub

    Private Sub OnPreviousPageButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _pageIndex = 0 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt43690Len94()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf _pageIndex > _pageList.Count - 1 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt42018Len46()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        _pageIndex = _pageIndex - 1
        picBoxScroll.Enabled = True
    End Sub

    ''' <summary>
    ''' With five pages, index 2 moves to 3, while index 4 gets the last-page message instead.
    ''' </summary>
    Private Sub OnNextPageButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _pageIndex > _pageList.Count - 1 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt42018Len46()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf _pageIndex = _pageList.Count - 1 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt40964Len92()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        _pageIndex = _pageIndex + 1
        picBoxScroll.Enabled = True


    End Sub

    Private Sub OnLastPageButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' On the last page, the button only shows a message.
        If _pageIndex = _pageList.Count - 1 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt40964Len92()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        _pageIndex = _pageList.Count - 1
        picBoxScroll.Enabled = True

    End Sub

    Private Sub OnGoToPageClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strGoTo As Integer
        ' The box takes a one-based page number. After the checks below, 1 is subtracted, so
        ' typing 3 with five pages gives _pageIndex 2. Refused text leaves _pageIndex unchanged.
        Dim pageNo As Integer

        ' Empty or non-numeric text is refused here. Digit-only typing is enforced by
        ' txtGoTo_KeyPress, but text can still reach this point by other means.
        If txtGoTo.Text.ToString = "" OrElse Not Integer.TryParse(txtGoTo.Text.ToString(), pageNo) Then
            MessageBox.Show(CStr(StringTable.ReadTextAt8642Len50()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Stop)
            strGoTo = 1
        ElseIf pageNo = 0 Then
            MessageBox.Show(CStr(StringTable.ReadTextAt37140Len62()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            strGoTo = 1
        ElseIf pageNo > _pageList.Count Then
            ' An out-of-range number also disables picBoxScroll before the message appears.
            picBoxScroll.Enabled = False
            MessageBox.Show(CStr(StringTable.ReadTextAt42018Len46()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            strGoTo = 1
        End If
        ' strGoTo is used as a flag: 1 means one of the checks above refused the entry.
        If strGoTo = 1 Then
            Exit Sub
        End If

        _pageIndex = pageNo - 1
        picBoxScroll.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the page at _pageIndex: writes the one-based number back into txtGoTo and reads the
    ''' scroll position from _pageList.
    ''' </summary>
    Private Sub ShowCurrentPage(ByVal sender As System.Object, ByVal e As EventArgs)
        Try
            txtGoTo.Text = Convert.ToInt32(_pageIndex + 1).ToString
            _scrollPosition = _pageList.Item(_pageIndex)
            ' Indexes 0–74 scroll PBPage on the first tab, and 75–150 scroll PBPage2 on the
            ' second. Index 80, for example, selects tab 1. Beyond 150, only txtGoTo changes.
            If _pageIndex <= 74 Then
                Try
                    tbcImages.SelectedIndex = 0
                    PBPage.AutoScrollPosition = New Point(_scrollPosition)
                    PBPage.Visible = True
                Catch ex As Exception
                End Try
            ElseIf _pageIndex >= 75 And _pageIndex <= 150 Then
                Try
                    tbcImages.SelectedIndex = 1
                    PBPage2.AutoScrollPosition = New Point(_scrollPosition)
                    PBPage2.Visible = True
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
            ' An index outside _pageList ends up here; the error is shown and logged.
            MessageBox.Show(ex.Message)
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt35640Len42()) & ex.Message)
        End Try
        ' Runs after every path, including errors, so picBoxScroll is always off once this handler
        ' finishes.
        picBoxScroll.Enabled = False


    End Sub

    Public Sub storeAnnotation()
        ' Saving is done entirely by ScreenActions, given this form.
        ScreenActions.SaveEncryptedValuation(Me)
    End Sub

    ''' <summary>
    ''' Deletes files from a folder under the application base directory whose names match the
    ''' stored pattern and marker, except those containing the current QuestionId. The first failure
    ''' is logged and stops the loop.
    ''' </summary>
    Private Sub DeleteTemporaryPageFiles()
        Try
            Dim strPath As String
            Dim FileList() As String
            Dim File As String
            strPath = (System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt63192Len10()))
            FileList = System.IO.Directory.GetFiles(strPath, CStr(StringTable.ReadTextAt62916Len10()))
            For Each File In FileList
                If File.Contains(CStr(StringTable.ReadTextAt35020Len34())) = True Then
                    If Not File.Contains(QuestionId) Then
                        System.IO.File.Delete(File)
                    End If
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt56870Len50()) & ex.Message)
        End Try
    End Sub

    Private Sub txtGoTo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Accepts backspace (8) and the ASCII digits 48–57; marking any other key as handled
        ' discards it.
        If Not Asc(e.KeyChar) = 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub OnGoToKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' Enter in the go-to box acts the same as clicking btnGoTo.
            btnGoTo.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Closing needs OK in the confirmation; Cancel sets e.Cancel and keeps the form open.
    ''' </summary>
    Private Sub CloseFormWithConfirmation(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        _closeResult = MessageBox.Show(CStr(StringTable.ReadTextAt70538Len246()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If _closeResult = DialogResult.OK Then
            PBPage.Controls.Clear()
            Try
                ' Online, the author's lock entry is removed, files are deleted and the connection
                ' is closed before the login form is closed. Offline, the application exits
                ' directly.
                If Not Frmlogin.isOffline Then
                    Database.DeleteEntryFromLockingTable(Frmlogin.authorid)
                    Database.deletefiles("")
                    Database.CloseConnection()
                    CloseLoginForm()
                Else
                    Application.Exit()
                End If

                _resultTable.Dispose()
            Catch ex As Exception
                _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt65716Len34()) & ex.Message)
            End Try
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Builds GraphDetailsTable with two columns whose names and types come from StringTable.
    ''' _entryColumn is reused for each column.
    ''' </summary>
    Protected Sub CreateEntryTable()
        Try
            GraphDetailsTable = New DataTable(CStr(StringTable.ReadTextAt30342Len16()))
            _entryColumn = New DataColumn
            _entryColumn.ColumnName = CStr(StringTable.ReadTextAt10366Len12())
            _entryColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt20064Len26()))
            GraphDetailsTable.Columns.Add(_entryColumn)
            _entryColumn = New DataColumn
            _entryColumn.ColumnName = CStr(StringTable.ReadTextAt72380Len18())
            _entryColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt29546Len26()))
            GraphDetailsTable.Columns.Add(_entryColumn)

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt28920Len54()) & ex.Message)
        End Try

    End Sub

    Protected Sub FillAnswerRow()

        ' GraphDetailsTable must already exist from CreateEntryTable. This row is added outside
        ' the Try, so a missing table throws to the caller.
        Dim rowUSer As DataRow = GraphDetailsTable.NewRow()
        ' Only the first column is set; the second keeps the DataRow default, DBNull.
        rowUSer(CStr(StringTable.ReadTextAt10366Len12())) = LoadedPages
        GraphDetailsTable.Rows.Add(rowUSer)

        Try
            Dim strPageDetails As String
            strPageDetails = DVS.Valuation.intmaskedpagedetails
            'Splitting by comma and storing in an array
            Dim arrPages() As String

            arrPages = strPageDetails.Split(","c)
            Dim j As Integer
            Dim blnFound As Boolean
            For j = 0 To arrPages.Length - 1
                ' AndAlso skips empty entries, such as the one after a trailing comma, before CDbl
                ' runs. Text that is not numeric throws and is logged. With "2,5," and
                ' _currentIndex 4, the entry 5 matches.
                If arrPages(j) <> "" AndAlso CDbl(arrPages(j)) = _currentIndex + 1 Then
                    blnFound = True
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt26192Len46()) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds GraphTable with two columns whose names and types come from StringTable. _pageColumn
    ''' is reused for each column.
    ''' </summary>
    Protected Sub CreatePageTable()

        Try
            GraphTable = New DataTable(CStr(StringTable.ReadTextAt146Len10()))
            _pageColumn = New DataColumn
            _pageColumn.ColumnName = CStr(StringTable.ReadTextAt73860Len20())

            _pageColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt20064Len26()))
            GraphTable.Columns.Add(_pageColumn)
            _pageColumn = New DataColumn
            _pageColumn.ColumnName = CStr(StringTable.ReadTextAt30590Len14())
            _pageColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt20064Len26()))
            GraphTable.Columns.Add(_pageColumn)


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt25150Len52()) & ex.Message)
        End Try

    End Sub

    Private Sub CountErrorClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _errorClickCount = _errorClickCount + 1
        ' Every click writes a log entry at error level, carrying the running count.
        _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt50960Len36()) & _errorClickCount.ToString)
    End Sub

    Private Sub OnQuestionNoChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim drQuestion() As DataRow
        Dim drMarks() As DataRow
        Try
            ' Selected index 0 clears and disables the mark box; a higher index loads the chosen
            ' question's data.
            If ddlQuestionNo.SelectedIndex > 0 Then
                ' The filter is built from the stored prefix, the trimmed selected value and the
                ' stored suffix, joined together.
                drQuestion = _dataSet.Tables(CStr(StringTable.ReadTextAt22224Len30())).Select(CStr(StringTable.ReadTextAt23318Len10()) & ddlQuestionNo.SelectedValue.ToString().Trim() & CStr(StringTable.ReadTextAt784Len2()))
                If drQuestion.Length > 0 Then
                    If ImportedTable.Rows.Count > 0 Then
                        drMarks = ImportedTable.Select(CStr(StringTable.ReadTextAt23002Len26()) & ddlQuestionNo.SelectedValue.ToString().Trim() & CStr(StringTable.ReadTextAt784Len2()))
                        If drMarks.Length > 0 Then
                            ' Column 3 of the first matching imported row becomes the mark already
                            ' entered.
                            txtmarks.Text = drMarks(0).ItemArray(3).ToString()
                        Else
                            txtmarks.Text = ""
                        End If
                    End If
                    lblQuestionMarks.Text = CStr(StringTable.ReadTextAt47328Len4()) & getmaximunmarks(drQuestion(0).ItemArray(3).ToString(), drQuestion(0).ItemArray(0).ToString()).ToString()
                    ' The box's Name becomes the label text minus its first character.
                    txtmarks.Name = lblQuestionMarks.Text.Remove(0, 1)
                    txtmarks.Tag = drQuestion(0).ItemArray(1).ToString()
                    ' The question row's columns 0, 1, 3 and 7 are stored on txtmarks for later
                    ' use by the mark handlers.
                    txtmarks.AccessibleName = drQuestion(0).ItemArray(0).ToString() & CStr(StringTable.ReadTextAt4980Len2()) & drQuestion(0).ItemArray(3).ToString()
                    txtmarks.AccessibleDescription = drQuestion(0).ItemArray(7).ToString()
                End If
                ' The box is enabled even when no question row matched the filter.
                txtmarks.Enabled = True
            Else
                txtmarks.Text = ""
                lblQuestionMarks.Text = ""
                txtmarks.Enabled = False
            End If
        Catch ex As Exception
        End Try
        AddHandler txtmarks.LostFocus, AddressOf txtmarks_LostFocus
        AddHandler txtmarks.KeyPress, AddressOf txtmarks_KeyPress
    End Sub

    Private Sub SaveMarksToPage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tble As TableLayoutPanel
        If txtmarks.Text <> "" Then
            ' Expects PBmarkdetails.Controls(1) to be a TableLayoutPanel; DirectCast throws if it
            ' is not.
            tble = DirectCast(Me.PBmarkdetails.Controls(1), TableLayoutPanel)
            For p As Integer = 0 To tble.Controls.Count - 1
                ' Only controls whose type name equals the stored name are compared, and each is
                ' then cast to TextBox.
                If tble.Controls(p).GetType.Name = StringTable.ReadTextAt4244Len14() Then
                    Dim Objcheck As TextBox = DirectCast(tble.Controls(p), TextBox)
                    ' Uses a late-bound read of the same property on both Tags to find the grid
                    ' box that belongs to the selected question; the first match receives the
                    ' mark.
                    If CallByName(Objcheck.Tag, CStr(StringTable.ReadTextAt49116Len18()), CallType.Get) = CallByName(txtmarks.Tag, CStr(StringTable.ReadTextAt49116Len18()), CallType.Get) Then
                        Objcheck.Text = txtmarks.Text
                        Exit For
                    End If
                End If
            Next
            ' The valuation rows are rebuilt after the grid box changes, and then the panel
            ' closes.
            BuildValuationRows()
            pnlQuestion.Visible = False
        Else
            ' An empty mark keeps the panel open and names the question in the message.
            MessageBox.Show(CStr(StringTable.ReadTextAt21796Len44()) & ddlQuestionNo.Text.ToString().Trim() & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
        End If
    End Sub

    Private Sub HideQuestionPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        pnlQuestion.Visible = False
    End Sub

    Private Sub OnQuestionPanelPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnMarksPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnMarksPanelPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A script with pages missing is offered once for reporting, as the reject button does.
    ''' </summary>
    Private Sub NotifyIncompletePages()
        ' Clearing the flag before ReportErrorPages runs means a later call to OnSessionTimerTick,
        ' even while its dialogs are open, finds it False.
        HasIncompletePages = False
        ReportErrorPages(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The question panel's mark box takes the same keys as the mark grid.
    ''' </summary>
    Private Sub txtmarks_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Forwards to validatemark with the same sender and event arguments.
        validatemark(sender, e)
    End Sub

    ''' <summary>
    ''' Used by ScreenHelper.LoadToolStrip: redraws the chosen tool, then sets the annotation mode.
    ''' </summary>
    Friend Sub RefreshToolStrip(ByVal item As Object)
        ' Only the refresh happens here; the annotation mode is set separately through SetMode.
        CType(item, Control).Refresh()
    End Sub

    Friend Sub SetMode(ByVal mode As String)
        _annotationMode = mode
    End Sub
End Class
