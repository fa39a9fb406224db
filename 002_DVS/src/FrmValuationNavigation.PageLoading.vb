' Loads, shows and manages a script's page images on the valuation form. DownloadAnswerImage
' streams one image's bytes from a stored procedure into a file, then encrypts it;
' EncryptValuationFiles encrypts matching files already in the script folder. Most methods find
' pages by listing the folder made of getfolderpathforvaluation, a separator and strasid, sorting
' the paths and matching the last two characters of each base name against a page index. LoadPage,
' UnloadPage and RotatePage share CachedItems, store the current image and its size in properties
' of Tag through late-bound CallByName, and resize LeftLayout or RightLayout to match.
' RefreshQuestionData builds one picture box per readable image in that folder.
Imports log4net
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Collections.ObjectModel
Imports App.Resources
Imports System.Linq

Imports System.Windows.Forms

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter


#Region "TO LOAD MARKING ANNOTAION IMAGE"

#Region "Global Declaration"
#End Region

#Region "Encrypt valuation files"
    ''' <summary>
    ''' Walks the script folder in name order and encrypts each file whose lower-cased extension
    ''' matches either of two string-table entries. Each copy is written as folder, separator,
    ''' strasid, separator, strasid, the source base name and a further extension, with a
    ''' string-table key. DeleteGeneratedFiles runs on the folder only after the loop, so every
    ''' matching file has already been passed to EncryptFile.
    ''' </summary>
    Private Sub EncryptValuationFiles()
        Dim lfileArray As ArrayList
        Dim d As Integer
        Dim i As New Integer
        Dim fileEntries As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
        lfileArray = New ArrayList()
        Dim namewithoutext As String
        Dim extension As String

        For i = 0 To fileEntries.Count - 1
            lfileArray.Add(fileEntries(i).ToString.Trim)
        Next

        ' Sort uses the default string comparer, so files are handled in name order whatever order
        ' the listing returns.
        lfileArray.Sort()

        For d = 0 To lfileArray.Count - 1
            namewithoutext = Path.GetFileNameWithoutExtension(lfileArray(d))
            extension = Path.GetExtension(lfileArray(d))
            If extension.ToLower = StringTable.ReadTextAt5680Len8() Or extension.ToLower = StringTable.DecodeStringAt60408Length8() Then EncDecFIles.CryptoHelp.EncryptFile(lfileArray(d).ToString, getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + strasid + namewithoutext + StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
        Next

        DeleteGeneratedFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
    End Sub
#End Region

#Region "Download answer image"
    ''' <summary>
    ''' Fetches the image named imageName for course strcourseid through a stored procedure and
    ''' writes the first column of each returned row to imageName plus an extension in folderPath,
    ''' creating the folder first. The path is kept in SelectedSection so the encryption step uses
    ''' the same file. Afterwards the file is encrypted to a sibling name and DeleteGeneratedFiles
    ''' runs on the folder; errors there are swallowed, while earlier errors are logged. The Finally
    ''' block closes the writer, stream, reader and, if still open, the connection on every path.
    ''' </summary>
    Private Sub DownloadAnswerImage(ByVal imageName As String, ByVal folderPath As String)
        Dim bufferSize As Integer
        Dim buffer() As Byte
        Dim retval As Long
        Dim startIndex As Long
        Try
            If Not Directory.Exists(folderPath) Then Directory.CreateDirectory(folderPath)
            SelectedSection = folderPath & StringTable.ReadTextAt5074Len2() & imageName & StringTable.ReadTextAt5680Len8()
            NetworkStatus.intEventcount = 0
            _valuation.OpenImageConnection(_imageConnectionString)
            ' _command is a shared field reused across calls, so earlier parameters must be
            ' cleared before this call's two are added.
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.DecodeStringAt24982Length88()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt25432Len14(), imageName)
            _command.Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), strcourseid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt76410Length94())
            Reader = _command.ExecuteReader()
            _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt74606Length92())
            ' IsDirty ends True only if the procedure returned at least one row.
            IsDirty = False
            While Reader.Read()
                IsDirty = True
                ' Each row recreates the file at the same path, so any earlier content is
                ' discarded.
                OutputStream = New FileStream(SelectedSection, FileMode.Create, FileAccess.Write)
                Writer = New BinaryWriter(OutputStream)
                retval = 0
                startIndex = 0
                ' GetBytes with a Nothing buffer returns the column's total length, so the buffer
                ' fits the whole value. Example: a 40000-byte image gives bufferSize 40000; the
                ' first read returns 40000, the loop writes it and reads again from offset 40000,
                ' getting 0, so the final write adds nothing.
                bufferSize = CInt(Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                ' A VB array bound is the upper index, so this array holds bufferSize bytes.
                buffer = New Byte(bufferSize - 1) {}
                retval = Reader.GetBytes(0, startIndex, buffer, 0, bufferSize)
                ' The loop repeats only while a read fills the buffer; a zero-length value skips
                ' it, and the write after the loop adds the bytes of the last partial read.
                Do While retval = bufferSize AndAlso bufferSize > 0
                    Writer.Write(buffer)
                    Writer.Flush()
                    startIndex = startIndex + bufferSize
                    retval = Reader.GetBytes(0, startIndex, buffer, 0, bufferSize)
                Loop
                Writer.Write(buffer, 0, CInt(retval))
                Writer.Flush()
                Writer.Close()
                ' _processedImageCount grows by one per row written and is not reset here, so it
                ' counts across calls.
                _processedImageCount = _processedImageCount + 1
            End While
            Reader.Close()
            _valuation.CloseConnection()
            ' Encryption runs after the reader and connection are closed; if no row came back,
            ' nothing was written to SelectedSection in this call, and any failure here is
            ' ignored.
            Try
                CipherHelper.EncryptImage(SelectedSection, folderPath & StringTable.ReadTextAt5074Len2() & imageName & StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
                DeleteGeneratedFiles(folderPath)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt24760Len26() & ex.Message)
        Finally
            If Writer IsNot Nothing Then Writer.Close()
            If OutputStream IsNot Nothing Then OutputStream.Close()
            If Reader IsNot Nothing Then Reader.Close()
            ' The connection is still open here only when an exception stopped the normal close
            ' above.
            If _valuation.sqlcon.State = ConnectionState.Open Then _valuation.CloseConnection()
        End Try
    End Sub
#End Region

#Region "Page details"
    Public Function getfolderpathforvaluation() As Object
        Return NavigationHelper.GetDataFolderPath(Me)
    End Function

    ''' <summary>
    ''' These members just pass the form itself to NavigationHelper and return or discard its
    ''' result.
    ''' </summary>
    Public Sub gettotalpagecount()
        NavigationHelper.LoadPrimaryCount(Me)
    End Sub

    Public Sub getintialpagecount()
        NavigationHelper.SetStatusToPending(Me)
    End Sub

    Public Sub getendpagecount()
        NavigationHelper.LoadSecondaryCount(Me)
    End Sub

    Public Function getAnswerFile() As Object
        Return NavigationHelper.EnsureQuestionFile(Me)
    End Function
#End Region

#Region "Check connection"
    ''' <summary>
    ''' Shows the connection-failure dialog modally only when the network check fails and the login
    ''' is not offline, then opens the page graph either way. And evaluates both sides, so
    ''' IsConnected is called even when offline.
    ''' </summary>
    Private Sub OnCheckConnection(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then My.Forms.frmConnectionFailure.ShowDialog()
        ShowPageGraph()
    End Sub
#End Region

#Region "Graphviewer(findrect) "
    ''' <summary>
    ''' Reads the current page number from a property of Tag and compares it with each entry of the
    ''' comma-separated masked-page list; a masked page gets a message instead of a graph. Otherwise
    ''' it builds the file name in the same pattern EncryptValuationFiles writes and shows
    ''' frmGraphViewer modally with that name, the page number and _graphData. Any exception is
    ''' logged.
    ''' </summary>
    Private Sub ShowPageGraph()
        Dim isMaskedPage As Boolean = False
        Dim maskedPages As String()
        Try

            Dim intmadepage As String = Valuation.intmaskedpagedetails
            maskedPages = intmadepage.Split(","c)

            For i As Integer = 0 To maskedPages.Length - 1

                ' Each entry is compared numerically with the page number, so " 3" matches page 3.
                ' An empty masked-page list splits into one empty entry, whose conversion throws,
                ' so the error is logged and no graph is shown.
                If maskedPages(i) = CInt(CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get)) Then
                    isMaskedPage = True

                End If
            Next

            If isMaskedPage = True Then
                MsgBox(StringTable.ReadTextAt65068Len90(), , StringTable.ReadTextAt25814Len18())
            Else


                Dim fname As String

                fname = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + strasid + CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get) + StringTable.ReadTextAt62092Len8()

                Dim g As New frmGraphViewer(fname, CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get).ToString, _graphData)
                g.ShowDialog()


            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        End Try
    End Sub
#End Region

#Region "loadImage(Imagepath)"
    ''' <summary>
    ''' Loads a page from the script folder, scales it by 1.5 onto Canvas, stores Canvas and its
    ''' width and height in properties of Tag, then grows LeftLayout or RightLayout by a third of
    ''' the canvas height depending on the page index. lstrindex holds the last two characters of
    ''' the given name.
    ''' </summary>
    Private Sub LoadPage(ByVal selectedFileName As String)
        Dim lstrfilename As String = Path.GetFileNameWithoutExtension(selectedFileName)
        Dim lstrindex As String = lstrfilename.Substring(lstrfilename.Length - 2, 2)
        Dim filelength As Integer
        Dim maskedpagefilepath As String
        Dim namewithoutext As String

        ' When exactly one page is cached, no other load is allowed: the same index returns
        ' silently and a different one shows a message. With zero or several cached items loading
        ' proceeds.
        If CachedItems.Count = 1 Then


            If CachedItems.Contains(lstrindex) Then
                Exit Sub
            Else
                MsgBox(StringTable.ReadTextAt62808Len108(), , StringTable.ReadTextAt25814Len18())
                Exit Sub
            End If

        End If


        Dim FileEntries1 As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
        Dim lFileArray1 As New ArrayList()
        Dim i As New Integer
        For i = 0 To FileEntries1.Count - 1
            lFileArray1.Add(FileEntries1(i).ToString.Trim)
        Next
        lFileArray1.Sort()

        Dim d As Integer = 1
        For d = 0 To lFileArray1.Count - 1

            maskedpagefilepath = lFileArray1(d)
            namewithoutext = Path.GetFileNameWithoutExtension(lFileArray1(d))
            ' length is a String holding a number; it is converted back to Integer when passed to
            ' Substring.
            Dim length As String = (namewithoutext.Length - 2)

            Dim lstr_ImageIndex As String = namewithoutext.Substring(length, 2)
            ' The match is against selectedFileName as passed, so a page is found only when the
            ' caller passes the two-character index itself.
            If lstr_ImageIndex = selectedFileName Then

                CachedItems.Add(lstr_ImageIndex)

                PBPage.AutoScroll = True
                PBPage.HorizontalScroll.Enabled = True
                PBPage.VerticalScroll.Enabled = True
                ' The file is copied into a new Bitmap and the source disposed, so the file is not
                ' left locked by the loaded image.
                Dim Src As Image = System.Drawing.Bitmap.FromFile(lFileArray1(d))
                Dim Img As New Bitmap(Src)
                Src.Dispose()

                ' The limit is on the scaled width: a page 1700 wide gives 2550 and is drawn, one
                ' 1800 wide gives 2700 and shows a message instead.
                If CInt(Img.Width * 1.5) <= 2600 Then

                    ' Canvas is a field; the previous bitmap is disposed before being replaced.
                    If Canvas IsNot Nothing Then Canvas.Dispose()
                    Canvas = New Bitmap(CInt(Img.Width * 1.5), CInt(Img.Height * 1.5))

                    Dim Graph As Graphics = Graphics.FromImage(Canvas)

                    Graph.DrawImage(Img, 0, 0, Canvas.Width + 1, Canvas.Height + 1)
                    Graph.Dispose()

                    LeftOffset = Canvas.Width
                    TopOffset = Canvas.Height

                    ' Errors while updating Tag and the layouts are swallowed, so the steps
                    ' already done stay in place.
                    Try
                        CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Set, Canvas)
                        CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Let, Canvas.Width)
                        CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Let, Canvas.Height)

                        ' Pages up to 25 belong to the left side and higher ones to the right; a
                        ' side grows only while its width is under 950. Example: a 1000-high
                        ' canvas adds 333 to the layout height after rounding, and for a left page
                        ' RightLayout moves down by the same amount.
                        If CInt(lstr_ImageIndex) <= 25 And LeftLayout.Width < 950 Then

                            filelength = LeftLayout.Height + Canvas.Height / 3
                            LeftLayout.Width = CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Get)
                            LeftLayout.Height = filelength
                            Dim pn As New Point(0, RightLayout.Location.Y + Canvas.Height / 3)
                            RightLayout.Location = pn
                        ElseIf CInt(lstr_ImageIndex) > 25 And RightLayout.Width < 950 Then
                            Dim filelen As Integer = RightLayout.Height + Canvas.Height / 3
                            RightLayout.Width = CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Get)
                            RightLayout.Height = filelen


                        End If
                        PBPage.AutoScroll = True
                        PBPage.VerticalScroll.Enabled = True
                        PBPage.HorizontalScroll.Enabled = True

                    Catch ex As Exception
                    End Try
                Else

                    System.Windows.Forms.MessageBox.Show(StringTable.ReadTextAt59930Len82(), StringTable.ReadTextAt25814Len18(), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                End If
                Img.Dispose()
            End If

        Next

    End Sub
#End Region

#Region "Unload image(imageindex)"
    ''' <summary>
    ''' Unloads the page whose number is read from Tag; any failure is logged.
    ''' </summary>
    Private Sub OnPageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UnloadPage(CallByName(Tag, StringTable.ReadTextAt10Len8(), CallType.Get))


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt57694Len40() & ex.Message)
        End Try
    End Sub
#End Region

#Region "unloadimage"
    ''' <summary>
    ''' Undoes a load for the page whose two-character index equals filename. It removes the index
    ''' from CachedItems, puts the unscaled file back into Tag's image property, copies that image's
    ''' width and its height plus 10 into Tag, and shrinks the layout for the page's side by half
    ''' the stored height. Left pages are handled only while LeftLayout is at least 820 wide.
    ''' </summary>
    Private Sub UnloadPage(ByVal filename As String)

        Try

            Dim lfileArray As New ArrayList()
            Dim i As New Integer
            Dim fileEntries As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)

            For i = 0 To fileEntries.Count - 1
                lfileArray.Add(fileEntries(i).ToString.Trim)
            Next

            lfileArray.Sort()

            Dim maskedpagefilepath As String


            Dim namewithoutext As String

            Dim d As Integer = 1
            For d = 0 To lfileArray.Count - 1

                maskedpagefilepath = lfileArray(d)
                namewithoutext = Path.GetFileNameWithoutExtension(lfileArray(d))
                Dim length As String = (namewithoutext.Length - 2)

                Dim lstr_ImageIndex As String = namewithoutext.Substring(length, 2)
                If lstr_ImageIndex = filename Then

                    CachedItems.Remove(lstr_ImageIndex)
                    CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Set, Image.FromFile(lfileArray(d)))
                    If CInt(lstr_ImageIndex) <= 25 And LeftLayout.Width >= 820 Then

                        CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Let, CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt18362Len10(), CallType.Get))
                        CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Let, CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt6082Len12(), CallType.Get) + 10)
                        ' Example: a 1000-high image stores 1010, so LeftLayout shrinks by 505 and
                        ' RightLayout moves up by 505.
                        LeftLayout.Height = LeftLayout.Height - (CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Get) / 2)
                        If strcourseid <> StringTable.ReadTextAt56372Len18() Then


                            ' Convert.ToInt16 rounds the quotient: a 2000-wide image takes 727 off
                            ' the width (2000 / 2.75 = 727.27). This step is skipped when
                            ' strcourseid equals a particular string-table entry.
                            LeftLayout.Width = LeftLayout.Width - Convert.ToInt16((CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Get) / 2.75))
                        End If
                        Dim pn As New Point(0, RightLayout.Location.Y - (CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Get) / 2))
                        RightLayout.Location = pn

                    ElseIf CInt(lstr_ImageIndex) > 25 Then


                        CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Let, CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt18362Len10(), CallType.Get))

                        CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Let, CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt6082Len12(), CallType.Get) + 10)
                        RightLayout.Height = RightLayout.Height - (CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Get) / 2)


                    End If

                    PBPage.VerticalScroll.Enabled = False
                End If

            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt55994Length26() & ex.Message)
        End Try
    End Sub
#End Region

#Region "Buttonclick event for rotate"
    ''' <summary>
    ''' Rotation errors are logged rather than shown to the user.
    ''' </summary>
    Private Sub OnRotateClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            RotatePage()

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt55398Len44() & ex.Message)
        End Try
    End Sub
#End Region

#Region "RotatePage"
    ''' <summary>
    ''' Turns the image held in Tag a quarter turn clockwise by calling, through CallByName, a
    ''' method named by a string-table entry with Rotate90FlipNone. It then copies the image's two
    ''' size values into the Tag properties that LoadPage sets from Canvas.Width and Canvas.Height,
    ''' so the stored sizes follow the swapped dimensions. Exceptions from the rotation reach
    ''' OnRotateClick, which logs them.
    ''' </summary>
    Private Sub RotatePage()

        Me.Cursor = Cursors.WaitCursor
        PBPage.AutoScroll = True
        PBPage.HorizontalScroll.Enabled = True
        PBPage.VerticalScroll.Enabled = True
        CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt54586Len20(), CallType.Method, RotateFlipType.Rotate90FlipNone)
        CallByName(Tag, StringTable.ReadTextAt18362Len10(), CallType.Let, CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt18362Len10(), CallType.Get))
        CallByName(Tag, StringTable.ReadTextAt6082Len12(), CallType.Let, CallByName(CallByName(Tag, StringTable.ReadTextAt406Len10(), CallType.Get), StringTable.ReadTextAt6082Len12(), CallType.Get))
        Me.Focus()
        Me.Cursor = Cursors.Arrow

        Try
            PBPage.AutoScroll = True

            PBPage.VerticalScroll.Enabled = True
            PBPage.HorizontalScroll.Enabled = True
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt54098Len20() & ex.Message)
        End Try


    End Sub
#End Region
#End Region

#Region "Load pages"
    ''' <summary>
    ''' Lays out the fetched pages of the script once they are all present (loadAll): one picture
    ''' box per readable image in the script folder, in name order, named by the page number at the
    ''' end of the file name. The first 75 go to LeftLayout on PBPage and later ones to RightLayout
    ''' on PBPage2, as ShowCurrentPage expects; SelectedNodes keeps each page's scroll position and
    ''' ItemList the boxes for the annotation engines. The masked pages go to FilteredTable, which
    ''' keeps annotation off them.
    ''' </summary>
    Friend Sub RefreshQuestionData()
        ' pageTops holds the next free top for each side, index 0 for LeftLayout and 1 for
        ' RightLayout.
        Dim pageTops() As Integer = {0, 0}
        Dim pageImage As Image
        ' FilteredTable gets one row per comma-separated entry, and one empty row when the masked
        ' list is empty.
        FilteredTable.Rows.Clear()
        For Each maskedPage As String In Valuation.intmaskedpagedetails.Split(","c)
            FilteredTable.Rows.Add(maskedPage)
        Next
        ItemList.Clear()
        SelectedNodes.Clear()
        LeftLayout.Controls.Clear()
        RightLayout.Controls.Clear()
        Dim pageFiles As New ArrayList(My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid))
        pageFiles.Sort()
        For Each pageFile As String In pageFiles
            ' Encrypted copies and other files in the folder are not images and are skipped.
            Try
                pageImage = Image.FromFile(pageFile)
            Catch ex As Exception
                Continue For
            End Try
            Dim pageName As String = Path.GetFileNameWithoutExtension(pageFile)
            Dim page As New PictureBox()
            ' The name takes the last three characters of the base name, while LoadPage and
            ' UnloadPage match on the last two.
            page.Name = pageName.Substring(pageName.Length - 3)
            page.Image = pageImage
            page.Size = pageImage.Size
            AddHandler page.Click, AddressOf HandleNavigationClick
            AddHandler page.DoubleClick, AddressOf HandlePictureDoubleClick
            AddHandler page.Paint, AddressOf HandlePicturePaint
            AddHandler page.MouseDown, AddressOf HandlePictureMouseDown
            AddHandler page.MouseUp, AddressOf HandlePictureMouseUp
            AddHandler page.MouseMove, AddressOf HandlePictureMouseMove
            AddHandler page.MouseHover, AddressOf ApplyCustomCursor
            AddHandler page.MouseLeave, AddressOf HandlePictureMouseLeave
            ' Before the add, SelectedNodes.Count equals the number of pages already placed, so
            ' counts 0 to 74 go left. Example: the 76th page sees a count of 75 and goes right
            ' with top 0, and that side's top then advances by its height plus its vertical
            ' margin.
            Dim side As Integer = If(SelectedNodes.Count <= 74, 0, 1)
            SelectedNodes.Add(New Point(0, pageTops(side)))
            pageTops(side) += page.Height + page.Margin.Vertical
            If side = 0 Then
                LeftLayout.Controls.Add(page)
            Else
                RightLayout.Controls.Add(page)
            End If
            ItemList.Add(page)
        Next
    End Sub
#End Region

End Class
