' Handles the marking form's save path, toolbar, page navigation and connection checks. SaveMarks
' reads the mark text boxes in the second control of PBmarkdetails and turns each one's
' AccessibleName into rows for MarksTable, ImagesTable and AnswersTable. CompleteSaveMarks then
' totals the marks and stores them as an encrypted file. The annotation buttons set SelectedValue
' and DocumentPath and then forward the click to AnnotationEngine. The navigation handlers move
' QuestionSpacing, an index into SelectedNodes, and then enable picBoxScroll; ShowCurrentPage
' scrolls to the point at that index and disables picBoxScroll again. A timer counts ticks and
' checks the network every intInternetCheck ticks, disabling the form while the connection is
' down.
Imports System.ComponentModel
Imports System.IO
Imports log4net
Imports EncDecFIles
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form

#Region "Connections"

#End Region
#Region "Globals"

    ''' <summary>
    ''' Time stamp written into the last column of every MarksTable row and passed to
    ''' FrmErrorPageDetails; this file reads it but never assigns it.
    ''' </summary>
    Dim _timeStamp As String

    ''' <summary>
    ''' Shared, so every instance of the form sees the same value. Tick and cross set it True and
    ''' pen sets it False; pointer and delete leave whatever the previous tool set.
    ''' </summary>
    Private Shared _isTickOrCrossMode As Boolean

    ''' <summary>
    ''' Declared WithEvents; OnQuestionLinkClicked opens the question view only while this panel
    ''' holds at least one control.
    ''' </summary>
    Public WithEvents PBDisplay As Panel

#End Region

    ''' <summary>
    ''' Runs NavigationHelper.ValidateMarks on every non-empty mark box before SaveMarks reads the
    ''' boxes, so the values it stores have already been through that check.
    ''' </summary>
    Private Sub ValidateMarkTextBoxes()
        Try
            Dim tlp As TableLayoutPanel
            Dim txtdispmark As TextBox
            ' The mark boxes live in the second child of PBmarkdetails, which is cast to
            ' TableLayoutPanel; if that child is another type, the cast throws and the Catch below
            ' logs it.
            tlp = CType(PBmarkdetails.Controls(1), TableLayoutPanel)
            For i As Integer = 0 To tlp.Controls.Count - 1
                ' Controls are matched by their runtime type name against a table string, so
                ' labels and other controls in the same layout are skipped.
                If tlp.Controls(i).GetType().Name = StringTable.ReadTextAt4244Len14() Then
                    txtdispmark = CType(tlp.Controls(i), TextBox)
                    If txtdispmark.Text <> "" Then
                        NavigationHelper.ValidateMarks(Me, txtdispmark)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Failures are logged with the examiner id and are not shown to the user.
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt39964Len50() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all three tables from the current text boxes on each call, so a save reflects the
    ''' screen as it is now, not an accumulation of earlier saves.
    ''' </summary>
    Private Sub SaveMarks()
        Try
            ' Validation runs first, so the text read below has already gone through
            ' NavigationHelper.ValidateMarks.
            ValidateMarkTextBoxes()
            CreateMarksTable()
            CreateDetailsTable()

            ' Clearing rows leaves the columns in place, so InitializeMarksTable's one-time column
            ' setup on ImagesTable survives between saves.
            MarksTable.Rows.Clear()
            ImagesTable.Rows.Clear()
            AnswersTable.Rows.Clear()

            Dim tlp As TableLayoutPanel
            Dim txtdispmark As TextBox

            tlp = CType(PBmarkdetails.Controls(1), TableLayoutPanel)
            For i As Integer = 0 To tlp.Controls.Count - 1
                If tlp.Controls(i).GetType().Name = StringTable.ReadTextAt4244Len14() Then
                    txtdispmark = CType(tlp.Controls(i), TextBox)
                    If txtdispmark.Text <> "" Then
                        ' AccessibleName holds a key, then "*", then three "@"-separated fields.
                        ' For "K*a@b@c", str(0) is "K" and SpStr1 is {"a","b","c"}. Fewer parts
                        ' make the indexing throw, which ends the save in the Catch.
                        Dim str() As String = txtdispmark.AccessibleName.Split("*"c)
                        Dim SpStr1() As String = str(1).Split("@"c)
                        ' Runs before the first row of a save; InitializeMarksTable adds
                        ' ImagesTable's columns only if it has none yet.
                        If MarksTable.Rows.Count = 0 Then InitializeMarksTable()

                        GradeRow = MarksTable.NewRow()
                        GradeRow(StringTable.ReadTextAt27176Len8()) = strasid
                        GradeRow(StringTable.ReadTextAt8464Len6()) = str(0).Trim
                        GradeRow(StringTable.ReadTextAt47274Len14()) = txtdispmark.Name.TrimStart()
                        GradeRow(StringTable.ReadTextAt47152Len24()) = txtdispmark.Text
                        GradeRow(StringTable.ReadTextAt19266Len20()) = SpStr1(1).Trim
                        GradeRow(StringTable.ReadTextAt1352Len22()) = StringTable.ReadTextAt18Len2()
                        GradeRow(StringTable.ReadTextAt30532Len16()) = Frmlogin.authorid
                        ' Entered text is compared upper-cased and trimmed against a marker string
                        ' from the table; the marker is stored as mark 0.0 and anything else is
                        ' stored as the trimmed text.
                        If UCase(txtdispmark.Text.Trim) <> StringTable.ReadTextAt810Len4() Then
                            GradeRow(StringTable.ReadTextAt18750Len30()) = txtdispmark.Text.Trim
                        Else
                            GradeRow(StringTable.ReadTextAt18750Len30()) = 0.0
                        End If
                        GradeRow(StringTable.ReadTextAt18184Len20()) = SpStr1(0).Trim
                        GradeRow(StringTable.ReadTextAt7150Len12()) = SpStr1(2).Trim

                        GradeRow(StringTable.ReadTextAt43668Len22()) = txtdispmark.Tag

                        ' Fills the extra column that CreateMarksTable adds on top of the
                        ' AnswersTable layout.
                        GradeRow(StringTable.ReadTextAt36396Len12()) = _timeStamp
                        MarksTable.Rows.Add(GradeRow)

                        Dim dtv As DataTable = _dataSet.Tables(StringTable.ReadTextAt22224Len30())
                        ' The lookup is skipped when the source table in _dataSet has no rows, so
                        ' no ImagesTable row is made for this box.
                        If _dataSet.Tables(StringTable.ReadTextAt22224Len30()).Rows.Count <> 0 Then
                            ' The filter is a table prefix, the trimmed key and a table suffix.
                            ' Only the first matching row is used, and its columns 0, 1, 2 and 6
                            ' are copied by position.
                            Dim selectstr As String = StringTable.ReadTextAt66428Len32() & str(0).Trim() & StringTable.ReadTextAt784Len2()
                            Dim drq As DataRow() = dtv.Select(selectstr)
                            If drq.Length <> 0 Then
                                SummaryRow = ImagesTable.NewRow()
                                SummaryRow(StringTable.ReadTextAt11634Len8()) = strQPID
                                SummaryRow(StringTable.ReadTextAt11120Len22()) = drq(0)(0).ToString.Trim


                                SummaryRow(StringTable.ReadTextAt41686Len6()) = drq(0)(1).ToString.Trim
                                SummaryRow(StringTable.ReadTextAt10458Len8()) = drq(0)(2).ToString.Trim
                                SummaryRow(StringTable.ReadTextAt10140Len36()) = SpStr1(1).Trim

                                SummaryRow(StringTable.ReadTextAt40464Len32()) = SpStr1(2).Trim
                                SummaryRow(StringTable.ReadTextAt8140Len20()) = SpStr1(0).Trim

                                SummaryRow(StringTable.ReadTextAt7708Len12()) = drq(0)(6).ToString.Trim
                                SummaryRow(StringTable.ReadTextAt7440Len18()) = txtdispmark.AccessibleDescription.Trim

                                ' The mark column of ImagesTable is typed Double. The marker maps
                                ' to 0, and other text goes through CType, so non-numeric text
                                ' throws here and CompleteSaveMarks is never reached for this
                                ' save.
                                Dim ainputmark As Double = 0.0
                                If UCase(txtdispmark.Text.Trim) = StringTable.ReadTextAt810Len4() Then
                                    ainputmark = 0.0
                                Else
                                    ainputmark = CType(txtdispmark.Text, Double)
                                End If
                                SummaryRow(StringTable.ReadTextAt6808Len28()) = ainputmark
                                SummaryRow.Item(StringTable.ReadTextAt5688Len28()) = StringTable.ReadTextAt10Len2()
                                ImagesTable.Rows.Add(SummaryRow)
                            End If
                        End If
                    End If
                    ' This block sits outside the non-empty check, so AnswersTable gets a row for
                    ' every mark box, including empty ones. Its text column then holds "", while
                    ' MarksTable holds only the filled boxes.
                    Dim aStr() As String = txtdispmark.AccessibleName.Split("*"c)
                    Dim SpStr() As String = aStr(1).Split("@"c)
                    If MarksTable.Rows.Count = 0 Then InitializeMarksTable()
                    RubricRow = AnswersTable.NewRow()
                    RubricRow(StringTable.ReadTextAt27176Len8()) = strasid
                    RubricRow(StringTable.ReadTextAt8464Len6()) = aStr(0).Trim
                    RubricRow(StringTable.ReadTextAt47274Len14()) = txtdispmark.Name.TrimStart()
                    RubricRow(StringTable.ReadTextAt47152Len24()) = txtdispmark.Text
                    RubricRow(StringTable.ReadTextAt19266Len20()) = SpStr(1).Trim
                    RubricRow(StringTable.ReadTextAt1352Len22()) = StringTable.ReadTextAt18Len2()
                    RubricRow(StringTable.ReadTextAt30532Len16()) = Frmlogin.authorid
                    If UCase(txtdispmark.Text.Trim) <> StringTable.ReadTextAt810Len4() Then
                        RubricRow(StringTable.ReadTextAt18750Len30()) = txtdispmark.Text.Trim
                    Else
                        RubricRow(StringTable.ReadTextAt18750Len30()) = 0.0
                    End If
                    RubricRow(StringTable.ReadTextAt18184Len20()) = SpStr(0).Trim
                    RubricRow(StringTable.ReadTextAt7150Len12()) = SpStr(2).Trim
                    RubricRow(StringTable.ReadTextAt43668Len22()) = txtdispmark.Tag
                    AnswersTable.Rows.Add(RubricRow)
                End If
            Next
            ' Runs only if the whole loop finished without an exception. An exception rethrown
            ' from it is caught and logged by the handler below.
            CompleteSaveMarks()
        Catch ex As Exception
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt65686Len30() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to report a problem with the current script. The connection dialog appears when the
    ''' network is down and offline mode is off, but the confirmation follows either way.
    ''' </summary>
    Private Sub OnNotConnectedClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not NetworkStatus.IsConnected() And Frmlogin.isOffline = False Then
                frmConnectionFailure.ShowDialog()
            End If
            _dialogResult = MessageBox.Show(StringTable.ReadTextAt64634Len90(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If _dialogResult = DialogResult.OK Then
                Dim obj As New FrmErrorPageDetails(strasid, Frmlogin.authorid, _timeStamp, strcourseid)

                obj.ShowDialog()
                ' An errorcheck of 2 from the error page re-enables the parent's menu buttons,
                ' hides this form and opens a fresh FrmValuation as a maximized MDI child inside
                ' PBfrm.
                If obj.errorcheck = 2 Then
                    FrmDVSParentPage.Show()
                    FrmDVSParentPage.BtnAllocation.Enabled = True
                    FrmDVSParentPage.BtnProfile.Enabled = True
                    FrmDVSParentPage.BtnStartValuation.Enabled = True
                    FrmDVSParentPage.BtnSummary.Enabled = True
                    FrmDVSParentPage.PBHome.Enabled = True
                    Me.Hide()
                    Dim obj1 As New FrmValuation
                    obj1.MdiParent = FrmDVSParentPage
                    obj1.WindowState = FormWindowState.Maximized
                    FrmDVSParentPage.PBfrm.Controls.Add(obj1)
                    obj1.Show()
                End If
            End If
        Catch ex As Exception
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt62612Len40() & ex.Message)
        End Try
    End Sub

    Private Sub OnFormEmptyClick(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


    Private Sub OnQuestionLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            If PBDisplay.Controls.Count > 0 Then
                Dim objQuestion As New QuestionUI(strQsectionid, strQuestionid, strQflag, strPairIndex, lblqno.Text, BookmarkName, SearchText, SignatureName, lblqno.Text, strcourseid)
                objQuestion.ShowDialog()
            Else
                MsgBox(StringTable.ReadTextAt61838Len54(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
            End If
        Catch ex As Exception
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        End Try
    End Sub

    Private Sub OnPaintDisplay(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub OnEmptyClickOne(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnPreviousPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub OnEmptyClickTwo(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnEmptyClickThree(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Builds the total-question form from the paper id, course name and outfile plus a table
    ''' suffix. It looks for an already open form with a matching title first.
    ''' </summary>
    Private Sub OpenTotalQuestionUI(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim totalQuestionForm As New FrmTotalQuestionUI(strQPID, strcoursename, (outfile & StringTable.ReadTextAt79560Len8()))
            Dim alreadyOpen As Boolean = False
            For Each frm As Form In My.Application.OpenForms
                ' An open match is brought forward and restored from minimized instead of opening
                ' a second copy; the loop stops at the first match.
                If frm.Text = StringTable.ReadTextAt43812Len28() Then
                    frm.Activate()
                    If frm.WindowState = FormWindowState.Minimized Then
                        frm.WindowState = FormWindowState.Normal
                    End If
                    alreadyOpen = True
                    Exit For
                Else
                    alreadyOpen = False
                End If
            Next
            ' Shown modally only when no open form had the matching title; the instance made above
            ' is otherwise left unused.
            If alreadyOpen = False Then
                totalQuestionForm.ShowDialog()
            End If
        Catch ex As Exception
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt60450Len42() & ex.Message)
        End Try
    End Sub

    Private Sub OnEmptyClickFour(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub validatePageid(ByVal txtvalmark As TextBox)
        NavigationHelper.ValidateFractionEntry(Me, txtvalmark)
    End Sub

    ''' <summary>
    ''' Tick and cross put the shared mode into tick/cross state. The same table string goes into
    ''' SelectedValue and DocumentPath before AnnotationEngine handles the click.
    ''' </summary>
    Private Sub OnTickClick(ByVal sender As Object, ByVal e As EventArgs)
        _isTickOrCrossMode = True
        SelectedValue = StringTable.ReadTextAt14360Len8()
        DocumentPath = StringTable.ReadTextAt14360Len8()
        AnnotationEngine.btnTick_Click(sender, e)
    End Sub

    Private Sub OnCrossClick(ByVal sender As Object, ByVal e As EventArgs)
        _isTickOrCrossMode = True
        SelectedValue = StringTable.ReadTextAt16966Len10()
        DocumentPath = StringTable.ReadTextAt16966Len10()
        AnnotationEngine.btnCross_Click(sender, e)
    End Sub

    Private Sub OnPenClick(ByVal sender As Object, ByVal e As EventArgs)
        _isTickOrCrossMode = False
        SelectedValue = StringTable.ReadTextAt5626Len6()
        DocumentPath = StringTable.ReadTextAt5626Len6()
        AnnotationEngine.btnPen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Pointer and delete clear SelectedValue but keep _isTickOrCrossMode unchanged.
    ''' </summary>
    Private Sub OnPointerClick(ByVal sender As Object, ByVal e As EventArgs)
        DocumentPath = StringTable.ReadTextAt48380Len18()
        SelectedValue = ""
        AnnotationEngine.btnPointer_Click(sender, e)
    End Sub

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As EventArgs)
        DocumentPath = StringTable.ReadTextAt18Len12()
        SelectedValue = ""
        AnnotationEngine.btnDelete_Click(sender, e)
    End Sub

    Private Sub ChooseUserColor(ByVal sender As Object, ByVal e As EventArgs)
        ColorDialog1.ShowDialog()
        AnnotationEngine.UserColor(ColorDialog1.Color)
    End Sub

    Private Sub OnNoOpClick(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnLineWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Expects the combo text to parse as an Integer; other text makes CType throw, and this
        ' handler has no Catch.
        Dim iCboVal As Integer = CType(cbLinWidth.Text.ToString, Integer)
        AnnotationEngine.LineWidth(iCboVal)
    End Sub

    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so LoadAnswerScriptFromS3 runs off the UI thread;
    ''' completion closes the progress form back on the thread that started the worker.
    ''' </summary>
    Private Sub OnWorkerDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        LoadAnswerScriptFromS3()
    End Sub

    Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        _progressForm.Close()
    End Sub

    ''' <summary>
    ''' Stops before ShowGraph when the network is down and offline mode is off; ShowGraph itself
    ''' does nothing in offline mode.
    ''' </summary>
    Private Sub OnShowGraphClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not NetworkStatus.IsConnected() And Frmlogin.isOffline = False Then
            frmConnectionFailure.ShowDialog()
            Exit Sub
        End If
        ShowGraph()
    End Sub

    Private Sub ShowGraph()
        Try
            If Frmlogin.isOffline = False Then
                ' Working folder for this script: the application folder, a table path and
                ' strasid. It is created on demand before any download.
                Dim currentNode As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt86886Length36() & strasid

                Dim pagestrs As String
                ' intmaskedpagedetails is a comma-separated page list. If the current page number,
                ' read from the Tag object's property through CallByName, is in it, the download
                ' is skipped but the viewer still opens.
                pagestrs = DVS.Valuation.intmaskedpagedetails
                Dim strPortionPage() As String = pagestrs.Split(","c)
                Dim boolIgnorePic As Boolean
                For i As Integer = 0 To strPortionPage.Length - 1
                    If strPortionPage(i) = CType(CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get), Integer) Then
                        boolIgnorePic = True
                    End If
                Next

                If Not boolIgnorePic Then
                    If (Not Directory.Exists(currentNode)) Then
                        Directory.CreateDirectory(currentNode)
                    End If
                    ' Downloads only when neither the plain nor the encrypted page file exists in
                    ' the folder, so a page that is already cached is not fetched again.
                    If Not File.Exists((currentNode & StringTable.ReadTextAt5074Len2() & strasid) + CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get) + StringTable.ReadTextAt5680Len8()) And Not File.Exists((currentNode & StringTable.ReadTextAt5074Len2() & strasid) + CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get) + StringTable.ReadTextAt62092Len8()) Then
                        ' One setting chooses the path. Either the colour script is downloaded and
                        ' its files are encrypted in place, or DownloadAnswerImage fetches the
                        ' page image directly.
                        If DVS.Valuation.strAWSDownload.ToUpper() = StringTable.ReadTextAt1378Len2() Then
                            DownloadColorAnswerScript(CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get), currentNode)
                            Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(currentNode)
                            Dim array As New ArrayList()
                            For i As Integer = 0 To files.Count - 1
                                array.Add(files(i).ToString.Trim)
                            Next
                            ' Files are sorted by full path. Each file with either accepted
                            ' extension is encrypted to strasid plus its base name plus the
                            ' encrypted extension, and DeleteGeneratedFiles then cleans the
                            ' folder.
                            array.Sort()
                            For j As Integer = 0 To array.Count - 1
                                Dim fileName As String = Path.GetFileNameWithoutExtension(array(j))
                                Dim filext As String = Path.GetExtension(array(j))
                                If filext.ToLower = StringTable.ReadTextAt5680Len8() Or filext.ToLower = StringTable.DecodeStringAt60408Length8() Then
                                    CryptoHelp.EncryptFile(array(j).ToString, currentNode & StringTable.ReadTextAt5074Len2() & strasid & fileName & StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
                                End If
                            Next
                            DeleteGeneratedFiles(currentNode)
                        Else
                            DownloadAnswerImage(strasid + CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get), currentNode)
                        End If
                    End If
                End If

                ' The viewer receives the encrypted file path for this page, the page number as
                ' text and _graphData.
                Dim frmSp As New frmGraphViewer((currentNode & StringTable.ReadTextAt5074Len2() & strasid) + CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get) + StringTable.ReadTextAt62092Len8(), CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get).ToString(), _graphData)
                frmSp.ShowDialog()
            End If
        Catch ex As Exception
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counter-based throttle: SectionSpacing rises on each tick. With intInternetCheck = 5, ticks
    ''' 1–4 do nothing, and tick 5 checks the connection and resets the counter to 0.
    ''' </summary>
    Private Sub OnInternetCheckTick(ByVal sender As Object, ByVal e As EventArgs)
        SectionSpacing += 1
        If Not NetworkStatus.IsConnected() And Frmlogin.isOffline = False And SectionSpacing = DVS.Valuation.intInternetCheck Then
            ' While the prompt is open, the form and the page-fetch and valuation timers are
            ' stopped, so no work proceeds without a connection.
            Me.Enabled = False
            TFetchingASPages.Enabled = False
            TValuationtime.Enabled = False
            _dialogResult = MessageBox.Show(StringTable.ReadTextAt4008Len202(), StringTable.ReadTextAt55038Len32(), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            ' OK stops this timer, closes the form and exits the application, ignoring any error
            ' from Exit. Cancel restarts the count but leaves the form disabled.
            If _dialogResult = DialogResult.OK Then
                tInternetConnection.Enabled = False
                Me.Close()
                Try
                    System.Windows.Forms.Application.Exit()
                Catch ex As Exception

                End Try

            ElseIf _dialogResult = DialogResult.Cancel Then
                SectionSpacing = 0
            End If

        End If
        If SectionSpacing = DVS.Valuation.intInternetCheck Then
            SectionSpacing = 0
        End If
        ' Recovery path: once the form is disabled and the network is back, the two stopped timers
        ' restart, the form is enabled and this timer is switched off.
        If Me.Enabled = False And NetworkStatus.IsConnected() Then
            TFetchingASPages.Enabled = True
            TValuationtime.Enabled = True
            tInternetConnection.Enabled = False
            Me.Enabled = True
        End If
    End Sub

    Private Sub OnTabSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The second tab holds pages 76 onward, per ShowCurrentPage; selecting it sets
        ' IsRefreshing.
        If tbcImages.SelectedIndex = 1 Then
            IsRefreshing = True
        End If
    End Sub

    Public Function isAnnotationRequiredinAllPages() As Boolean
        Return NavigationHelper.ShowUnmarkedPages(Me)
    End Function

    ''' <summary>
    ''' Lists first-column values of source that match no first-column value in target, joined with
    ''' a table separator, and then cuts the last two characters. For source keys 1, 2, 3 and target
    ''' key 2, keys 1 and 3 are listed. An empty result stays "".
    ''' </summary>
    Private Function JoinUnmatchedRows(ByVal source As DataTable, ByVal target As DataTable) As String
        Dim str As String
        str = ""
        For i As Integer = 0 To source.Rows.Count - 1
            Dim flag As Boolean
            flag = False
            For j As Integer = 0 To target.Rows.Count - 1
                If source.Rows(i).Item(0).ToString = target.Rows(j).Item(0).ToString Then
                    flag = True
                End If
            Next
            If flag = False Then
                str &= source.Rows(i).Item(0).ToString & StringTable.ReadTextAt230Len6()
            End If
        Next
        If str <> "" Then
            str = str.Substring(0, str.Length - 2)
        End If
        Return str
    End Function

    Private Sub OnCountMismatchClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Warns when ItemList's count differs from MaxScore. For 8 against 10, it shows the
        ' warning and then writes "8", a table separator and "10" into lblTotalPgs.
        If ItemList.Count <> MaxScore Then
            Dim mypagevalue As Object = ItemList.Count.ToString & StringTable.ReadTextAt50510Len16() & MaxScore.ToString
            MessageBox.Show(StringTable.ReadTextAt49846Len288(), StringTable.ReadTextAt25814Len18())
            ShowVisitedPages(CStr(mypagevalue))
        End If
    End Sub

    Private Sub SetLogOutToolTip(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ToolTip1.SetToolTip(Me.btnLogOut, StringTable.ReadTextAt15954Len12())
    End Sub


    ''' <summary>
    ''' QuestionSpacing is the zero-based index of the current page in SelectedNodes. Each move
    ''' below changes it and enables picBoxScroll, and ShowCurrentPage then shows the page and
    ''' disables picBoxScroll again.
    ''' </summary>
    Private Sub OnFirstPageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If QuestionSpacing = 0 Then
            MessageBox.Show(StringTable.ReadTextAt43690Len94(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            QuestionSpacing = 0
            picBoxScroll.Enabled = True
        End If
    End Sub


    Private Sub OnPreviousPageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If QuestionSpacing = 0 Then
            MessageBox.Show(StringTable.ReadTextAt43690Len94(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)

        ElseIf QuestionSpacing > SelectedNodes.Count - 1 Then
            MessageBox.Show(StringTable.ReadTextAt42018Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            QuestionSpacing -= 1
            picBoxScroll.Enabled = True
        End If
    End Sub

    Private Sub OnNextPageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With 10 pages the valid indices are 0–9. At 9 the last-page message appears, and above 9
        ' the out-of-range message.
        If QuestionSpacing > SelectedNodes.Count - 1 Then

            MessageBox.Show(StringTable.ReadTextAt42018Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf QuestionSpacing = SelectedNodes.Count - 1 Then
            MessageBox.Show(StringTable.ReadTextAt40964Len92(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            QuestionSpacing += 1
            picBoxScroll.Enabled = True
        End If
    End Sub

    Private Sub OnLastPageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If QuestionSpacing = SelectedNodes.Count - 1 Then
            MessageBox.Show(StringTable.ReadTextAt40964Len92(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            QuestionSpacing = SelectedNodes.Count - 1
            picBoxScroll.Enabled = True
        End If
    End Sub


    Private Sub OnGoToPageClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim flag As Integer
        Dim pageNo As Integer

        ' Empty or non-integer text, 0, and numbers above the page count are rejected with a
        ' message. Otherwise page n becomes index n − 1, so typing 3 selects SelectedNodes(2).
        If txtGoTo.Text.ToString = "" OrElse Not Integer.TryParse(txtGoTo.Text.ToString, pageNo) Then

            MessageBox.Show(StringTable.ReadTextAt8642Len50(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Error)
            flag = 1

        ElseIf pageNo = 0 Then

            MessageBox.Show(StringTable.ReadTextAt37140Len62(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            flag = 1
        ElseIf pageNo > SelectedNodes.Count Then

            ' An out-of-range request also stops picBoxScroll, so no pending page display runs.
            picBoxScroll.Enabled = False

            MessageBox.Show(StringTable.ReadTextAt42018Len46(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            flag = 1

        End If

        If flag = 1 Then
            Exit Sub
        End If
        QuestionSpacing = pageNo - 1
        picBoxScroll.Enabled = True
    End Sub


    Private Sub ShowCurrentPage(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' Shows the one-based page number, so index 4 displays as 5.
            txtGoTo.Text = Convert.ToInt32((QuestionSpacing + 1)).ToString()

            DragOrigin = SelectedNodes(QuestionSpacing)
            ' Pages are split across two tabs. Indices 0–74 scroll PBPage on the first tab, and
            ' 75–150 scroll PBPage2 on the second; index 80, for example, selects the second tab.
            ' A higher index scrolls neither tab.
            If QuestionSpacing <= 74 Then
                Try
                    tbcImages.SelectedIndex = 0
                    PBPage.AutoScrollPosition = New Point(DragOrigin)
                    PBPage.Visible = True
                Catch ex As Exception

                End Try


            ElseIf QuestionSpacing >= 75 And QuestionSpacing <= 150 Then
                Try
                    tbcImages.SelectedIndex = 1
                    PBPage2.AutoScrollPosition = New Point(DragOrigin)

                    PBPage2.Visible = True

                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _logger.[Error](Frmlogin.authorid & StringTable.ReadTextAt35640Len42() & ex.Message)
        End Try
        ' Runs after success or failure, so a failing page is not retried on every picBoxScroll
        ' cycle.
        picBoxScroll.Enabled = False
    End Sub

    Public Sub storeAnnotation()
        NavigationHelper.SaveAndEncryptReport(Me)
    End Sub

    ''' <summary>
    ''' MarksTable takes the layout of the details table (CreateDetailsTable), with its key, plus
    ''' the ASAL id column; a new, empty table on every call.
    ''' </summary>
    Protected Sub CreateMarksTable()
        ' Built from AnswersTable's layout after CreateDetailsTable, so MarksTable rows and
        ' AnswersTable rows share their columns except the added one.
        CreateDetailsTable()
        MarksTable = AnswersTable.Clone()
        MarksTable.Columns.Add(StringTable.ReadTextAt36396Len12())
    End Sub

    ''' <summary>
    ''' Gives ImagesTable, the per-question marks handed to the filtration rules, its columns
    ''' before the first mark row of a save.
    ''' </summary>
    Private Sub InitializeMarksTable()
        ' Guarded so repeated saves do not add duplicate columns; the earlier Rows.Clear keeps the
        ' columns from the first save.
        If ImagesTable.Columns.Count = 0 Then
            For Each columnName As String In New String() {StringTable.ReadTextAt11634Len8(), StringTable.ReadTextAt11120Len22(), StringTable.ReadTextAt41686Len6(), StringTable.ReadTextAt10458Len8(), StringTable.ReadTextAt10140Len36(), StringTable.ReadTextAt40464Len32(), StringTable.ReadTextAt8140Len20(), StringTable.ReadTextAt7708Len12(), StringTable.ReadTextAt7440Len18()}
                ImagesTable.Columns.Add(columnName)
            Next
            ' The mark column is added as Double, so SaveMarks stores numbers there, while the
            ' other columns hold text.
            ImagesTable.Columns.Add(StringTable.ReadTextAt6808Len28(), GetType(Double))
            ImagesTable.Columns.Add(StringTable.ReadTextAt5688Len28())
        End If
    End Sub

    ''' <summary>
    ''' Ends a save: the obtained mark is the total of the collected marks (the zero marker counts
    ''' 0), and the marks are kept encrypted per examiner and course, in the file that
    ''' ConfirmAndExportAnswers writes at log-out.
    ''' </summary>
    Private Sub CompleteSaveMarks()
        ' Sums the mark column with CDbl. Entries "2", "3.5" and the zero marker give 5.5; text
        ' that CDbl cannot convert throws to SaveMarks' handler.
        Dim total As Double = 0
        For Each markRow As DataRow In MarksTable.Rows
            total += CDbl(markRow(StringTable.ReadTextAt18750Len30()))
        Next
        lblObtainedmark.Text = total.ToString()
        ' One file per examiner and course, built from the application folder, a table path,
        ' authorid, a separator and the course id.
        Dim markPath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt52556Len36() & Frmlogin.authorid & StringTable.ReadTextAt1512Len2() & strcourseid
        ' The plain XML is only an intermediate file: it is encrypted into the other extension,
        ' and the Finally deletes it whether encryption succeeds or fails.
        MarksTable.WriteXml(markPath & StringTable.ReadTextAt26684Len8())
        ' The old encrypted file is removed first and written back if encryption fails.
        Dim prevEncrypted As Byte() = Nothing
        If File.Exists(markPath & StringTable.ReadTextAt62092Len8()) Then
            prevEncrypted = File.ReadAllBytes(markPath & StringTable.ReadTextAt62092Len8())
            File.Delete(markPath & StringTable.ReadTextAt62092Len8())
        End If
        Try
            CryptoHelp.EncryptFile(markPath & StringTable.ReadTextAt26684Len8(), markPath & StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
        Catch
            If prevEncrypted IsNot Nothing Then File.WriteAllBytes(markPath & StringTable.ReadTextAt62092Len8(), prevEncrypted)
            Throw
        Finally
            File.Delete(markPath & StringTable.ReadTextAt26684Len8())
        End Try
    End Sub

    ''' <summary>
    ''' Shows how many pages were viewed against the page count, after the warning that not all
    ''' pages were.
    ''' </summary>
    Private Sub ShowVisitedPages(ByVal pageInfo As String)
        ' pageInfo is the count text built in OnCountMismatchClick; the label stays visible after
        ' it is first shown.
        lblTotalPgs.Text = pageInfo
        lblTotalPgs.Visible = True
    End Sub

End Class
