' Shared helper routines for the valuation navigation form; each takes the form instance as its
' first argument and works through that form's command, adapter, reader, writer, logger and
' connection fields. Two near-identical validators check a marks text box one character at a time
' against lookup strings and against a maximum read from the box's Name, clearing and refocusing
' the box on the first failure. The count loaders run stored procedures that set score fields on
' the form, retry once on failure, and close the connection in Finally when it is still open. The
' image routines build a file path and, when the file is missing, stream a byte column from a data
' reader into that file. Every database method clears the parameters of the same shared command
' and sets its text again, so each call replaces whatever the previous call left behind.
#Region "Imports"

Imports System.IO
Imports App.Resources

#End Region

Partial Class FrmValuationNavigation
    Inherits Form

    Partial Friend Class NavigationHelper
#Region "Long Answer"

        ''' <summary>
        ''' Checks the entered marks one character at a time and stops at the first broken rule. It
        ''' shows a message built around the box's AccessibleDescription, clears the text and
        ''' returns focus. Text that passes every character check is then compared, as a Double,
        ''' with the number held in the box's Name. Any exception, such as a Tag of Nothing or a
        ''' Name that is not numeric, is logged and not raised.
        ''' </summary>
        Friend Shared Sub ValidateMarks(ByVal instance As FrmValuationNavigation, ByVal txtNumber As TextBox)
            Try

                ' An entry that matches one lookup string when upper-cased, or another when
                ' lower-cased, skips every check below.
                If UCase(txtNumber.Text) = CStr(StringTable.ReadTextAt810Len4()) Or LCase(txtNumber.Text) = CStr(StringTable.ReadTextAt288Len4()) Then Exit Sub
                Dim intLenofmarks As Integer
                Dim strquename As String
                Dim strtagquename As String
                Dim strmarks As String
                'make tag for the text box
                strtagquename = txtNumber.Tag.ToString

                ' A tag with more than one character is cut to its first two characters, so a tag
                ' of "Q12" gives "Q1". A tag with one character, or none, falls to the ElseIf and
                ' is kept whole.
                If strtagquename.Length > 1 Then
                    strquename = strtagquename.Substring(0, 2)
                ElseIf strtagquename.Length < 2 Then
                    strquename = strtagquename
                End If

                ' AccessibleDescription supplies the label that goes inside every rejection
                ' message in this method.
                strmarks = txtNumber.AccessibleDescription.ToString

                ' Empty text gives a range of 0 To -1, so the loop is skipped. Control then
                ' reaches the CDbl comparison below, which throws, and the Catch logs the error.
                For intLenofmarks = 0 To txtNumber.Text.Length - 1
                    ' Only when the shared fraction flag equals this lookup string is one more
                    ' character rejected outright.
                    If DVS.Valuation.strisMarksInFraction = CStr(StringTable.ReadTextAt10Len2()) Then
                        If txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt82Len2()) Then
                            MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) & strmarks.Trim & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                            txtNumber.Text = ""
                            txtNumber.Focus()
                            Exit Sub
                        End If
                    End If
                    ' A character passes only if IsNumeric accepts it and its code is below 63.
                    ' Spaces (32) and periods (46) are exempted, so the characters of "7.5" pass
                    ' here. A letter such as "a" (97) fails.
                    If Not IsNumeric(txtNumber.Text(intLenofmarks)) Or Asc(txtNumber.Text(intLenofmarks)) >= 63 Then
                        If Asc(txtNumber.Text(intLenofmarks)) = 32 Or Asc(txtNumber.Text(intLenofmarks)) = 46 Then
                        Else
                            MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) & strmarks.Trim & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                            txtNumber.Text = ""
                            txtNumber.Focus()
                            Exit Sub
                        End If
                    End If
                    ' This look-ahead test runs for every character except the last. Together with
                    ' the start/end test below, it rejects one lookup character at any position.
                    ' It also rejects two consecutive occurrences of another lookup character.
                    If intLenofmarks + 1 < txtNumber.Text.Length Then
                        If txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt8Len2()) Or (txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt82Len2()) And txtNumber.Text(intLenofmarks + 1) = CStr(StringTable.ReadTextAt82Len2())) Then '2nd The char is necessary because . is also note allowed
                            MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) & strmarks.Trim & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                            txtNumber.Text = ""
                            txtNumber.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Six further lookup characters are rejected wherever they occur in the text.
                    If txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt1436Len2()) Or txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt23608Len2()) Or _
                    txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt23592Len2()) Or txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt156Len2()) Or _
                    txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt23406Len2()) Or txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt77026Len2()) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) & strmarks.Trim & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                        txtNumber.Text = ""
                        txtNumber.Focus()
                        Exit Sub
                    ElseIf txtNumber.Text(0) = CStr(StringTable.ReadTextAt8Len2()) Or txtNumber.Text.Substring(txtNumber.Text.Length - 1, 1) = CStr(StringTable.ReadTextAt8Len2()) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) & strmarks.Trim & CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                        txtNumber.Text = ""
                        txtNumber.Focus()
                        Exit Sub
                    End If
                Next

                ' The Name is read as the upper bound. For example, entering 12 in a box named
                ' "10" shows the longer message and clears the box, while 10 itself is accepted.
                ' Trim lets surrounding spaces, which the loop allowed, through the conversion.
                If CDbl(txtNumber.Text.Trim) > CDbl(txtNumber.Name.Trim) Then
                    MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) & strmarks.Trim & CStr(StringTable.ReadTextAt9540Len104()), CStr(StringTable.ReadTextAt25814Len18()))
                    txtNumber.Text = ""
                    txtNumber.Focus()
                    Exit Sub
                End If


            Catch ex As Exception
                ' Errors are logged with the logged-in author id as a prefix. In that case the box
                ' keeps whatever was typed.
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt20410Len40()) & ex.Message)
            End Try
        End Sub


#End Region
#Region "Data folder path"

        '''<summary>
        ''' Returns the data folder path for the current mode
        ''' </summary>
        ''' <remarks></remarks>
        Friend Shared Function GetDataFolderPath(ByVal instance As FrmValuationNavigation)
            ' CompletedCount chooses one of two fixed subfolders under the application base
            ' directory. Any value other than 0 or 1 returns the bare base directory.
            Dim strpath As String = AppDomain.CurrentDomain.BaseDirectory
            If instance.CompletedCount = 0 Then
                strpath = strpath & CStr(StringTable.ReadTextAt45394Len34())
            ElseIf instance.CompletedCount = 1 Then
                strpath = strpath & CStr(StringTable.ReadTextAt44636Len34())
            End If

            Return strpath
        End Function

#End Region
#Region "Load counts of the examinee"

        ''' <summary>
        ''' Runs a stored procedure keyed by strasid on the writer connection and stores its scalar
        ''' result, converted with CInt, in MaxScore. If the first attempt fails, an identical
        ''' attempt follows. A failure of that retry is swallowed, and only the original error is
        ''' logged.
        ''' </summary>
        Friend Shared Sub LoadPrimaryCount(ByVal instance As FrmValuationNavigation)
            Try
                instance._valuation.OpenWriterConnection()
                instance._command.Parameters.Clear()
                instance._command.CommandType = CommandType.StoredProcedure
                instance._command.CommandText = CStr(StringTable.ReadTextAt72636Len72())
                instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), instance.strasid)
                instance._adapter.SelectCommand = instance._command
                instance._command.Connection = instance._valuation.sqlcon
                ' CInt throws on a DBNull or non-numeric scalar, which sends control into the
                ' retry.
                instance.MaxScore = CInt(instance._command.ExecuteScalar)
            Catch ex As Exception
                ' The retry repeats every setup step from clearing parameters onward, so it does
                ' not depend on how far the first attempt got.
                Try
                    instance._valuation.OpenWriterConnection()
                    instance._command.Parameters.Clear()
                    instance._command.CommandType = CommandType.StoredProcedure
                    instance._command.CommandText = CStr(StringTable.ReadTextAt72636Len72())
                    instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), instance.strasid)
                    instance._adapter.SelectCommand = instance._command
                    instance._command.Connection = instance._valuation.sqlcon
                    instance.MaxScore = CInt(instance._command.ExecuteScalar)
                Catch ex1 As Exception
                End Try
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt71240Len44()) & ex.Message)
            Finally
                ' This test runs whether or not either attempt succeeded, so a MaxScore kept from
                ' earlier can still set IsBusy. For example, 100 sets it and 99 does not. Nothing
                ' here sets IsBusy back to False.
                If instance.MaxScore > 99 Then
                    instance.IsBusy = True
                End If
                If instance._valuation.sqlcon.State = ConnectionState.Open Then
                    instance._valuation.CloseConnection()
                End If
            End Try
        End Sub

        Friend Shared Sub SetStatusToPending(ByVal instance As FrmValuationNavigation)
            ' Sets MinScore to the fixed value 3 without any database access.
            instance.MinScore = 3
        End Sub

        ''' <summary>
        ''' Same pattern as LoadPrimaryCount, but with a different stored procedure, and the result
        ''' goes into ScoreStep. Here a failed retry is also logged, so a double failure writes two
        ''' log entries.
        ''' </summary>
        Friend Shared Sub LoadSecondaryCount(ByVal instance As FrmValuationNavigation)
            Try
                instance._valuation.OpenWriterConnection()
                instance._command.Parameters.Clear()
                instance._command.CommandType = CommandType.StoredProcedure
                instance._command.CommandText = CStr(StringTable.DecodeStringAt70084Length58())
                instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), instance.strasid)
                instance._adapter.SelectCommand = instance._command
                instance._command.Connection = instance._valuation.sqlcon
                instance.ScoreStep = CInt(instance._command.ExecuteScalar)
            Catch ex As Exception
                Try
                    instance._valuation.OpenWriterConnection()
                    instance._command.Parameters.Clear()
                    instance._command.CommandType = CommandType.StoredProcedure
                    instance._command.CommandText = CStr(StringTable.DecodeStringAt70084Length58())
                    instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), instance.strasid)
                    instance._adapter.SelectCommand = instance._command
                    instance._command.Connection = instance._valuation.sqlcon
                    instance.ScoreStep = CInt(instance._command.ExecuteScalar)
                Catch ex1 As Exception
                    instance._logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt68660Length62()) & ex.Message)
                End Try
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt67158Length40()) & ex.Message)
            Finally
                ' This test reads MaxScore, not ScoreStep, so it reflects the value
                ' LoadPrimaryCount last stored.
                If instance.MaxScore > 99 Then
                    instance.IsBusy = True
                End If
                If instance._valuation.sqlcon.State = ConnectionState.Open Then
                    instance._valuation.CloseConnection()
                End If
            End Try
        End Sub

#End Region
#Region "Function to get que image to retrieve that que image from DB"

        ''' <summary>
        ''' Returns the question image path, retrieving the image from the database when it is not on disk
        ''' </summary>
        ''' <remarks></remarks>
        Friend Shared Function EnsureQuestionFile(ByVal instance As FrmValuationNavigation)
            ' The path is built from the base directory, a fixed subfolder, strQPID and a fixed
            ' extension. The database is queried only when that file is missing and the login is
            ' not offline. Otherwise the Else branch returns the same path, even when offline and
            ' no file exists.
            Try
                instance.SignatureText = AppDomain.CurrentDomain.BaseDirectory
                instance.SignatureText = instance.SignatureText & CStr(StringTable.ReadTextAt79086Len6())
                If Not File.Exists(instance.SignatureText & CStr(StringTable.ReadTextAt5074Len2()) & instance.strQPID & CStr(StringTable.ReadTextAt79560Len8())) And Frmlogin.isOffline = False Then 'the que img is not exist on this path
                    ' This uses OpenConnection, while the count loaders use OpenWriterConnection.
                    instance._valuation.OpenConnection()
                    instance._command.Parameters.Clear()
                    instance._command.CommandType = CommandType.StoredProcedure
                    instance._command.CommandText = CStr(StringTable.ReadTextAt78812Len62())
                    instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt85808Len10()), instance.strQPID)
                    instance._adapter.SelectCommand = instance._command
                    instance._command.Connection = instance._valuation.sqlcon
                    instance.Reader = instance._command.ExecuteReader
                    ' EncryptedText starts as Nothing, so if the procedure returns no rows the
                    ' function returns Nothing instead of a path.
                    instance.EncryptedText = Nothing
                    ' Every returned row is written to the same file path.
                    While (instance.Reader.Read())
                        instance.EncryptedText = instance.SignatureText & CStr(StringTable.ReadTextAt5074Len2()) & instance.strQPID & CStr(StringTable.ReadTextAt79560Len8())
                        instance.OutputStream = New FileStream(instance.EncryptedText, FileMode.OpenOrCreate, FileAccess.Write)
                        instance.Writer = New BinaryWriter(instance.OutputStream)
                        Dim startIndex As Int64 = 0
                        Dim retval As Int64 = 0
                        Dim bufferSize As Integer
                        Try
                            'get the size of the stored image to set the buffer size
                            bufferSize = instance.Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                            ' The buffer is as large as the whole column, so the loop normally
                            ' makes one pass. For a 5000-byte image, the first read returns 5000,
                            ' the loop writes it, and the next read at offset 5000 returns 0. The
                            ' final Write then adds nothing. A zero-length column gives an empty
                            ' array, skips the loop and leaves an empty file.
                            Dim outByte(bufferSize - 1) As Byte
                            retval = instance.Reader.GetBytes(0, startIndex, outByte, 0, bufferSize)
                            'while a full buffer is read, write it to the file and read on from the next index
                            While retval = bufferSize AndAlso bufferSize > 0
                                instance.Writer.Write(outByte)
                                instance.Writer.Flush()
                                startIndex += bufferSize
                                retval = instance.Reader.GetBytes(0, startIndex, outByte, 0, bufferSize)
                            End While
                            'write the remaining data to the file
                            instance.Writer.Write(outByte, 0, retval)
                            instance.Writer.Flush()
                            instance.Writer.Close()

                        Catch ex As Exception
                            ' On a read or write failure, the partly written file is deleted and
                            ' EncryptedText is reset, so the caller gets Nothing. Exit While also
                            ' stops reading any further rows.
                            instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt66220Len34()) & ex.Message)
                            instance.Writer.Close()
                            File.Delete(instance.EncryptedText)
                            instance.EncryptedText = Nothing
                            Exit While

                        End Try
                    End While
                    ' On success the reader and connection are closed here. The Finally closes the
                    ' connection again only when an exception skipped this step.
                    instance.Reader.Close()
                    instance._valuation.CloseConnection()
                Else
                    instance.EncryptedText = instance.SignatureText & CStr(StringTable.ReadTextAt5074Len2()) & instance.strQPID & CStr(StringTable.ReadTextAt79560Len8())
                End If
                Return instance.EncryptedText

            Catch ex As Exception
                ' No value is returned from this Catch, so the function yields Nothing after
                ' logging.
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt66220Len36()) & ex.Message)
            Finally
                If instance._valuation.sqlcon.State = ConnectionState.Open Then
                    instance._valuation.CloseConnection()
                End If
            End Try
        End Function

#End Region
#Region "Function to get anthr que image to retrieve that que image from DB"

        ''' <summary>
        ''' Builds a path without checking for or creating the file: question folder, a lookup
        ''' string, strcourseid, the same lookup string, anthrquePID and a fixed extension.
        ''' EnsureFileByName leaves the course id out of its path.
        ''' </summary>
        Friend Shared Function BuildQuestionFilePath(ByVal instance As FrmValuationNavigation, ByVal anthrquePID As String)
            Dim strFolderPath As String = instance.getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + instance.strcourseid
            Dim strFilePath As String = strFolderPath & CStr(StringTable.ReadTextAt5074Len2()) & anthrquePID & CStr(StringTable.ReadTextAt5680Len8())
            Return strFilePath
        End Function

        ''' <summary>
        ''' Returns the path of another question image, retrieving the image from the database when it is not on disk
        ''' </summary>
        ''' <remarks></remarks>
        Friend Shared Function EnsureFileByName(ByVal instance As FrmValuationNavigation, ByVal anthrquePID As String)
            Try
                ' SelectedSection holds the path and is also the return value. Unlike
                ' EnsureQuestionFile, there is no offline test, so a missing file always leads to
                ' a database query.
                instance.SelectedSection = instance.getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + anthrquePID + StringTable.ReadTextAt5680Len8()
                If Not File.Exists(instance.SelectedSection) Then 'the que img is not exist on this path
                    instance._valuation.OpenConnection()
                    instance._command.Parameters.Clear()
                    instance._command.CommandType = CommandType.StoredProcedure
                    instance._command.CommandText = CStr(StringTable.ReadTextAt22932Len70())
                    instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt21012Len16()), anthrquePID)
                    instance._adapter.SelectCommand = instance._command
                    instance._command.Connection = instance._valuation.sqlcon
                    instance.Reader = instance._command.ExecuteReader
                    ' Same chunked copy as in EnsureQuestionFile, but without an inner Try. A
                    ' failed write goes straight to the outer Catch, which returns Nothing and
                    ' deletes no file.
                    While (instance.Reader.Read())
                        instance.OutputStream = New FileStream(instance.SelectedSection, FileMode.OpenOrCreate, FileAccess.Write)
                        instance.Writer = New BinaryWriter(instance.OutputStream)
                        Dim startIndex As Int64 = 0
                        Dim retval As Int64 = 0
                        Dim bufferSize As Integer
                        'while a full buffer is read, getbytes returns the number of bytes equal to the buffer size
                        'the remaining data is written outside of the while loop

                        'get the size of the stored image to set the buffer size
                        bufferSize = instance.Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                        Dim outByte(bufferSize - 1) As Byte
                        retval = instance.Reader.GetBytes(0, startIndex, outByte, 0, bufferSize)
                        While retval = bufferSize AndAlso bufferSize > 0
                            instance.Writer.Write(outByte)
                            instance.Writer.Flush()
                            startIndex += bufferSize
                            retval = instance.Reader.GetBytes(0, startIndex, outByte, 0, bufferSize)
                        End While
                        instance.Writer.Write(outByte, 0, retval)
                        instance.Writer.Flush()

                        instance.Writer.Close()
                    End While
                    instance.Reader.Close()
                End If
                ' When the file already exists, the path is returned without opening a connection.
                Return instance.SelectedSection

            Catch ex As Exception
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt74986Len42()) & ex.Message)
                ' Writer is a form field, so the IsNot Nothing test covers a failure raised before
                ' any writer was ever assigned.
                If instance.Writer IsNot Nothing Then instance.Writer.Close()
            Finally
                If instance._valuation.sqlcon.State = ConnectionState.Open Then
                    instance._valuation.CloseConnection()
                End If
            End Try
        End Function

#End Region
#Region "Base folder paths"

        '''<summary>
        ''' Returns the base folder path
        ''' </summary>
        ''' <remarks></remarks>
        Friend Shared Function GetBaseFolderPath(ByVal instance As FrmValuationNavigation)
            ' The result depends only on the application base directory and a fixed lookup string,
            ' so every call returns the same path.
            Dim strpath As String = AppDomain.CurrentDomain.BaseDirectory
            strpath = strpath & CStr(StringTable.ReadTextAt10718Len28())
            Return strpath
        End Function

        ''' <summary>
        ''' Returns the alternate base folder path
        ''' </summary>
        ''' <remarks></remarks>
        Friend Shared Function GetAlternateBaseFolderPath(ByVal instance As FrmValuationNavigation)
            ' Same pattern as GetBaseFolderPath, with a different fixed subfolder string.
            Dim strpath As String = AppDomain.CurrentDomain.BaseDirectory
            strpath = strpath & CStr(StringTable.ReadTextAt20476Len12())
            Return strpath
        End Function

#End Region
#Region "Lookups"

        ''' <summary>
        ''' Runs a stored procedure with strQPID and the two keys as parameters and returns its
        ''' scalar as a String. If execution fails, including CStr on a DBNull result, the error is
        ''' logged and the function returns Nothing.
        ''' </summary>
        Friend Shared Function LookupStoredValue(ByVal instance As FrmValuationNavigation, ByVal strFirstKey As String, ByVal strSecondKey As String)
            Try
                instance._valuation.OpenConnection()
                instance._command.Parameters.Clear()
                instance._command.CommandType = CommandType.StoredProcedure
                instance._command.CommandText = CStr(StringTable.ReadTextAt8888Len52())
                instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt85808Len10()), instance.strQPID)
                instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt79906Len22()), strFirstKey)
                instance._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), strSecondKey)
                instance._adapter.SelectCommand = instance._command
                instance._command.Connection = instance._valuation.sqlcon
                ' This initial value is overwritten on the next line, so it is never the value
                ' returned.
                Dim strResult As String = CStr(StringTable.ReadTextAt2000Len2())
                strResult = CStr(instance._command.ExecuteScalar)
                instance._valuation.CloseConnection()
                Return strResult
            Catch ex As Exception
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt75656Len24()) & ex.Message)
            Finally
                If instance._valuation.sqlcon.State = ConnectionState.Open Then
                    instance._valuation.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Searches the in-memory MarksTable with a filter built from strKey between two lookup
        ''' strings. It returns the trimmed fourth column (index 3) of the first matching row. When
        ''' the table is Nothing or empty, or no row matches, the default lookup string is returned.
        ''' </summary>
        Friend Shared Function LookupTableValue(ByVal instance As FrmValuationNavigation, ByVal strKey As String)
            Dim strValue As String
            Dim drRows() As DataRow
            Try
                strValue = CStr(StringTable.ReadTextAt1512Len2())
                If instance.MarksTable IsNot Nothing Then
                    ' IsFiltering is set only when the table has rows. With a Nothing or empty
                    ' table it keeps its previous value.
                    If instance.MarksTable.Rows.Count > 0 Then
                        ' Select throws on a malformed filter expression. The Catch logs it, and
                        ' the function then returns Nothing.
                        drRows = instance.MarksTable.Select(CStr(StringTable.ReadTextAt41408Len10()) & strKey & CStr(StringTable.ReadTextAt784Len2()))
                        If drRows.Length > 0 Then
                            instance.IsFiltering = True
                            strValue = drRows(0).ItemArray(3).ToString().Trim()
                        Else
                            instance.IsFiltering = False
                        End If
                    End If
                End If
                Return strValue
            Catch ex As Exception
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt75332Len42()) & ex.Message)
            End Try
        End Function

#End Region
#Region "Reload and navigate"

        Friend Shared Sub ReloadAndNavigate(ByVal instance As FrmValuationNavigation)
            Try
                ' A failed refresh is only logged. The caller gets no signal of it.
                instance.RefreshQuestionData()
            Catch ex As Exception
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt74584Len16()) & ex.Message)
            End Try
            ' generateDocumentevent is outside the Try, so navigation runs even when the refresh failed.
            instance.generateDocumentevent(CStr(StringTable.ReadTextAt10Len2()))
        End Sub

#End Region
#Region "Clear the clipboard after copying operation"

        Friend Shared Sub ClearClipboard(ByVal instance As FrmValuationNavigation)
            ' Clears the whole system clipboard, not just text copied from this form. The WinForms
            ' clipboard requires the calling thread to run in a single-threaded apartment.
            My.Computer.Clipboard.Clear()
        End Sub

#End Region
        ''' <summary>
        ''' Applies the same character rules as ValidateMarks, but uses one fixed message that
        ''' leaves out AccessibleDescription, and different log text. It does not read the Tag, and
        ''' it has no lower-case bypass.
        ''' </summary>
        Friend Shared Sub ValidateFractionEntry(ByVal instance As FrmValuationNavigation, ByVal txtNumber As TextBox)
            Try

                ' No Exit Sub follows this message, so the same text goes on through every
                ' character check after it is shown.
                If UCase(txtNumber.Text) = CStr(StringTable.ReadTextAt810Len4()) Then MessageBox.Show(CStr(StringTable.ReadTextAt59586Len36()), CStr(StringTable.ReadTextAt25814Len18()))
                Dim intLenofmarks As Integer
                For intLenofmarks = 0 To txtNumber.Text.Length - 1
                    If DVS.Valuation.strisMarksInFraction = CStr(StringTable.ReadTextAt10Len2()) Then
                        If txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt82Len2()) Then
                            MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                            txtNumber.Text = ""
                            txtNumber.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Same digit test as in ValidateMarks: codes of 63 and above fail unless the
                    ' character is a space (32) or a period (46).
                    If Not IsNumeric(txtNumber.Text(intLenofmarks)) Or Asc(txtNumber.Text(intLenofmarks)) >= 63 Then
                        If Asc(txtNumber.Text(intLenofmarks)) = 32 Or Asc(txtNumber.Text(intLenofmarks)) = 46 Then
                        Else
                            MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                            txtNumber.Text = ""
                            txtNumber.Focus()
                            Exit Sub
                        End If
                    End If
                    ' The look-ahead again skips the last character, and the start/end test
                    ' further down covers that position.
                    If intLenofmarks + 1 < txtNumber.Text.Length Then
                        If txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt8Len2()) Or (txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt82Len2()) And txtNumber.Text(intLenofmarks + 1) = CStr(StringTable.ReadTextAt82Len2())) Then '2nd The char is necessary because . is also note allowed
                            MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                            txtNumber.Text = ""
                            txtNumber.Focus()
                            Exit Sub
                        End If
                    End If
                    If txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt1436Len2()) Or txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt23608Len2()) Or _
                    txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt23592Len2()) Or txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt156Len2()) Or _
                    txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt23406Len2()) Or txtNumber.Text(intLenofmarks) = CStr(StringTable.ReadTextAt77026Len2()) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                        txtNumber.Text = ""
                        txtNumber.Focus()
                        Exit Sub
                    ElseIf txtNumber.Text(0) = CStr(StringTable.ReadTextAt8Len2()) Or txtNumber.Text.Substring(txtNumber.Text.Length - 1, 1) = CStr(StringTable.ReadTextAt8Len2()) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                        txtNumber.Text = ""
                        txtNumber.Focus()
                        Exit Sub
                    End If
                Next

                ' Empty text skips the loop and makes CDbl throw. An empty box therefore only
                ' produces a log entry here, with no message to the user.
                If CDbl(txtNumber.Text.Trim) > CDbl(txtNumber.Name.Trim) Then
                    MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                    txtNumber.Text = ""
                    txtNumber.Focus()
                    Exit Sub
                End If

            Catch ex As Exception
                ' Errors are logged only, and the text box keeps its content.
                instance._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt57534Len38()) & ex.Message)
            End Try
        End Sub

    End Class

End Class
