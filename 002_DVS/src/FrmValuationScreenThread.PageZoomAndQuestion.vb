' Shows scanned page images in a scrollable viewer and lays out question panels beside them.
' ShowPage finds a page file by the last two characters of its name, scales it by 1.5 and resizes
' the left or right column panel. UnloadPage reverses that layout change, and OnNavigateClick
' feeds it the viewer's current page. RenderSection and RenderQuestionPanel read a question's flag
' and sub-questions from a stored procedure, or from an encrypted XML data set when offline, then
' fill PBDisplay. LoadedPages, ItemPanel, strQflag and the shared _command are state that these
' methods read and overwrite in turn.
Imports System.IO

Imports System.Drawing.Printing
Imports AxAcroPDFLib
Imports CryptoXML
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports log4net
Imports App.Resources


Partial Public Class FrmValuationScreenThread
    Inherits Form
    Implements IMessageFilter
    'Log4net Implementaion

    Public WithEvents PBDisplay As Panel

    ''' <summary>
    ''' Loads one page into PageViewer at 1.5 times its size. The page is the file in the valuation
    ''' folder for strasid whose name, without its extension, ends in pageNumber. Only one page may
    ''' be in LoadedPages at a time: asking again for that page does nothing, and asking for another
    ''' shows a message without loading.
    ''' </summary>
    Private Sub ShowPage(ByVal pageNumber As String)
        Dim i As Integer
        Dim fileIndex As Integer
        Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim sFileName As String
        sFileName = System.IO.Path.GetFileNameWithoutExtension(pageNumber)
        ' Substring needs at least two characters, so a pageNumber shorter than that throws here
        ' before any check runs.
        Dim pageSuffix As String = sFileName.Substring(sFileName.Length - 2, 2)
        Dim dirname As String
        If LoadedPages.Count = 1 Then
            If LoadedPages.Contains(pageSuffix) Then
                Exit Sub
            Else
                MsgBox(StringTable.ReadTextAt62808Len108(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
            End If
        Else
            files = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
            Dim fileList As New ArrayList
            For i = 0 To files.Count - 1

                fileList.Add(files.Item(i).ToString.Trim)
            Next
            ' ArrayList.Sort uses the default string comparer, so files are visited in path order.
            ' The loop does not stop at a match, so every file with a matching suffix is loaded in
            ' turn and the last one is what stays on screen.
            fileList.Sort()
            For fileIndex = 0 To fileList.Count - 1

                dirname = fileList.Item(fileIndex)
                Dim fileName As String
                fileName = System.IO.Path.GetFileNameWithoutExtension(fileList.Item(fileIndex))
                Dim suffixStart As String = fileName.Length - 2
                Dim suffix As String = fileName.Substring(suffixStart, 2)
                ' The suffix is compared with the whole pageNumber argument, so callers pass the
                ' two-character page code such as "07" rather than a file name.
                If suffix = pageNumber Then
                    LoadedPages.Add(suffix)
                    PBPage.AutoScroll = True
                    PBPage.HorizontalScroll.Enabled = True
                    PBPage.VerticalScroll.Enabled = True
                    ' Image.FromFile keeps the file open until the image is disposed, so it is
                    ' copied into a new Bitmap and released at once.
                    Dim loadedImage As Image = Image.FromFile(fileList.Item(fileIndex))
                    Dim sourceImage As New Bitmap(loadedImage)
                    loadedImage.Dispose()
                    ' Widths are capped after scaling. A source width of 1600 gives 2400 and
                    ' passes. A width of 1734 gives 2601 and gets the information message instead
                    ' of a page.
                    If CInt(sourceImage.Width * 1.5) <= 2600 Then
                        ScaledBitmap = New Bitmap(CInt(sourceImage.Width * 1.5), CInt(sourceImage.Height * 1.5))
                        Dim canvas As Graphics = Graphics.FromImage(ScaledBitmap)
                        ' The source is stretched to one pixel beyond the target bitmap on each
                        ' axis, and anything past the edge is clipped.
                        canvas.DrawImage(sourceImage, 0, 0, ScaledBitmap.Width + 1, ScaledBitmap.Height + 1)
                        canvas.Dispose()

                        PageWidth = ScaledBitmap.Width
                        PageHeight = ScaledBitmap.Height

                        Try

                            ' The viewer's properties are set by name through CallByName: the
                            ' bitmap first, then its width and height. The viewer's size then
                            ' matches the scaled page exactly.
                            CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Set, ScaledBitmap)
                            CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Let, ScaledBitmap.Width)
                            CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Let, ScaledBitmap.Height)

                            ' Pages numbered up to 25 grow the left column and pages above 25 grow
                            ' the right one, and only while that column is under 950 wide.
                            ' Example: a scaled height of 3000 adds 1000 to the left column's
                            ' height, and the right column is pushed down by the same 1000 so the
                            ' two do not overlap.
                            If CInt(suffix) <= 25 And LeftColumnPanel.Width < 950 Then
                                Dim newHeight As Integer = CInt(LeftColumnPanel.Height + ScaledBitmap.Height / 3)
                                ' The column width is read back from the viewer's width property,
                                ' set just above, rather than from ScaledBitmap.
                                LeftColumnPanel.Width = CInt(CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
                                LeftColumnPanel.Height = newHeight
                                Dim newLocation As New Point(0, CInt(RightColumnPanel.Location.Y + (ScaledBitmap.Height / 3)))
                                RightColumnPanel.Location = newLocation
                            Else
                                If CInt(suffix) > 25 And RightColumnPanel.Width < 950 Then
                                    Dim newHeight As Integer = CInt(RightColumnPanel.Height + ScaledBitmap.Height / 3)
                                    RightColumnPanel.Width = CInt(CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
                                    RightColumnPanel.Height = newHeight
                                End If
                            End If

                            PBPage.AutoScroll = True
                            PBPage.VerticalScroll.Enabled = True
                            PBPage.HorizontalScroll.Enabled = True
                        Catch ex As Exception
                        End Try
                    Else
                        MessageBox.Show(CStr(StringTable.ReadTextAt59930Len82()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' ScaledBitmap is not disposed here because the viewer still displays it; only
                    ' the unscaled copy is released.
                    sourceImage.Dispose()
                End If
            Next
        End If

    End Sub
    Private Sub OnNavigateClick(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' The page to remove is read by name from the viewer itself, so this handler needs no
            ' argument to know which page is showing.
            UnloadPage(CallByName(PageViewer, CStr(StringTable.ReadTextAt10Len8()), CallType.Get))

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt57694Len40()) + ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Undoes ShowPage for the file whose two-character suffix equals pageNumber. It takes the page
    ''' out of LoadedPages and puts the unscaled file image back into the viewer. It then shrinks
    ''' the column that ShowPage grew and finally turns vertical scrolling off.
    ''' </summary>
    Private Sub UnloadPage(ByVal pageNumber As String)
        Try

            Dim i As Integer
            Dim fileIndex As Integer
            Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

            files = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
            Dim fileList As New ArrayList
            For i = 0 To files.Count - 1

                fileList.Add(files.Item(i).ToString.Trim)
            Next
            fileList.Sort()
            For fileIndex = 0 To fileList.Count - 1
                Dim dirname As String = fileList.Item(fileIndex)
                Dim fileName As String
                fileName = System.IO.Path.GetFileNameWithoutExtension(fileList.Item(fileIndex))
                Dim suffixStart As String = fileName.Length - 2
                Dim suffix As String = fileName.Substring(suffixStart, 2)
                If suffix = pageNumber Then
                    LoadedPages.Remove(suffix)
                    ' The viewer is given a fresh image loaded from disk, not ScaledBitmap, so the
                    ' sizes read back below are the original, unscaled dimensions.
                    CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Set, Image.FromFile(fileList.Item(fileIndex)))
                    ' The left-column branch runs only once that column is at least 820 wide.
                    ' Right-column pages (above 25) shrink with no width check.
                    If CInt(suffix) <= 25 And LeftColumnPanel.Width >= 820 Then
                        CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Let, CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
                        ' The viewer is sized to the image plus 10 in height, and half of that
                        ' height is taken from the column. Example: a restored image 2000 high
                        ' sets the viewer to 2010 and removes 1005 from the left column's height.
                        CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Let, CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) + 10)
                        LeftColumnPanel.Height -= CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) / 2

                        ' When strcourseid equals the particular course id entry in the string
                        ' table, the width is left as it is. For any other course it shrinks by
                        ' the viewer width divided by 2.75; for example, a width of 1100 removes
                        ' 400.
                        If strcourseid <> CStr(StringTable.ReadTextAt56372Len18()) Then
                            LeftColumnPanel.Width -= Convert.ToInt16(CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get) / 2.75)

                        End If
                        ' The right column moves up by the same half-height that the left column
                        ' lost, keeping it directly below.
                        Dim newLocation As New Point(0, CInt(RightColumnPanel.Location.Y - (CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) / 2)))
                        RightColumnPanel.Location = newLocation
                    Else
                        If CInt(suffix) > 25 Then
                            CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Let, CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
                            CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Let, CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) + 10)
                            ' The right column shrinks by half of the restored viewer height.
                            RightColumnPanel.Height -= CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) / 2
                            If strcourseid <> CStr(StringTable.ReadTextAt56372Len18()) Then
                                RightColumnPanel.Width -= Convert.ToInt16(CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get) / 2.75)
                            End If
                        End If
                    End If

                    PBPage.VerticalScroll.Enabled = False
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt64724Len30()) + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rotates the displayed object a quarter turn by calling a named method on it with
    ''' Rotate90FlipNone. It then copies that object's width and height back onto the viewer, so a
    ''' 1000 by 1500 page leaves the viewer 1500 by 1000.
    ''' </summary>
    Private Sub RotatePage()

        Me.Cursor = Cursors.WaitCursor
        PBPage.AutoScroll = True
        PBPage.HorizontalScroll.Enabled = True
        PBPage.VerticalScroll.Enabled = True
        CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt54586Len20()), CallType.Method, RotateFlipType.Rotate90FlipNone)
        CallByName(PageViewer, CStr(StringTable.ReadTextAt18362Len10()), CallType.Let, CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
        CallByName(PageViewer, CStr(StringTable.ReadTextAt6082Len12()), CallType.Let, CallByName(CallByName(PageViewer, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt6082Len12()), CallType.Get))

        Me.Focus()
        ' The cursor is reset only on the normal path. If rotation throws, OnRotateClick's handler
        ' restores it.
        Me.Cursor = Cursors.Arrow
        Try
            PBPage.AutoScroll = True

            PBPage.VerticalScroll.Enabled = True


            PBPage.HorizontalScroll.Enabled = True

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt54098Len20()) + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets strQflag for question questionId in slot and paper strQPID, then rebuilds PBDisplay
    ''' with the panel chosen by questionType. Each pair of type codes maps to one builder, and
    ''' codes matching no branch leave PBDisplay empty.
    ''' </summary>
    Protected Sub RenderSection(ByVal slot As String, ByVal questionId As String, ByVal questionType As String, ByVal detailValue As String, ByVal slotValue As String)
        Try
            If Not Frmlogin.isOffline Then
                Database.OpenConnection()
                _command.Parameters.Clear()
                ' Each call reuses the form-wide _command, so its parameters are cleared before
                ' being added again. Otherwise they would pile up from earlier calls.
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = CStr(StringTable.ReadTextAt53248Len68())
                _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt85808Len10()), strQPID)
                _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt51566Len30()), slot)
                _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), questionId)

                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                ' The stored procedure's single scalar result becomes the question flag.
                strQflag = _command.ExecuteScalar()
            Else
                ' When offline, the encrypted XML is read only if the needed table is not already
                ' in _dataSet, so later calls reuse the loaded data. Reading it replaces the whole
                ' data set.
                If Not _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt14154Len26())) Then
                    Dim path As String

                    path = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt46594Len36())
                    If File.Exists(path) Then
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(path)

                    End If
                End If
                Dim scriptsTable As DataTable = _dataSet.Tables(CStr(StringTable.ReadTextAt14154Len26()))
                ' The filter expression is built by joining string table fragments around strQPID,
                ' slot and questionId, so those values go into the expression as they are.
                Dim matchingRows() As DataRow = scriptsTable.Select(CStr(StringTable.ReadTextAt24674Len12()) & strQPID & CStr(StringTable.ReadTextAt50910Len50()) & slot & CStr(StringTable.ReadTextAt45358Len36()) & questionId & CStr(StringTable.ReadTextAt784Len2()))
                ' With no matching row, strQflag keeps whatever value an earlier call left in it.
                If matchingRows.Length <> 0 Then
                    strQflag = matchingRows(0).Item(3).ToString
                End If

            End If
            PBDisplay.Controls.Clear()
            ' ItemPanel is replaced before dispatch and added to PBDisplay after the builder
            ' returns. The last branch is the one exception: RenderQuestionPanel adds its own
            ' panel.
            ItemPanel = New TableLayoutPanel
            If questionType = CStr(StringTable.ReadTextAt13946Len2()) Or questionType = CStr(StringTable.ReadTextAt0Len2()) Then
                If Not Frmlogin.isOffline Then
                    BuildQuestionPanel(questionId, detailValue, slotValue)
                Else
                    ' Only this pair of types has an offline-specific builder; the other branches
                    ' call the same builder whether online or offline.
                    BuildOfflineQuestionPanel(questionId, detailValue, slotValue)
                End If
                PBDisplay.Controls.Add(ItemPanel)
            ElseIf questionType = CStr(StringTable.ReadTextAt1378Len2()) Or questionType = CStr(StringTable.ReadTextAt936Len2()) Then
                BuildSummaryPanel(questionId, slotValue)
                PBDisplay.Controls.Add(ItemPanel)
            ElseIf questionType = CStr(StringTable.ReadTextAt90Len2()) Or questionType = CStr(StringTable.ReadTextAt34Len2()) Then
                BuildQuestionPanel(questionId, slotValue)
                PBDisplay.Controls.Add(ItemPanel)
            ElseIf questionType = CStr(StringTable.ReadTextAt10Len2()) Or questionType = CStr(StringTable.ReadTextAt122Len2()) Then
                BuildQuestionPanel(questionId, "", slotValue)
                PBDisplay.Controls.Add(ItemPanel)
            ElseIf questionType = CStr(StringTable.ReadTextAt3320Len2()) Then
                BuildSectionPanel(questionId, slotValue)
                PBDisplay.Controls.Add(ItemPanel)
            ElseIf questionType = CStr(StringTable.ReadTextAt570Len2()) Then
                RenderQuestionPanel(questionId)
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt49188Len40()) + ex.Message)
        Finally
            ' The connection is closed here as well, so an exception thrown after OpenConnection
            ' does not leave it open.
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Builds a question block for questionId: a header row showing the question text, or an image,
    ''' with a numbered list of sub-questions below it. The whole block is added to PBDisplay. It
    ''' always queries the database, with no offline path.
    ''' </summary>
    Protected Sub RenderQuestionPanel(ByVal questionId As String)
        Try
            Dim questionText As String
            Dim subQuestions As DataSet
            Dim questionTextBox As RichTextBox
            Dim questionPanel As TableLayoutPanel
            Dim subQuestionPanel As TableLayoutPanel
            Dim questionImage As Image
            Dim questionPicture As PictureBox
            Dim numberLabel As Label
            questionPanel = New TableLayoutPanel
            Database.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = CStr(StringTable.ReadTextAt48218Len92())
            _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), questionId)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            questionText = _command.ExecuteScalar()
            Database.CloseConnection()
            questionTextBox = New RichTextBox
            ' When the scalar equals a particular sentinel entry from the string table, the
            ' question is shown as the image returned by getQuestionImage instead of as text.
            If questionText <> CStr(StringTable.ReadTextAt80Len2()) Then

                questionTextBox.Text = questionText
                questionTextBox.BorderStyle = BorderStyle.None
                questionTextBox.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 14, CType((System.Drawing.FontStyle.Bold), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                ' Text up to 70 characters gets a height of 40. Longer text uses round(length /
                ' 50, 2) * 35 - 100, with 40 as the minimum. For example, 300 characters give 6 *
                ' 35 - 100 = 110, and 175 characters give 22.5, which becomes 40.
                If questionText.Trim.Length <= 70 Then
                    questionTextBox.Height = 40
                Else
                    questionTextBox.Height = Math.Max(40, Math.Round(questionText.Trim.Length / 50, 2) * 35 - 100)
                End If
                questionTextBox.Width = 360
                questionTextBox.ReadOnly = True
                questionTextBox.IsAccessible = False
                questionTextBox.BackColor = Color.White
                questionPanel.ColumnCount = 1
                questionPanel.Height = questionTextBox.Height
                questionPanel.Width = 360
            Else
                questionPicture = New PictureBox
                questionImage = Image.FromFile(getQuestionImage(questionId))
                questionPicture.Width = questionImage.Width
                questionPicture.Height = questionImage.Height
                questionPicture.Image = questionImage
                questionPanel.ColumnCount = 1
                questionPanel.Width = questionImage.Width
                questionPanel.Height = questionPicture.Height
                questionPanel.Controls.Add(questionPicture, 0, 0)
            End If
            Database.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = CStr(StringTable.ReadTextAt39800Len100())
            _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), questionId)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            subQuestions = New DataSet
            ' The sub-questions are filled into a named table of a new DataSet, so rows from
            ' earlier calls never mix in.
            _dataAdapter.Fill(subQuestions, CStr(StringTable.ReadTextAt6000Len18()))
            Database.CloseConnection()
            subQuestionPanel = New TableLayoutPanel
            If Not subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows.Count = 0 Then
                subQuestionPanel.ColumnCount = 2
                ' One grid row per sub-question plus one spare row. The number label goes in
                ' column 0 and that row's ItemPanel in column 1.
                subQuestionPanel.RowCount = subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows.Count + 1
                subQuestionPanel.Width = 360
                For CurrentRowIndex = 0 To subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows.Count - 1
                    numberLabel = New Label
                    numberLabel.Width = 20
                    numberLabel.Text = (CurrentRowIndex + 1).ToString & CStr(StringTable.ReadTextAt82Len2())
                    numberLabel.Font = New System.Drawing.Font(CStr(StringTable.ReadTextAt59916Len14()), 14, CType((System.Drawing.FontStyle.Bold), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                    ' Column 3 of each sub-question row is its type flag and column 0 its id.
                    ' strQflag is overwritten on every row, so after the loop it holds the last
                    ' sub-question's flag.
                    strQflag = subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(CurrentRowIndex).ItemArray(3).ToString.Trim
                    ItemPanel = New TableLayoutPanel
                    ' Same type-to-builder mapping as RenderSection, but every slot and detail
                    ' argument is empty.
                    If strQflag = CStr(StringTable.ReadTextAt13946Len2()) Or strQflag = CStr(StringTable.ReadTextAt0Len2()) Then
                        BuildQuestionPanel(subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(CurrentRowIndex).ItemArray(0).ToString.Trim, "", "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt1378Len2()) Or strQflag = CStr(StringTable.ReadTextAt936Len2()) Then
                        BuildSummaryPanel(subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(CurrentRowIndex).ItemArray(0).ToString.Trim, "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt90Len2()) Or strQflag = CStr(StringTable.ReadTextAt34Len2()) Then
                        BuildQuestionPanel(subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(CurrentRowIndex).ItemArray(0).ToString.Trim, "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt10Len2()) Or strQflag = CStr(StringTable.ReadTextAt122Len2()) Then
                        BuildQuestionPanel(subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(CurrentRowIndex).ItemArray(0).ToString.Trim, "", "")
                    ElseIf strQflag = CStr(StringTable.ReadTextAt3320Len2()) Then
                        BuildSectionPanel(subQuestions.Tables(CStr(StringTable.ReadTextAt6000Len18())).Rows(CurrentRowIndex).ItemArray(0).ToString.Trim, "")
                    End If
                    ' The grid grows by each ItemPanel's size. The width starts at 360 and adds
                    ' every item's width, not just the widest one.
                    subQuestionPanel.Height = subQuestionPanel.Height + ItemPanel.Height
                    subQuestionPanel.Width = subQuestionPanel.Width + ItemPanel.Width
                    subQuestionPanel.Controls.Add(numberLabel, 0, CurrentRowIndex)
                    subQuestionPanel.Controls.Add(ItemPanel, 1, CurrentRowIndex)
                Next
            End If
            PBDisplay.AutoScroll = True
            PBDisplay.HorizontalScroll.Enabled = True
            PBDisplay.VerticalScroll.Enabled = True
            ' 30 extra pixels are added below the sub-question grid. The text box goes in row 0
            ' and the grid in row 1.
            questionPanel.Height = questionPanel.Height + subQuestionPanel.Height + 30
            questionPanel.Controls.Add(questionTextBox, 0, 0)
            questionPanel.Controls.Add(subQuestionPanel, 0, 1)

            PBDisplay.Controls.Add(questionPanel)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt34592Len60()) + ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Wraps RotatePage so that a failure restores the normal cursor and is logged with the author
    ''' id instead of reaching the caller.
    ''' </summary>
    Private Sub OnRotateClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RotatePage()

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt55398Len44()) + ex.Message)
        End Try
    End Sub

End Class
