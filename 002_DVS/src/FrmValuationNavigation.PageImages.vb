' Serves the page images of a valuation form. Mouse and paint events from the page picture boxes
' go to the masking and annotation engines only when the filtered table has no row for that page.
' PrepareImageFile builds a local page image from bytes returned by a stored procedure, with or
' without strip masking, then writes an XML descriptor, encrypts it and removes generated files.
' Two download methods use a stored procedure to get bucket credentials and fetch answer scripts
' from S3. The members share the command, adapter, dataset and connection fields along with
' strasid, strcourseid and CompletedCount, which may be 0 or 1.
Imports log4net
Imports System.IO
Imports System.Data.SqlClient
Imports System.Configuration
Imports App.Resources
Imports Annotation
Imports DVS_AWS_S3_DLL
Imports EncDecFIles

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shadows the inherited Form.Tag, so code in this class that uses Tag reads this field.
    ''' HandleNavigationClick stores the clicked picture box here.
    ''' </summary>
    Private Shadows Tag As Object
    ''' <summary>
    ''' Shared by all instances of the form. It goes up once for each row PrepareImageFile reads,
    ''' even when that row writes no file.
    ''' </summary>
    Private Shared _processedImageCount As Integer

    ''' <summary>
    ''' Lists the files in this asid's folder, sorts them and takes a page number from the end of
    ''' each base name: two digits for a 22-character name, three for a 23-character name. For
    ''' example, a 23-character name ending in 105 gives "105". When that number equals the property
    ''' the sender exposes, the sender is kept in Tag and PBPage or PBPage2 gets focus. After the
    ''' loop the click goes to the engines.
    ''' </summary>
    Protected Sub HandleNavigationClick(sender As Object, e As System.EventArgs)
        Try
            Dim filenames As ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
            Dim al As New ArrayList()
            Dim i As Integer = Nothing
            For i = 0 To filenames.Count - 1
                al.Add(filenames.Item(i).ToString.Trim)
            Next
            al.Sort()
            Dim j As Integer = 1
            For j = 0 To al.Count - 1
                Dim firstfile As String = al(j)
                Dim nam As String = IO.Path.GetFileNameWithoutExtension(al(j))
                Dim len As String = nam.Length - 2
                Dim numb As String
                If nam.Length = 22 Then
                    len = (nam.Length - 2)
                    numb = (nam.Substring(len, 2))
                ElseIf nam.Length = 23 Then
                    len = (nam.Length - 3)
                    numb = (nam.Substring(len, 3))
                End If
                ' CallByName reads the property late-bound, so any sender with that property
                ' works. The comparison is on strings.
                If numb = CallByName(sender, StringTable.ReadTextAt772Len8(), CallType.Get) Then
                    Tag = sender
                    If File.Exists(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.DecodeStringAt37642Length24() + StringTable.ReadTextAt5074Len2() + nam + StringTable.DecodeStringAt13944Length8()) = True Then
                    Else
                    End If
                    ' Casting to PictureBox throws for any other sender. The grandparent
                    ' container's name decides which page box takes focus.
                    If CType(sender, PictureBox).Parent.Parent.Name = StringTable.ReadTextAt15078Len12() Then
                        PBPage.Focus()
                    Else
                        PBPage2.Focus()
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are only shown to the user. The engine forwarding below sits outside the Try,
            ' so it runs even after an error.
            MsgBox(ex.Message)
        End Try
        ' The filter is a fixed prefix, the sender's property converted to Int32, and a fixed
        ' suffix. If any row matches, the page gets neither masking nor annotation handling. A
        ' non-numeric property makes Convert.ToInt32 throw here.
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            ' Masking runs only when the signature masking flag, upper-cased, equals the fixed
            ' value. Annotation below is checked on its own, so a click can reach both engines.
            If UCase(Valuation.strisSignatureMasked) = StringTable.ReadTextAt1378Len2() Then
                MaskingEngine.pictureBox_MouseClick(sender, e)
            End If

            If DocumentPath <> StringTable.ReadTextAt10Len2() Then
                AnnotationEngine.pictureBox_MouseClick(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as the click handler. Double-clicks reach the annotation engine only
    ''' when no row matches and DocumentPath differs from the fixed value.
    ''' </summary>
    Protected Sub HandlePictureDoubleClick(sender As Object, e As System.EventArgs)
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            If DocumentPath <> StringTable.ReadTextAt10Len2() Then
                AnnotationEngine.pictureBox_MouseDoubleClick(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the mouse handlers, painting does not check DocumentPath. An unfiltered page is
    ''' always painted by the annotation engine.
    ''' </summary>
    Private Sub HandlePicturePaint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            AnnotationEngine.pictureBox_Paint(sender, e)
        End If
    End Sub

    Private Sub HandlePictureMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            If DocumentPath <> StringTable.ReadTextAt10Len2() Then
                AnnotationEngine.pictureBox_MouseDown(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' storeAnnotation runs after the engine has handled the release, so it sees the state that
    ''' mouse-up produced.
    ''' </summary>
    Private Sub HandlePictureMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            If DocumentPath <> StringTable.ReadTextAt10Len2() Then
                AnnotationEngine.pictureBox_MouseUp(sender, e)
                storeAnnotation()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each of three SelectedValue values, loads a cursor file, writes its handle into a field
    ''' of WaitCursor by reflection and makes WaitCursor the form's cursor. Any other value leaves
    ''' the cursor as it was. Exceptions are swallowed.
    ''' </summary>
    Private Sub ApplyCustomCursor(sender As Object, e As System.EventArgs)
        Try
            If SelectedValue = StringTable.ReadTextAt5626Len6() Then
                Dim s As IntPtr
                s = LoadCursorFromFile(StringTable.ReadTextAt88062Len14())
                ' The field is set on the existing WaitCursor object, not on a new Cursor. Every
                ' reference to that instance now shows the loaded cursor.
                WaitCursor.GetType.InvokeMember(StringTable.ReadTextAt80554Len12(), Reflection.BindingFlags.SetField Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance, Nothing, WaitCursor, New Object() {s})
                Me.Cursor = WaitCursor
            End If
            If SelectedValue = StringTable.ReadTextAt14360Len8() Then
                Dim r As IntPtr
                r = LoadCursorFromFile(StringTable.ReadTextAt35406Len16())
                WaitCursor.GetType.InvokeMember(StringTable.ReadTextAt80554Len12(), Reflection.BindingFlags.SetField Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance, Nothing, WaitCursor, New Object() {r})
                Me.Cursor = WaitCursor
            End If
            If SelectedValue = StringTable.ReadTextAt16966Len10() Then
                Dim p As IntPtr
                p = LoadCursorFromFile(StringTable.ReadTextAt87316Len18())
                WaitCursor.GetType.InvokeMember(StringTable.ReadTextAt80554Len12(), Reflection.BindingFlags.SetField Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance, Nothing, WaitCursor, New Object() {p})
                Me.Cursor = WaitCursor
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The cursor goes back to Default on every leave, even for filtered pages the engine never
    ''' saw.
    ''' </summary>
    Private Sub HandlePictureMouseLeave(sender As Object, e As System.EventArgs)
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            If DocumentPath <> StringTable.ReadTextAt10Len2() Then
                AnnotationEngine.pictureBox_MouseLeave(sender, e)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves go to the annotation engine under the same two conditions as the other mouse handlers.
    ''' </summary>
    Private Sub HandlePictureMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim maskedRows() As DataRow = FilteredTable.Select(StringTable.ReadTextAt88864Len28() + System.Convert.ToString(Convert.ToInt32(CallByName(sender, StringTable.ReadTextAt10Len8(), CallType.Get))) + StringTable.ReadTextAt784Len2())
        If maskedRows.Length = 0 Then
            If DocumentPath <> StringTable.ReadTextAt10Len2() Then
                AnnotationEngine.pictureBox_MouseMove(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the target path from CompletedCount. If that file is missing, runs a stored procedure
    ''' with the page name, course id and CompletedCount, and each returned row's first column holds
    ''' image bytes. The XML descriptor step then runs in every case, including when no download
    ''' happened.
    ''' </summary>
    Protected Sub PrepareImageFile(pageName As String)
        Try
            If pageName.Length = 22 Then Dim g As String = ""
            Dim strcolor As System.Drawing.Color
            ' A zero triple means no colour is set, so Gray is used. Pure black therefore cannot
            ' be picked as the masking colour.
            If Valuation.intStripMaskingR = 0 And Valuation.intStripMaskingG = 0 And Valuation.intStripMaskingB = 0 Then
                strcolor = Color.Gray
            Else
                strcolor = System.Drawing.Color.FromArgb(Valuation.intStripMaskingR, Valuation.intStripMaskingG, Valuation.intStripMaskingB)
            End If
            ' Only 0 and 1 set a path. Any other value leaves SelectedSection holding whatever it
            ' held before.
            If CompletedCount = 0 Then
                SelectedSection = getfolderpathforvaluation() + StringTable.DecodeStringAt37642Length12() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + (pageName) + StringTable.ReadTextAt5680Len8()
            ElseIf CompletedCount = 1 Then
                SelectedSection = getfolderpathforvaluation() + StringTable.DecodeStringAt44658Length12() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + (pageName) + StringTable.ReadTextAt5680Len8()
            End If
            NetworkStatus.intEventcount = 0
            ''Checking for downloaded file existence in local folder
            If File.Exists(SelectedSection) = False Then
                _valuation.OpenImageConnection(_imageConnectionString)
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt77490Len82()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt25432Len14(), (pageName))
                _command.Parameters.AddWithValue(StringTable.ReadTextAt43208Len18(), strcourseid)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt25218Len16(), CompletedCount)
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                ' Reader is a form field, not a local. IsDirty becomes True only if at least one
                ' row comes back.
                Reader = _command.ExecuteReader
                IsDirty = False
                While Reader.Read()
                    IsDirty = True
                    ' Inside the loop the path changes to one directly under the asid folder,
                    ' without the subfolder used above. If that file already exists, Exit Sub
                    ' still runs the Finally block, which closes an open connection.
                    SelectedSection = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + (pageName) + StringTable.ReadTextAt5680Len8()
                    If File.Exists(SelectedSection) Then
                        Exit Sub
                    End If
                    ' With strip masking on, the bytes are loaded into a Bitmap and masked inside
                    ' the rectangle from Valuation settings. The colour routine is used when
                    ' CompletedCount is 0 and the black-and-white routine when it is 1.
                    If Valuation.strisStripMasking.ToUpper() = StringTable.ReadTextAt1378Len2() Then
                        Dim maskrect As New System.Drawing.Rectangle(Valuation.intStripMaskingX, Valuation.intStripMaskingY, Valuation.intStripMaskingWidth, Valuation.intStripMaskingHeight)
                        Dim ms As New MemoryStream()
                        Dim imagebytes() As Byte = CType(Reader(0), Byte())
                        ms.Write(imagebytes, 0, imagebytes.Length)
                        Dim bmp As New System.Drawing.Bitmap(ms)
                        Dim stripblocking As New SignatureMasking.clsStripBlocking()
                        If CompletedCount = 0 Then
                            stripblocking.ProcessImage(bmp, SelectedSection, strcolor, maskrect)
                        ElseIf CompletedCount = 1 Then
                            stripblocking.ProcessBlackNWhiteImage(bmp, SelectedSection, strcolor, maskrect)
                        End If
                        bmp.Dispose()
                        ms.Dispose()
                    Else
                        ' A raw copy is written when CompletedCount is 1 or the flag equals the
                        ' other fixed value. With CompletedCount 0 and a flag matching neither
                        ' value, no file is written for the row.
                        If CompletedCount = 1 Or Valuation.strisStripMasking.ToUpper() = StringTable.ReadTextAt10Len2() Then
                            OutputStream = New FileStream(SelectedSection, FileMode.OpenOrCreate, FileAccess.Write)
                            Writer = New BinaryWriter(OutputStream)
                            Try
                                Dim retval As Long = 0
                                Dim startindex As Long = 0
                                ' GetBytes with a Nothing buffer returns the column's total
                                ' length, so the buffer is sized to the whole field.
                                Dim buffersize As Integer = CInt(Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                                Dim outbyte(buffersize - 1) As Byte
                                retval = Reader.GetBytes(0, startindex, outbyte, 0, buffersize)
                                ' Writes full buffers while each read fills one. For example, with
                                ' a 50,000-byte field the first read returns 50,000 and that block
                                ' is written. The next read starts at 50,000 and returns 0, so the
                                ' loop ends and the final write adds 0 bytes. An empty field skips
                                ' the loop.
                                Do While retval = buffersize AndAlso buffersize > 0
                                    Writer.Write(outbyte)
                                    Writer.Flush()
                                    startindex = startindex + buffersize
                                    retval = Reader.GetBytes(0, startindex, outbyte, 0, buffersize)
                                Loop
                                ' Writes only the retval bytes that the last read filled.
                                Writer.Write(outbyte, 0, CInt(retval))
                                Writer.Flush()
                            Finally
                                ' Closing the writer also closes OutputStream, even when a write
                                ' throws.
                                Writer.Close()
                            End Try
                        End If
                    End If
                    _processedImageCount = _processedImageCount + 1
                End While
                Reader.Close()
                _valuation.CloseConnection()
            End If
            ' Failures while writing or encrypting the XML are logged here and do not stop the
            ' method.
            Try
                ' The XML and image paths sit directly under the asid folder, the same place the
                ' loop writes to.
                Dim xmlFilePath As String
                xmlFilePath = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + pageName + StringTable.DecodeStringAt4982Length8()
                Dim imageFilePath As String
                imageFilePath = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + pageName + StringTable.ReadTextAt5680Len8()
                Dim xw As XMLBinaryWriter.CLookXmlWriter
                xw = New XMLBinaryWriter.CLookXmlWriter(xmlFilePath)
                xw.AddImageNode(StringTable.DecodeStringAt32Length2() + pageName, imageFilePath)
                xw.DumpXmlFile()
                ' The XML is encrypted into a file with another extension, using a key from the
                ' string table. DeleteGeneratedFiles then clears the pattern-matched files under
                ' the asid folder.
                CryptoHelp.EncryptFile(xmlFilePath, getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + pageName + StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
                DeleteGeneratedFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
            Catch ex As Exception
                ' Only this block's failures are logged here, so the outer Finally still runs its
                ' connection check.
                _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt24760Len26() + ex.Message)
            End Try


        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt24760Len26() + ex.Message)
        Finally
            ' Runs on every exit path, including the early Exit Sub, and closes the connection
            ' only if it is still open.
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Encrypts strTempasid's image file in strpath into the encrypted extension, with the same key
    ''' used for the XML.
    ''' </summary>
    Private Sub EncryptPageFile(strpath As String, strTempasid As String)
        CryptoHelp.EncryptFile(strpath + StringTable.ReadTextAt5074Len2() + strTempasid + StringTable.ReadTextAt5680Len8(), strpath + StringTable.ReadTextAt5074Len2() + strTempasid + StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
    End Sub

    ''' <summary>
    ''' Deletes files matching three patterns in the folder and all its subfolders. An
    ''' UnauthorizedAccessException stops the remaining deletes without notice. Any other exception
    ''' goes to the caller.
    ''' </summary>
    Private Sub DeleteGeneratedFiles(strFolderPath As String)
        Try
            Dim strfiles As String
            For Each strfiles In Directory.GetFiles(strFolderPath, StringTable.ReadTextAt5678Len10(), SearchOption.AllDirectories)
                File.Delete(strfiles)
            Next
            For Each strfiles In Directory.GetFiles(strFolderPath, StringTable.ReadTextAt60406Len10(), SearchOption.AllDirectories)
                File.Delete(strfiles)
            Next
            For Each strfiles In Directory.GetFiles(strFolderPath, StringTable.ReadTextAt4980Len10(), SearchOption.AllDirectories)
                File.Delete(strfiles)
            Next

        Catch ex As UnauthorizedAccessException

        End Try

    End Sub

    ''' <summary>
    ''' Reads credentials and client names from the first row of a stored procedure keyed by
    ''' strasid. It builds the S3 key prefix for the folder chosen by CompletedCount, copies the
    ''' placeholder files, downloads the answer script into the asid folder, then encrypts the
    ''' valuation files. All errors are logged, not raised.
    ''' </summary>
    Private Sub LoadAnswerScriptFromS3()

        Try
            _valuation.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.DecodeStringAt86484Length78()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), strasid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            ' Fill appends to an existing table, so the table is cleared first. Otherwise rows
            ' from an earlier call would stay ahead of the new row 0.
            If _dataSet.Tables.Contains(StringTable.DecodeStringAt81246Length20()) = True Then
                _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Clear()
            End If
            _adapter.Fill(_dataSet, StringTable.DecodeStringAt81246Length20())
            ' When no row comes back, nothing is downloaded and no error is logged.
            If _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows.Count <> 0 Then
                Dim strwriteraccesskey As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt84668Length18()).ToString
                Dim struid As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt178Length24()).ToString
                Dim strsecretaccesskey As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt83592Length24()).ToString
                Dim strclientname As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt82986Length16()).ToString
                Dim krnclientname As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt82548Length24()).ToString
                Dim strfolderpath As String
                If CompletedCount = 0 Then
                    strfolderpath = StringTable.DecodeStringAt51534Length10()
                ElseIf CompletedCount = 1 Then
                    strfolderpath = StringTable.DecodeStringAt81616Length18()
                End If
                ' If CompletedCount is neither 0 nor 1, strfolderpath is Nothing here, and ToLower
                ' inside BuildS3KeyPrefix throws if the setting includes the folder token.
                Dim clientfolder As String = BuildS3KeyPrefix(krnclientname, strfolderpath)
                Dim entityobject As clsDVSAWSS3
                entityobject = New clsDVSAWSS3(strwriteraccesskey, struid, strsecretaccesskey)
                ' The placeholder copies are made before the bucket download, and encryption comes
                ' after the download.
                CopyMaskedPageFiles()
                entityobject.GetAnswerScriptFromAWSBucket(strclientname, clientfolder, getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid, Valuation.intmaskedpagedetails)
                EncryptValuationFiles()
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + StringTable.DecodeStringAt81238Length36() + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the masked page list on commas and builds each name from a fixed prefix plus the page
    ''' number. A template file from the application folder is copied to each name that is missing.
    ''' For example, "3,7" gives two files. An empty list still gives one element, so one file is
    ''' made with only the prefix as its name.
    ''' </summary>
    Private Sub CopyMaskedPageFiles()
        Try

            Dim pageno As String = Valuation.intmaskedpagedetails 'We store page details of all masked image 

            Dim pagenostring(), strpage As String
            pagenostring = pageno.Split(",")
            Dim iindex As Integer
            For iindex = 0 To pagenostring.Length - 1
                Dim temp As String
                temp = StringTable.ReadTextAt2000Len2() + pagenostring(iindex).ToString
                Dim configxmlpath As String = (AppDomain.CurrentDomain.BaseDirectory) + StringTable.ReadTextAt56840Len30()
                strpage = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + temp + StringTable.ReadTextAt23826Len8()
                If (File.Exists(strpage)) = False Then
                    ' The overwrite flag has no effect because the copy runs only when the target
                    ' is missing.
                    File.Copy(configxmlpath, strpage, True)
                End If
            Next
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt80458Len44() + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same credential lookup as LoadAnswerScriptFromS3. The key folder is built inline:
    ''' the lowercased client name, a separator, the course id, a separator, then strasid. The
    ''' object key adds strTempasid and the image extension. Nothing is encrypted here, and the
    ''' config-driven prefix is not used.
    ''' </summary>
    Private Sub DownloadColorAnswerScript(ByVal strTempasid As String, ByVal strcolor As String)
        Try
            _valuation.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.DecodeStringAt86484Length78()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), strasid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            If _dataSet.Tables.Contains(StringTable.DecodeStringAt81246Length20()) = True Then
                _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Clear()
            End If
            _adapter.Fill(_dataSet, StringTable.DecodeStringAt81246Length20())
            If _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows.Count <> 0 Then
                Dim strwriteraccesskey As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt84668Length18()).ToString
                Dim struid As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt178Length24()).ToString
                Dim strsecretaccesskey As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt83592Length24()).ToString
                Dim strclientname As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt82986Length16()).ToString
                Dim krnclientname As String = _dataSet.Tables(StringTable.DecodeStringAt81246Length20()).Rows(0).Item(StringTable.DecodeStringAt82548Length24()).ToString
                Dim entityobject As clsDVSAWSS3
                entityobject = New clsDVSAWSS3(strwriteraccesskey, struid, strsecretaccesskey)
                Dim strawsfolderpath As String = krnclientname.ToLower + StringTable.DecodeStringAt79100Length14() + strcourseid.ToLower + StringTable.ReadTextAt12522Len2() + strasid.ToLower
                entityobject.GetColorAnswerScriptFromAWSBucket(strclientname, strawsfolderpath, strcolor, strawsfolderpath + StringTable.ReadTextAt12522Len2() + strTempasid + StringTable.ReadTextAt5680Len8())
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + StringTable.DecodeStringAt81238Length36() + ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reads a comma-separated token list from app settings and, for each token, appends the
    ''' lowercased value it names: client name, folder path, course id or strasid. For a setting
    ''' that lists the client token and then the asid token, the result is the client name, the
    ''' separator, then strasid. An unknown token adds only its separator.
    ''' </summary>
    Private Function BuildS3KeyPrefix(ByVal strkrclientname As String, ByVal strfolderpath As String) As String

        ' A missing setting returns Nothing, so Split throws. The calling method then logs the
        ' error.
        Dim strasidfolderpath As String = ConfigurationSettings.AppSettings(StringTable.DecodeStringAt78728Length14())
        Dim Str() As String
        Str = strasidfolderpath.Split(",")
        Dim strfileloc As String = String.Empty
        Dim index As Integer

        For index = 0 To Str.Length - 1
            Dim strasidsubfolder As String = Str(index).ToString
            ' The separator goes before every token except the first, so the result has no leading
            ' separator.
            If index > 0 Then strfileloc = strfileloc + StringTable.ReadTextAt12522Len2()
            If strasidsubfolder = StringTable.DecodeStringAt0Length8() Then
                strfileloc = strfileloc + strkrclientname.ToLower
            ElseIf strasidsubfolder = StringTable.DecodeStringAt16262Length18() Then
                strfileloc = strfileloc + strfolderpath.ToLower
            ElseIf strasidsubfolder = StringTable.DecodeStringAt6728Length12() Then
                strfileloc = strfileloc + strcourseid.ToLower
            ElseIf strasidsubfolder = StringTable.DecodeStringAt21464Length6() Then
                strfileloc = strfileloc + strasid.ToLower
            End If
        Next

        Return strfileloc
    End Function
End Class
