' Shared helpers for the valuation form: each one takes the form as Object and casts it to
' FrmValuationScreen to reach its fields, including the single command, data adapter, data reader,
' file stream, binary writer and the connection holder _valuation2. Two validators walk the text
' of a mark box one character at a time, check it against fixed characters and against an upper
' bound read from the box's Name, and on the first failure clear the box and focus it. The
' database helpers clear the shared command's parameters, point it at a stored procedure, run it,
' and check the connection state in Finally so it is closed. Because they all reuse the same
' command, reader and writer fields, calls must not overlap. Two download helpers copy a binary
' column into a local file and reuse the file when it already exists. The path helpers add fixed
' text to the application base directory.
Imports System.IO
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form

    Partial Friend Class ScreenHelpers

        'mask for numeric validation textbox even if text is not copied by user
        Friend Shared Sub ValidateMarkEntry(ByVal screen As Object, ByVal markBox As TextBox)
            ' Each failure path builds the same message from fixed text, the trimmed
            ' AccessibleDescription and more fixed text, then empties the box, focuses it and
            ' returns, so a call shows at most one message. An exception, such as a Nothing Tag or
            ' AccessibleDescription, is logged and the box keeps its text.
            Try


                ' The upper-cased text is compared with one value and the lower-cased text with
                ' another; either match returns at once, keeps the text and skips every later
                ' check, including the upper bound.
                If UCase(markBox.Text) = StringTable.ReadTextAt810Len4() Or LCase(markBox.Text) = StringTable.ReadTextAt288Len4() Then


                    Return

                End If

                ' Calling ToString on a Nothing Tag throws, so a box must have a Tag or the catch
                ' at the end only logs the error.
                Dim tagText As String = markBox.Tag.ToString()
                Dim tagPrefix As String

                If (tagText.Length > 1) Then

                    tagPrefix = tagText.Substring(0, 2)

                ElseIf (tagText.Length < 2) Then

                    tagPrefix = tagText

                End If

                ' This label goes into every message, so a box without an AccessibleDescription
                ' never reaches the checks.
                Dim description As String = markBox.AccessibleDescription.ToString()

                ' Empty text skips this loop and passes the whole-text check below, but CDbl("")
                ' then throws, so the error is only logged and no message is shown.
                For index As Integer = 0 To markBox.Text.Length - 1


                    ' When the global fractional-marks setting equals this value, one particular
                    ' character is rejected wherever it appears.
                    If Valuation.strisMarksInFraction = StringTable.ReadTextAt10Len2() Then

                        If markBox.Text(index) = StringTable.ReadTextAt82Len2() Then

                            MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len20(), StringTable.ReadTextAt25814Len18())
                            markBox.Text = ""
                            markBox.Focus()
                            Return

                        End If

                    End If


                    ' A character passes only if IsNumeric accepts it and its code is below 63, or
                    ' if it is a space (32) or a period (46). For example '7' (55) passes, 'a'
                    ' (97) fails and '.' (46) passes.
                    If Not IsNumeric(markBox.Text(index)) Or Asc(markBox.Text(index)) >= 63 Then

                        ' The empty Then branch lets spaces and periods through this check; the
                        ' checks below still apply to them.
                        If Asc(markBox.Text(index)) = 32 Or Asc(markBox.Text(index)) = 46 Then
                        Else
                            MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len20(), StringTable.ReadTextAt25814Len18())
                            markBox.Text = ""
                            markBox.Focus()
                            Return

                        End If

                    End If

                    ' This guard keeps index + 1 inside the text, so the look-ahead is skipped for
                    ' the last character.
                    If index + 1 < markBox.Text.Length Then


                        ' And binds tighter than Or, so this fails when the current character
                        ' equals the first value, whatever follows it, or when the current and
                        ' next characters both equal the second value.
                        If (markBox.Text(index) = StringTable.ReadTextAt8Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt82Len2()) And (markBox.Text(index + 1) = StringTable.ReadTextAt82Len2()) Then

                            MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len20(), StringTable.ReadTextAt25814Len18())
                            markBox.Text = ""
                            markBox.Focus()
                            Return

                        End If

                    End If

                    ' Six fixed characters are each rejected at any position.
                    If (markBox.Text(index) = StringTable.ReadTextAt1436Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt23608Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt23592Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt156Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt23406Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt77026Len2()) Then

                        MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len20(), StringTable.ReadTextAt25814Len18())
                        markBox.Text = ""
                        markBox.Focus()
                        Return

                    End If

                    ' This test reads only the first and last characters and does not depend on
                    ' index, so it gives the same result on every pass. Text(0) is safe because
                    ' the loop runs only on non-empty text.
                    If (markBox.Text(0) = StringTable.ReadTextAt8Len2()) Or (markBox.Text.Substring(markBox.Text.Length - 1, 1) = StringTable.ReadTextAt8Len2()) Then

                        MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len20(), StringTable.ReadTextAt25814Len18())
                        markBox.Text = ""
                        markBox.Focus()
                        Return

                    End If

                Next

                ' Text that passes every character check can still fail here. For example "1.2.3"
                ' has no doubled period, but IsNumeric rejects the whole string.
                If markBox.Text.Trim() <> "" AndAlso Not IsNumeric(markBox.Text.Trim()) Then
                    MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len20(), StringTable.ReadTextAt25814Len18())
                    markBox.Text = ""
                    markBox.Focus()
                    Return
                End If

                ' The box's Name holds the maximum mark. With Name "10", "12" is rejected with the
                ' longer message and "10" is accepted. A Name that is not a number makes CDbl
                ' throw, and that is only logged.
                If CDbl(markBox.Text.Trim()) > CDbl(markBox.Name.Trim()) Then

                    MessageBox.Show(StringTable.ReadTextAt64044Len46() + description.Trim() + StringTable.ReadTextAt9540Len104(), StringTable.ReadTextAt25814Len18())
                    markBox.Text = ""
                    markBox.Focus()
                    Return

                End If

            Catch ex As Exception

                ' Errors go only to the log, prefixed with the logged-in author id; the user sees
                ' nothing.
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt20410Len40() + ex.Message)

            End Try
        End Sub


        ''' <summary>
        ''' Returns the base directory plus one of two fixed suffixes when _annotationIndex is 0 or
        ''' 1. Any other index returns the bare base directory.
        ''' </summary>
        Friend Shared Function GetBaseDirectoryByMode(ByVal screen As Object) As Object

            '--Strings Defined
            Dim strImagePath As String = System.AppDomain.CurrentDomain.BaseDirectory
            If DirectCast(screen, FrmValuationScreen)._annotationIndex = 0 Then
                strImagePath += StringTable.ReadTextAt45394Len34()
            ElseIf DirectCast(screen, FrmValuationScreen)._annotationIndex = 1 Then
                strImagePath += StringTable.ReadTextAt44636Len34()
            End If
            Return strImagePath

        End Function

        ''' <summary>
        ''' Stores the scalar from the stored procedure for strasid in TotalPageCount, and no row
        ''' gives 0. A DBNull result makes CInt throw. The error is logged and TotalPageCount
        ''' keeps its old value.
        ''' </summary>
        Friend Shared Sub LoadTotalPageCount(ByVal screen As Object)
            Try
                ' This helper opens the connection with OpenWriterConnection, while the other
                ' helpers here use OpenConnection; either way, Finally closes the connection when
                ' it is still open.
                DirectCast(screen, FrmValuationScreen)._valuation2.OpenWriterConnection()
                DirectCast(screen, FrmValuationScreen)._command.Parameters.Clear()
                DirectCast(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                DirectCast(screen, FrmValuationScreen)._command.CommandText = StringTable.ReadTextAt72636Len72()
                DirectCast(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), DirectCast(screen, FrmValuationScreen).strasid)
                DirectCast(screen, FrmValuationScreen)._dataAdapter.SelectCommand = DirectCast(screen, FrmValuationScreen)._command
                DirectCast(screen, FrmValuationScreen)._command.Connection = DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon
                DirectCast(screen, FrmValuationScreen).TotalPageCount = CInt(DirectCast(screen, FrmValuationScreen)._command.ExecuteScalar())
            Catch ex As Exception
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt71240Len44() + ex.Message)
            Finally
                'close connection' 
                If DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    DirectCast(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try
        End Sub


        'check if file exists on disk or not
        Friend Shared Function DownloadQuestionFile(ByVal screen As Object) As Object
            ' Returns the local path of the question paper file for strQPID. It downloads the file
            ' only when the file is missing and the login is online. When offline and the file is
            ' missing, the else branch still returns the path, although no file is there. An outer
            ' error is logged and the function returns Nothing.
            Dim bytesRead, offset As Long
            Dim chunkSize As Integer
            Dim buffer() As Byte
            Try
                ' The folder is rebuilt from the base directory on every call, so it follows the
                ' current strQPID.
                DirectCast(screen, FrmValuationScreen)._answerFolder = System.AppDomain.CurrentDomain.BaseDirectory
                DirectCast(screen, FrmValuationScreen)._answerFolder = DirectCast(screen, FrmValuationScreen)._answerFolder + StringTable.ReadTextAt79086Len6()
                ' Both parts of And are always evaluated; the database is queried only when the
                ' file is absent and isOffline is False.
                If (System.IO.File.Exists(DirectCast(screen, FrmValuationScreen)._answerFolder + StringTable.ReadTextAt5074Len2() + DirectCast(screen, FrmValuationScreen).strQPID + StringTable.ReadTextAt79560Len8()) = False And Frmlogin.isOffline = False) Then
                    DirectCast(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    DirectCast(screen, FrmValuationScreen)._command.Parameters.Clear()
                    DirectCast(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                    DirectCast(screen, FrmValuationScreen)._command.CommandText = StringTable.ReadTextAt78812Len62()
                    DirectCast(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), DirectCast(screen, FrmValuationScreen).strQPID)
                    DirectCast(screen, FrmValuationScreen)._dataAdapter.SelectCommand = DirectCast(screen, FrmValuationScreen)._command
                    DirectCast(screen, FrmValuationScreen)._command.Connection = DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon
                    DirectCast(screen, FrmValuationScreen)._dataReader = DirectCast(screen, FrmValuationScreen)._command.ExecuteReader()
                    ' Clearing the path first makes a query with no rows return Nothing, not a
                    ' stale path from an earlier call.
                    DirectCast(screen, FrmValuationScreen)._answerFilePath = Nothing
                    While (DirectCast(screen, FrmValuationScreen)._dataReader.Read)
                        DirectCast(screen, FrmValuationScreen)._answerFilePath = DirectCast(screen, FrmValuationScreen)._answerFolder + StringTable.ReadTextAt5074Len2() + DirectCast(screen, FrmValuationScreen).strQPID + StringTable.ReadTextAt79560Len8()
                        ' Every returned row is written to the same path.
                        DirectCast(screen, FrmValuationScreen)._fileStream = New FileStream(DirectCast(screen, FrmValuationScreen)._answerFilePath, FileMode.OpenOrCreate, FileAccess.Write)
                        DirectCast(screen, FrmValuationScreen)._binaryWriter = New BinaryWriter(DirectCast(screen, FrmValuationScreen)._fileStream)
                        bytesRead = 0
                        offset = 0
                        Try
                            ' Passing Nothing as the buffer makes GetBytes return the full length
                            ' of column 0, so the whole value is read as one chunk. For a
                            ' 5000-byte value: chunkSize is 5000, the first read returns 5000, the
                            ' loop writes 5000 bytes and moves offset to 5000, the next read
                            ' returns 0, and the final write adds 0 bytes. A zero-length value
                            ' skips the loop and leaves an empty file.
                            chunkSize = DirectCast(screen, FrmValuationScreen)._dataReader.GetBytes(0, 0, Nothing, 0, Int32.MaxValue)
                            buffer = New Byte(chunkSize) {}
                            bytesRead = DirectCast(screen, FrmValuationScreen)._dataReader.GetBytes(0, offset, buffer, 0, chunkSize)
                            ' The loop goes on only while a full chunk comes back; a short read
                            ' ends it.
                            Do While bytesRead = chunkSize And chunkSize > 0
                                DirectCast(screen, FrmValuationScreen)._binaryWriter.Write(buffer, 0, chunkSize)
                                DirectCast(screen, FrmValuationScreen)._binaryWriter.Flush()
                                offset = offset + chunkSize
                                bytesRead = DirectCast(screen, FrmValuationScreen)._dataReader.GetBytes(0, offset, buffer, 0, chunkSize)
                            Loop
                            ' Writes whatever the last, shorter read returned, which is 0 bytes
                            ' when the whole value fit in one chunk.
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Write(buffer, 0, CInt(bytesRead))
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Flush()
                            ' Closing the BinaryWriter also closes the FileStream under it, which
                            ' releases the file for later readers.
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Close()
                        Catch ex As Exception
                            ' A write failure sets the path to Nothing and stops reading, so the
                            ' caller gets Nothing. The partly written file is deleted.
                            DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt66220Len34() + ex.Message)
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Close()
                            File.Delete(DirectCast(screen, FrmValuationScreen)._answerFilePath)
                            DirectCast(screen, FrmValuationScreen)._answerFilePath = Nothing
                            Exit While
                        End Try
                    End While
                    ' The reader is closed before the connection, because the shared connection
                    ' cannot be reused while a reader is open on it.
                    DirectCast(screen, FrmValuationScreen)._dataReader.Close()
                    DirectCast(screen, FrmValuationScreen)._valuation2.CloseConnection()
                Else
                    ' A cached file, or an offline login, returns the expected path without
                    ' contacting the database.
                    DirectCast(screen, FrmValuationScreen)._answerFilePath = DirectCast(screen, FrmValuationScreen)._answerFolder + StringTable.ReadTextAt5074Len2() + DirectCast(screen, FrmValuationScreen).strQPID + StringTable.ReadTextAt79560Len8()
                End If

                Return DirectCast(screen, FrmValuationScreen)._answerFilePath

            Catch ex As Exception
                ' This catches failures to open the connection or run the reader; the function
                ' then returns Nothing.
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt66220Len36() + ex.Message)
            Finally
                'close connection' 
                If DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then

                    DirectCast(screen, FrmValuationScreen)._valuation2.CloseConnection()

                End If
            End Try
        End Function


        ''Purpose: To get folder path of question image(For check existence of image before download)
        'Input   : Question image name
        'Output  : Folder Path of Qustion Image before download
        Friend Shared Function BuildQuestionFilePath(ByVal screen As Object, ByVal strQuestionImageName As String) As Object
            ' Builds the path from the question folder, the course id and the image name, with
            ' fixed text between them. Nothing is checked on disk. This path has a course-id level
            ' that DownloadCourseFile's path does not have.
            Dim strFolderingpath As String = DirectCast(screen, FrmValuationScreen).getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + DirectCast(screen, FrmValuationScreen).strcourseid
            Dim strFilePathForAWS As String = strFolderingpath + StringTable.ReadTextAt5074Len2() + strQuestionImageName + StringTable.ReadTextAt5680Len8()
            Return strFilePathForAWS
        End Function

        'check if file exists on disk or not
        Friend Shared Function DownloadCourseFile(ByVal screen As Object, ByVal strQuestionImageName As String) As Object
            ' Uses the same streaming steps as DownloadQuestionFile, keyed by the image name, with
            ' no offline check. The path is set before the query, so a query with no rows still
            ' returns the path of a file that was never written. A write failure deletes the
            ' partial file and rethrows, so the outer catch logs it and the function returns
            ' Nothing.
            Dim bytesRead, offset As Long
            Dim chunkSize As Integer
            Dim buffer() As Byte
            Try
                DirectCast(screen, FrmValuationScreen)._imagePath = (DirectCast(screen, FrmValuationScreen).getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + strQuestionImageName + StringTable.ReadTextAt5680Len8())
                ' An existing file is returned as it is, without contacting the database.
                If (System.IO.File.Exists(DirectCast(screen, FrmValuationScreen)._imagePath) = False) Then
                    DirectCast(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    DirectCast(screen, FrmValuationScreen)._command.Parameters.Clear()
                    DirectCast(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                    DirectCast(screen, FrmValuationScreen)._command.CommandText = StringTable.ReadTextAt22932Len70()
                    DirectCast(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt21012Len16(), strQuestionImageName)
                    DirectCast(screen, FrmValuationScreen)._dataAdapter.SelectCommand = DirectCast(screen, FrmValuationScreen)._command
                    DirectCast(screen, FrmValuationScreen)._command.Connection = DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon
                    DirectCast(screen, FrmValuationScreen)._dataReader = DirectCast(screen, FrmValuationScreen)._command.ExecuteReader()
                    While (DirectCast(screen, FrmValuationScreen)._dataReader.Read)
                        DirectCast(screen, FrmValuationScreen)._fileStream = New FileStream(DirectCast(screen, FrmValuationScreen)._imagePath, FileMode.OpenOrCreate, FileAccess.Write)
                        DirectCast(screen, FrmValuationScreen)._binaryWriter = New BinaryWriter(DirectCast(screen, FrmValuationScreen)._fileStream)
                        Try
                        bytesRead = 0
                        offset = 0

                        ' As in DownloadQuestionFile, the length probe makes the whole column one
                        ' chunk.
                        chunkSize = DirectCast(screen, FrmValuationScreen)._dataReader.GetBytes(0, 0, Nothing, 0, Int32.MaxValue)
                        buffer = New Byte(chunkSize) {}
                        bytesRead = DirectCast(screen, FrmValuationScreen)._dataReader.GetBytes(0, offset, buffer, 0, chunkSize)
                        Do While bytesRead = chunkSize And chunkSize > 0
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Write(buffer, 0, chunkSize)
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Flush()
                            offset = offset + chunkSize
                            bytesRead = DirectCast(screen, FrmValuationScreen)._dataReader.GetBytes(0, offset, buffer, 0, chunkSize)
                        Loop
                        DirectCast(screen, FrmValuationScreen)._binaryWriter.Write(buffer, 0, CInt(bytesRead))
                        DirectCast(screen, FrmValuationScreen)._binaryWriter.Flush()
                        DirectCast(screen, FrmValuationScreen)._binaryWriter.Close()
                        Catch exWrite As Exception
                            DirectCast(screen, FrmValuationScreen)._binaryWriter.Close()
                            File.Delete(DirectCast(screen, FrmValuationScreen)._imagePath)
                            ' Rethrowing sends control to the outer catch, so the caller gets
                            ' Nothing, not the path of a file that was deleted.
                            Throw
                        End Try
                    End While
                    DirectCast(screen, FrmValuationScreen)._dataReader.Close()
                End If

                Return DirectCast(screen, FrmValuationScreen)._imagePath

            Catch ex As Exception
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt74986Len42() + ex.Message)
            Finally
                'close connection' 
                If DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then

                    DirectCast(screen, FrmValuationScreen)._valuation2.CloseConnection()

                End If
            End Try
        End Function

        ''' <summary>
        ''' These two helpers each add one fixed suffix to the application base directory.
        ''' </summary>
        Friend Shared Function GetBaseDirectoryWithSuffixA(ByVal screen As Object) As Object
            Dim strPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            strPath += StringTable.ReadTextAt10718Len28()
            Return strPath
        End Function

        Friend Shared Function GetBaseDirectoryWithSuffixB(ByVal screen As Object) As Object
            Dim strPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            strPath += StringTable.ReadTextAt20476Len12()
            Return strPath
        End Function

        ''' <summary>
        ''' Returns the first column of the first row from a stored procedure keyed by strQPID,
        ''' section and question. ExecuteScalar gives Nothing when there are no rows. Errors are
        ''' logged and Nothing is returned.
        ''' </summary>
        Friend Shared Function QueryStoredValue(ByVal screen As Object, ByVal sectionId As String, ByVal questionId As String) As Object
            Try
                DirectCast(screen, FrmValuationScreen)._valuation2.OpenConnection()
                DirectCast(screen, FrmValuationScreen)._command.Parameters.Clear()
                DirectCast(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                DirectCast(screen, FrmValuationScreen)._command.CommandText = StringTable.ReadTextAt8888Len52()
                DirectCast(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), DirectCast(screen, FrmValuationScreen).strQPID)
                DirectCast(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), sectionId)
                DirectCast(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), questionId)
                DirectCast(screen, FrmValuationScreen)._dataAdapter.SelectCommand = DirectCast(screen, FrmValuationScreen)._command
                DirectCast(screen, FrmValuationScreen)._command.Connection = DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon
                Dim result As String = StringTable.ReadTextAt2000Len2()
                result = DirectCast(screen, FrmValuationScreen)._command.ExecuteScalar()
                ' The connection is closed here on success, so the Finally check sees it closed
                ' and does nothing.
                DirectCast(screen, FrmValuationScreen)._valuation2.CloseConnection()
                Return result
            Catch ex As Exception
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt75656Len24() + ex.Message)
            Finally
                'close connection' 
                If DirectCast(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    DirectCast(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try
        End Function

        'Gets the evaluated mark of a question

        Friend Shared Function FindEvaluatedMark(ByVal screen As Object, ByVal questionNumber As String) As Object
            ' Looks up the first AnswerTable row matching questionNumber and returns its fourth
            ' column, trimmed. The default text is returned when the table is Nothing, empty or
            ' has no match. _isFiltering is set only when the table has rows: True on a match,
            ' False otherwise. On error the exception is logged and Nothing is returned.
            Dim objRow() As DataRow
            Try
                Dim mark As String = StringTable.ReadTextAt1512Len2()
                If DirectCast(screen, FrmValuationScreen).AnswerTable IsNot Nothing Then
                    If DirectCast(screen, FrmValuationScreen).AnswerTable.Rows.Count > 0 Then
                        ' The question number is placed as it stands between two fixed pieces of
                        ' text to make the Select filter expression.
                        objRow = DirectCast(screen, FrmValuationScreen).AnswerTable.Select(StringTable.ReadTextAt41408Len10() & questionNumber + StringTable.ReadTextAt784Len2())
                        If objRow.Length > 0 Then
                            DirectCast(screen, FrmValuationScreen)._isFiltering = True
                            mark = objRow(0).ItemArray(3).ToString().Trim()
                        Else
                            DirectCast(screen, FrmValuationScreen)._isFiltering = False
                        End If
                    End If
                End If
                Return mark
            Catch ex As Exception
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt75332Len42() + ex.Message)
            End Try
        End Function
        Friend Shared Sub ShowLoadedPages(ByVal screen As Object)
            ' Errors from LoadImages are logged, but MovePage is outside the Try and runs even then.
            ' An exception from MovePage reaches the caller.
            Try
                ' LoadImages and MovePage are methods of the form and are called on the instance
                ' passed in.
                DirectCast(screen, FrmValuationScreen).LoadImages()
            Catch ex As Exception
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt74584Len16() + ex.Message)
            End Try
            DirectCast(screen, FrmValuationScreen).MovePage(StringTable.ReadTextAt10Len2())
        End Sub

        '''clearing clipboard for avoiding misuse of past  In case of Cut-Copy-Paste
        Friend Shared Sub ClearClipboard(ByVal screen As Object)
            ' This clears the whole system clipboard, not only text copied from this form.
            My.Computer.Clipboard.Clear()
        End Sub

        ''' <summary>
        ''' Differs from ValidateMarkEntry: every failure shows one fixed message with no field
        ''' label, there is no lower-case exception word, Tag and AccessibleDescription are not
        ''' read, and there is no whole-text IsNumeric check before the bound.
        ''' </summary>
        Friend Shared Sub ValidateMarkEntryStrict(ByVal screen As Object, ByVal markBox As TextBox)
            Try
                ' Unlike ValidateMarkEntry, a match here only shows a message; it does not return,
                ' and the character checks still run on the text.
                If UCase(markBox.Text) = StringTable.ReadTextAt810Len4() Then

                    MessageBox.Show(StringTable.ReadTextAt59586Len36(), StringTable.ReadTextAt25814Len18())

                End If
                For index As Integer = 0 To markBox.Text.Length - 1

                    If Valuation.strisMarksInFraction = StringTable.ReadTextAt10Len2() Then

                        If markBox.Text(index) = StringTable.ReadTextAt82Len2() Then

                            MessageBox.Show(StringTable.ReadTextAt58710Len40(), StringTable.ReadTextAt25814Len18())
                            markBox.Text = ""
                            markBox.Focus()
                            Return

                        End If

                    End If

                    If Not IsNumeric(markBox.Text(index)) Or Asc(markBox.Text(index)) >= 63 Then

                        If Asc(markBox.Text(index)) = 32 Or Asc(markBox.Text(index)) = 46 Then
                        Else
                            MessageBox.Show(StringTable.ReadTextAt58710Len40(), StringTable.ReadTextAt25814Len18())
                            markBox.Text = ""
                            markBox.Focus()
                            Return

                        End If

                    End If

                    If index + 1 < markBox.Text.Length Then


                        If (markBox.Text(index) = StringTable.ReadTextAt8Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt82Len2()) And (markBox.Text(index + 1) = StringTable.ReadTextAt82Len2()) Then

                            MessageBox.Show(StringTable.ReadTextAt58710Len40(), StringTable.ReadTextAt25814Len18())
                            markBox.Text = ""
                            markBox.Focus()
                            Return

                        End If

                    End If

                    If (markBox.Text(index) = StringTable.ReadTextAt1436Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt23608Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt23592Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt156Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt23406Len2()) Or (markBox.Text(index) = StringTable.ReadTextAt77026Len2()) Then

                        MessageBox.Show(StringTable.ReadTextAt58710Len40(), StringTable.ReadTextAt25814Len18())
                        markBox.Text = ""
                        markBox.Focus()
                        Return

                    End If

                    If (markBox.Text(0) = StringTable.ReadTextAt8Len2()) Or (markBox.Text.Substring(markBox.Text.Length - 1, 1) = StringTable.ReadTextAt8Len2()) Then

                        MessageBox.Show(StringTable.ReadTextAt58710Len40(), StringTable.ReadTextAt25814Len18())
                        markBox.Text = ""
                        markBox.Focus()
                        Return

                    End If

                Next

                ' With no whole-text numeric check, text such as "1.2.3" reaches CDbl, which
                ' throws; the error is logged and the box is not cleared. Empty text also throws
                ' here.
                If CDbl(markBox.Text.Trim()) > CDbl(markBox.Name.Trim()) Then

                    MessageBox.Show(StringTable.ReadTextAt58710Len40(), StringTable.ReadTextAt25814Len18())
                    markBox.Text = ""
                    markBox.Focus()
                    Return

                End If

            Catch ex As Exception

                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt57534Len38() + ex.Message)

            End Try
        End Sub
        '''for validating in the question where marks have given from both side of a page either annotation is must 
        Friend Shared Function ValidateAnnotationPageSelection(ByVal screen As Object) As Boolean
            ' Returns True unless the check runs and finds a problem. The check runs only when
            ' both global annotation settings, upper-cased, equal the fixed value. Pending page
            ' boxes that are not in the allowed page list are collected and passed, together with
            ' the annotation control's picture box table, to CheckAnnotationInBlanksOnSecPage. Any
            ' non-empty result is shown and makes the result False.
            Dim blnFlag As Boolean = True
            Try

                If UCase(Valuation.strAnnotationinAllPages) = StringTable.ReadTextAt1378Len2() And UCase(Valuation.strISAnnotationAllowed) = StringTable.ReadTextAt1378Len2() Then
                    ' AutoScroll is turned on whenever the check runs, whether or not validation
                    ' passes.
                    DirectCast(screen, FrmValuationScreen).PBPage.AutoScroll = True
                    Dim strpagedetail As String = Valuation.intmaskedpagedetails

                    ' When both lists are non-empty they are joined; when only the mandatory list
                    ' is set it is used alone. Otherwise the masked details stay as they are,
                    ' possibly empty.
                    If strpagedetail <> "" And Valuation.strAllowPagesForMandatoryAnnotation <> "" Then
                        strpagedetail = strpagedetail + StringTable.ReadTextAt232Len2() + Valuation.strAllowPagesForMandatoryAnnotation
                    ElseIf strpagedetail = "" And Valuation.strAllowPagesForMandatoryAnnotation <> "" Then
                        strpagedetail = Valuation.strAllowPagesForMandatoryAnnotation
                    End If

                    ' Split does not trim, and names are compared exactly, so "1, 2" gives " 2",
                    ' which does not match a box named "2". An empty list splits into one empty
                    ' entry, so every pending box is collected unless its Name is empty.
                    Dim para = strpagedetail.Split(","c)
                    Dim dtValue As New DataTable(StringTable.ReadTextAt11910Len20())
                    Dim dtvaluePictureBox As New DataTable(StringTable.ReadTextAt11910Len20())
                    Dim dc = New DataColumn()
                    dc.ColumnName = StringTable.ReadTextAt29056Len24()
                    dtValue.Columns.Add(dc)
                    Dim intcount As Integer = 0
                    For Each objPicturebox As PictureBox In DirectCast(screen, FrmValuationScreen)._pendingItems

                        Dim blnIsAllow As Boolean = False
                        For Each str As String In para

                            If objPicturebox.Name = str Then
                                blnIsAllow = True

                            End If
                        Next
                        If blnIsAllow = False Then

                            Dim Dnewrow = dtValue.NewRow()
                            Dnewrow(StringTable.ReadTextAt29056Len24()) = objPicturebox.Name
                            dtValue.Rows.Add(Dnewrow)
                        End If
                        intcount = intcount + 1
                    Next
                    dtvaluePictureBox = DirectCast(screen, FrmValuationScreen).AnnotationControl.GetPictureBoxID()

                    ' The result is converted to text; any non-empty text counts as a list of
                    ' pages that still need annotation.
                    Dim strResult As Object = DirectCast(screen, FrmValuationScreen).CheckAnnotationInBlanksOnSecPage(dtValue, dtvaluePictureBox).ToString()

                    If strResult <> "" Then
                        MessageBox.Show(StringTable.ReadTextAt25470Len92() & strResult, StringTable.ReadTextAt25814Len18(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnFlag = False
                    End If

                End If
            Catch ex As Exception
                ' Any exception fails validation, so the caller treats an error the same as
                ' missing annotations.
                blnFlag = False
                DirectCast(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid + StringTable.ReadTextAt83420Len68() + ex.Message)
            End Try
            Return blnFlag
        End Function
    End Class

End Class
