' Loads, enlarges, restores and rotates the page images of an answer script in the form's page
' viewer, and copies one file from the application folder into the valuation folder for each entry
' of the masked-page list. Pages come either from image bytes held in the rows of _fileTable
' (DisplayPage) or from files in the strasid subfolder of the valuation folder, whose names end in
' a two-digit page number (LoadMatchingPages, ResetPageLayout). The control held in
' _lastClickedSender has its properties set and read by name through CallByName, and its size
' drives the sizes of _answerLayoutPanel and _markLayoutPanel. _filterList records which pages are
' shown enlarged: display adds entries and reset removes them. The one-line members hand their
' work to ScreenHelpers, ValuationHelper and AnnotationExportHelper, passing in the form itself.
Imports System.IO
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter
    ''' <summary>
    ''' Height of the last enlarged bitmap, set by DisplayPage and LoadMatchingPages.
    ''' </summary>
    Dim picheight As Integer
    ' ''' <summary>
    ' ''' Copies the answer file into the valuation folder once for each masked page
    ' ''' </summary>
    Private Sub CopyPageFiles()
        Dim pagenos As String
        Try
            ' The masked pages come as one comma-separated string, and each entry becomes one
            ' destination file name.
            pagenos = Valuation.intmaskedpagedetails
            ' An empty string still splits into one empty entry, so one copy is still attempted,
            ' with only the prefix in the page name.
            Dim arr1 As String() = pagenos.Split(",")
            For i As Integer = 0 To arr1.Length - 1
                Dim pages As String = CStr(StringTable.ReadTextAt2000Len2()) & arr1(i).ToString
                Dim sourcepath As String = AppDomain.CurrentDomain.BaseDirectory() & CStr(StringTable.ReadTextAt56840Len30())
                ' The destination is built as the valuation folder, a separator, strasid, a
                ' separator, the page name and a fixed suffix.
                Dim destinationpath As String = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + pages + StringTable.ReadTextAt23826Len8()

                ' A page file that already exists is left as it is, so repeated calls copy only
                ' the missing pages.
                If Not (File.Exists(destinationpath)) Then
                    IO.File.Copy(sourcepath, destinationpath, True)
                End If

            Next
        Catch ex As Exception
            ' Any failure ends the whole loop, so later entries are not copied, and it is only
            ' logged.
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt80458Len44()) & ex.Message)
        End Try


    End Sub
    ' ''' <summary>
    ' ''' Returns the path to the valuation folder
    ' ''' </summary>
    Function getfolderpathforvaluation()
        ' Assigning to the function name sets the return value; with no declared type it comes
        ' back as Object.
        getfolderpathforvaluation = ScreenHelpers.GetBaseDirectoryByMode(Me)
    End Function
    Sub gettotalpagecount()
        ScreenHelpers.LoadTotalPageCount(Me)
    End Sub
    Function getAnswerFile()
        getAnswerFile = ScreenHelpers.DownloadQuestionFile(Me)
    End Function
    ' ''' <summary>
    ' ''' Returns the path of the cached question file, downloading it first when it is missing
    ' ''' </summary>
    Friend Function getQuestionFile()
        Return ValuationHelper.CacheQuestionFile(Me)
    End Function
    ' ''' <summary>
    ' ''' Decrypts the question paper and shows it in the question viewer
    ' ''' </summary>
    Function getQuestionpaper()
        Return ValuationHelper.DecryptAndShowPdf(Me)
    End Function
    ' ''' <summary>
    ' ''' Checks one mark box; a rejected entry is cleared and refocused
    ' ''' </summary>
    Friend Sub validatetxtmark(ByVal box As TextBox)
        ScreenHelpers.ValidateMarkEntry(Me, box)
    End Sub
    ' ''' <summary>
    ' ''' Saves the annotations of this script to their encrypted file
    ' ''' </summary>
    Sub storeAnnotation()
        AnnotationExportHelper.ExportEncryptedXml(Me)
    End Sub
    ' ''' <summary>
    ' ''' False when a page that must carry an annotation has none (the pages are listed to the examiner)
    ' ''' </summary>
    Function CheckforAnnotationRequiredinAllPages() As Boolean
        Return ScreenHelpers.ValidateAnnotationPageSelection(Me)
    End Function
    ' ''' <summary>
    ' ''' This method is for checking the internet connectivity
    ' ''' </summary>
    Private Sub OnLoadCheckConnection(ByVal source As System.Object, ByVal e As System.EventArgs)
        ' Both conditions are always evaluated. The failure dialog opens only when there is no
        ' connection and offline mode is off, and the graph check runs after it either way.
        If (Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline) Then
            frmConnectionFailure.ShowDialog()
        End If
        ValidateAndShowGraph()
    End Sub
    ' ''' <summary>
    ' ''' Shows a warning if the selected page is a masked page, otherwise opens the graph viewer for it
    ' ''' </summary>
    Private Sub ValidateAndShowGraph()
        Dim pagenos As String
        Dim flag As Boolean
        Try
            pagenos = Valuation.intmaskedpagedetails
            Dim arr1 As String() = pagenos.Split(",")
            For i As Integer = 0 To arr1.Length - 1
                ' Empty entries are skipped. The text entry is compared numerically with a
                ' property of the clicked control, read by name, so an entry of "03" matches a
                ' value of 3. A value that cannot convert throws and is logged at the end.
                If arr1(i) <> "" AndAlso arr1(i) = CInt(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt10Len8()), CallType.Get)) Then
                    flag = True
                End If
            Next
            ' Once any entry matches, flag stays True, so a masked page only ever gets the
            ' warning.
            If flag Then
                MsgBox(StringTable.ReadTextAt65068Len90(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
            Else
                ' The viewer receives the same property as text, together with the whole
                ' _fileTable, and opens modally.
                Dim frmgraphviewerObj As New frmGraphViewer("", CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt10Len8()), CallType.Get).ToString(), _fileTable)
                frmgraphviewerObj.ShowDialog()
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt65526Len26()) & ex.Message)
        End Try
    End Sub
    ' ''' <summary>
    ' ''' Displays the pages of the loaded answer in the page viewer
    ' ''' </summary>
    Private Sub DisplayPage(ByVal filename As String)
        Dim l As Integer = 1
        Dim id As String = System.IO.Path.GetFileNameWithoutExtension(filename)
        ' Each row of _fileTable is one page, and its row index serves both as the key added to
        ' _filterList (for example "0" for the first row) and as the row read.
        For l = 0 To _fileTable.Rows.Count - 1
            Dim pageaid As String = CStr(l)
            _filterList.Add(pageaid)
            '*************************************************************
            Me.PBPage.AutoScroll = True
            Me.PBPage.HorizontalScroll.Enabled = True
            Me.PBPage.VerticalScroll.Enabled = True
            ' The string index is converted to the row position, and the image bytes are read from
            ' the column whose name comes from the string table.
            Dim img As Byte() = DirectCast(_fileTable.Rows(pageaid).Item(CStr(StringTable.ReadTextAt72380Len18())), Byte())
            Dim ms As New MemoryStream(img)
            Dim srcImage As Image = Image.FromStream(ms)
            ' The image is copied into a new Bitmap so that the decoded image and its stream can
            ' be disposed straight away.
            Dim bmp As New Bitmap(srcImage)
            srcImage.Dispose()
            ms.Dispose()
            '*************************************************************
            If CInt(bmp.Width * 1.5) <= 2600 Then
                _annotationBitmap = New Bitmap(CInt(bmp.Width * 1.5), CInt(bmp.Height * 1.5))
                Dim grPhoto = Graphics.FromImage(_annotationBitmap)
                ' The image is drawn one pixel beyond the target size so the scaled picture fully
                ' covers the right and bottom edges.
                grPhoto.DrawImage(bmp, 0, 0,
                                  _annotationBitmap.Width + 1,
                                  _annotationBitmap.Height + 1)
                grPhoto.Dispose()
                ' _marksObtained takes the enlarged width here.
                _marksObtained = _annotationBitmap.Width
                picheight = _annotationBitmap.Height
                ' Failures in this block are logged, and the loop moves on to the next row.
                Try
                    ' The target control is found by the text of row index plus one, searching all
                    ' nested controls. If nothing is found, indexing the result throws, the error
                    ' is logged, and the loop goes on.
                    Dim searchctrl = Me.Controls.Find(l + 1, True)
                    _lastClickedSender = searchctrl(0)
                    ' The bitmap, then its width and then its height are set on the found control
                    ' by property name.
                    CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Set, _annotationBitmap)
                    CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Set, _annotationBitmap.Width)
                    CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Set, _annotationBitmap.Height)
                    ' Pages up to 25 grow the answer panel and later pages grow the mark panel, in
                    ' each case only while that panel is narrower than 950. For example, an
                    ' enlarged height of 1200 adds 400 to the height.
                    If CInt(pageaid) <= 25 And _answerLayoutPanel.Width < 950 Then
                        ' The division is floating point, and the result is rounded when stored in
                        ' the Integer.
                        Dim newpanelheight As Integer = _answerLayoutPanel.Height + (_annotationBitmap.Height / 3)
                        _answerLayoutPanel.Width = CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get)
                        _answerLayoutPanel.Height = newpanelheight
                        Dim loc As Point
                        loc.X = 0
                        ' The mark panel is moved down by the same third so that it stays below
                        ' the grown answer panel.
                        loc.Y = _markLayoutPanel.Location.Y + (_annotationBitmap.Height / 3)
                        _markLayoutPanel.Location = loc
                    ElseIf CInt(pageaid) > 25 And _markLayoutPanel.Width < 950 Then
                        Dim newpanelheight As Integer = _markLayoutPanel.Height + (_annotationBitmap.Height / 3)
                        _markLayoutPanel.Width = CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get)
                        _markLayoutPanel.Height = newpanelheight
                    End If
                    PBPage.AutoScroll = True
                    PBPage.VerticalScroll.Enabled = True
                    PBPage.HorizontalScroll.Enabled = True
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid & ex.Message)
                End Try
            Else
                MessageBox.Show(CStr(StringTable.ReadTextAt59930Len82()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The working copy is disposed on every pass; _annotationBitmap is kept because the
            ' control now shows it.
            bmp.Dispose()
        Next
    End Sub
    ' ''' <summary>
    ' ''' Finds the page file with the given page number in the valuation folder and displays it in the page viewer
    ' ''' </summary>
    Private Sub LoadMatchingPages(ByVal filename As String)
        Dim girdfile As String = System.IO.Path.GetFileNameWithoutExtension(filename)
        ' The page number is the last two characters of the file name without its extension. A
        ' name shorter than two characters throws here.
        Dim newnumber As String = girdfile.Substring(girdfile.Length - 2, 2)
        ' When exactly one page is recorded, nothing is loaded. A matching page just returns, and
        ' any other page gets a message.
        If _filterList.Count = 1 Then
            Dim s As Boolean = _filterList.Contains(newnumber)
            If s = True Then
                Exit Sub
            Else
                MsgBox(StringTable.ReadTextAt62808Len108(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
            End If
        Else
            ' Otherwise every file in the strasid folder is listed and sorted, which puts the page
            ' suffixes in order when their prefixes are the same.
            Dim strFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
            Dim arlFiles As ArrayList = New ArrayList
            Dim n As Integer
            For n = 0 To strFiles.Count - 1
                arlFiles.Add(strFiles(n).ToString.Trim())
            Next
            arlFiles.Sort()
            Dim intPageCount As Integer = 1
            For intPageCount = 0 To arlFiles.Count - 1
                Dim filepath As String = CType(arlFiles(intPageCount), String)
                Dim imagefile As String = System.IO.Path.GetFileNameWithoutExtension(arlFiles(intPageCount))
                Dim picstartpoint = imagefile.Length - 2
                Dim newpagenumber As String = imagefile.Substring(picstartpoint, 2)
                ' The suffix is compared with the argument itself and not with its last two
                ' characters, so the caller must pass the two-digit page text.
                If newpagenumber = filename Then
                    _filterList.Add(newpagenumber)
                    '*************************************************************
                    Me.PBPage.AutoScroll = True
                    Me.PBPage.HorizontalScroll.Enabled = True
                    Me.PBPage.VerticalScroll.Enabled = True
                    ' The file image is copied into a Bitmap and then disposed, which releases the
                    ' file.
                    Dim srcFileImage As Image = System.Drawing.Image.FromFile(arlFiles(intPageCount))
                    Dim objBMP As New Bitmap(srcFileImage)
                    srcFileImage.Dispose()
                    If CInt(objBMP.Width * 1.5) <= 2600 Then
                        _annotationBitmap = New Bitmap(CInt(objBMP.Width * 1.5), CInt(objBMP.Height * 1.5))
                        Dim grPhoto = Graphics.FromImage(_annotationBitmap)
                        ' Scaling and panel growth match DisplayPage, but the image goes onto the
                        ' current _lastClickedSender instead of a control found by number.
                        grPhoto.DrawImage(objBMP, 0, 0,
                                          _annotationBitmap.Width + 1,
                                          _annotationBitmap.Height + 1)
                        _marksObtained = _annotationBitmap.Width
                        picheight = _annotationBitmap.Height
                        ' Errors in this block are swallowed without logging.
                        Try
                            CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Set, _annotationBitmap)
                            CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Set, _annotationBitmap.Width)
                            CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Set, _annotationBitmap.Height)
                            If CInt(newpagenumber) <= 25 And _answerLayoutPanel.Width < 950 Then
                                Dim newpanelheight As Integer = _answerLayoutPanel.Height + (_annotationBitmap.Height / 3)
                                _answerLayoutPanel.Width = CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get)
                                _answerLayoutPanel.Height = newpanelheight
                                Dim locpage As Point
                                locpage.X = 0
                                locpage.Y = _markLayoutPanel.Location.Y + (_annotationBitmap.Height / 3)
                                _markLayoutPanel.Location = locpage
                            ElseIf CInt(newpagenumber) > 25 And _markLayoutPanel.Width < 950 Then
                                Dim newpanelheight As Integer = _markLayoutPanel.Height + (_annotationBitmap.Height / 3)
                                _markLayoutPanel.Width = CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get)
                                _markLayoutPanel.Height = newpanelheight
                            End If
                            PBPage.AutoScroll = True
                            PBPage.VerticalScroll.Enabled = True
                            PBPage.HorizontalScroll.Enabled = True
                        Catch ex As Exception
                        End Try
                    Else
                        MessageBox.Show(CStr(StringTable.ReadTextAt59930Len82()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub OnPageChanged(sender As Object, e As EventArgs)
        Try
            ' The clicked control's page property is passed on as text, to be matched against the
            ' two-digit file suffixes.
            ResetPageLayout(CStr(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt10Len8()), CallType.Get)))
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt57694Len40()) & ex.Message)
        End Try
    End Sub
    ' ''' <summary>
    ' ''' This function will restore the original image of the page in the image viewer and shrink the panels
    ' ''' </summary>
    Private Sub ResetPageLayout(ByVal unchkpic As String)
        Try
            Dim strFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
            Dim arlFiles As ArrayList = New ArrayList
            Dim n As Integer
            For n = 0 To strFiles.Count - 1
                arlFiles.Add(strFiles(n).ToString.Trim())
            Next
            arlFiles.Sort()
            Dim intPageCount As Integer = 1
            For intPageCount = 0 To arlFiles.Count - 1
                Dim filepath As String = CType(arlFiles(intPageCount), String)
                Dim imagefile As String = System.IO.Path.GetFileNameWithoutExtension(arlFiles(intPageCount))
                Dim picstartpoint = imagefile.Length - 2
                Dim newpagenumber As String = imagefile.Substring(picstartpoint, 2)
                ' A matching page is taken out of _filterList, and its image is reloaded from the
                ' file at its original size.
                If newpagenumber = unchkpic Then
                    _filterList.Remove(newpagenumber)
                    CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Set, System.Drawing.Image.FromFile(arlFiles(intPageCount)))
                    ' For pages up to 25 (and only while the answer panel is at least 820 wide),
                    ' the control takes the image width and the image height plus 10.
                    If CInt(newpagenumber) <= 25 And _answerLayoutPanel.Width >= 820 Then
                        CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Set, CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
                        CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Set, CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) + 10)
                        ' The answer panel shrinks by half of the control height. For example, a
                        ' height of 810 removes 405.
                        _answerLayoutPanel.Height = (_answerLayoutPanel.Height - (CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) / 2))
                        ' The width shrink is skipped for one fixed course id. Otherwise the width
                        ' drops by the control width divided by 2.75, so 1100 removes 400.
                        ' Convert.ToInt16 throws above 32767.
                        If strcourseid <> CStr(StringTable.ReadTextAt56372Len18()) Then
                            _answerLayoutPanel.Width = _answerLayoutPanel.Width - Convert.ToInt16(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get) / 2.75)
                        End If
                        Dim loc As Point
                        loc.X = 0
                        ' The mark panel moves up by the same half height, following the shrunk
                        ' answer panel.
                        loc.Y = _markLayoutPanel.Location.Y - (CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) / 2)
                        _markLayoutPanel.Location = loc
                    ElseIf CInt(newpagenumber) > 25 Then
                        CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Set, CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
                        CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Set, CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) + 10)
                        ' Pages after 25 shrink the mark panel by half of the restored height, as
                        ' enlarging grew it, with no width condition.
                        _markLayoutPanel.Height = (_markLayoutPanel.Height - (CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Get) / 2))
                        If strcourseid <> CStr(StringTable.ReadTextAt56372Len18()) Then
                            _markLayoutPanel.Width = _markLayoutPanel.Width - Convert.ToInt16(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Get) / 2.75)
                        End If
                    End If
                    ' Vertical scrolling is turned off after a restore, while the display and
                    ' rotate paths turn it back on.
                    PBPage.VerticalScroll.Enabled = False
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt64724Len30()) & ex.Message)
        End Try
    End Sub
    ' ''' <summary>
    ' ''' Rotates the selected page in the page viewer
    ' ''' </summary>
    Private Sub OnRotatePageClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RotatePage()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt55398Len44()) & ex.Message)
        End Try
    End Sub
    ' ''' <summary>
    ' ''' Rotates the image of the selected page by 90 degrees
    ' ''' </summary>
    Private Sub RotatePage()
        ' If any call below throws, the exception reaches OnRotatePageClick and the cursor is not
        ' set back to the arrow.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        '*************************************************************
        Me.PBPage.AutoScroll = True
        Me.PBPage.HorizontalScroll.Enabled = True
        Me.PBPage.VerticalScroll.Enabled = True
        '*************************************************************
        CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt54586Len20()), CallType.Method, RotateFlipType.Rotate90FlipNone)
        ' Width and height are read back from the rotated image so the control takes the swapped
        ' size, for example 1200 by 1800 becoming 1800 by 1200.
        CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt18362Len10()), CallType.Set, CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt18362Len10()), CallType.Get))
        CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt6082Len12()), CallType.Set, CallByName(CallByName(_lastClickedSender, CStr(StringTable.ReadTextAt406Len10()), CallType.Get), CStr(StringTable.ReadTextAt6082Len12()), CallType.Get))
        Me.Focus()
        '*************************************************************
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        ' Only the scroll settings are guarded here; an error in them is logged and not rethrown.
        Try
            '*************************************************************
            Me.PBPage.AutoScroll = True
            Me.PBPage.VerticalScroll.Enabled = True
            Me.PBPage.HorizontalScroll.Enabled = True
            '*************************************************************
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt54098Len20()) & ex.Message)
        End Try
    End Sub
End Class
