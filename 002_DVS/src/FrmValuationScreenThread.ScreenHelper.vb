' Helper routines for the valuation screen form. Each takes the form as an untyped owner and casts
' it to reach its fields. They check a typed mark against character rules and a ceiling, and build
' folder and file paths under the application base directory. Several run stored procedures
' through the form's one shared command, adapter and connection; each clears the parameters first
' and closes the connection in a Finally when it is still open. Two download routines copy a
' binary column from the reader into a local file and skip the database when that file already
' exists. The rest rebuild the unmarked-question table, set a flag across matching mark rows, and
' place page images into grid panels on the UI thread.
Imports System.IO
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits Form

    Partial Friend Class ScreenHelper
        ''' <summary>
        ''' Checks the mark box one character at a time. On the first broken rule it shows a message
        ''' naming the field, empties the box, puts focus back on it and returns. Any exception is
        ''' caught and only logged, such as a missing Tag or AccessibleDescription, or a failed
        ''' number conversion, and the user sees nothing.
        ''' </summary>
        Friend Shared Sub ValidateMarkTextBox(owner As Object, markTextBox As TextBox)

            Try
                ' Two particular entries skip every check: one compared in upper case and one in
                ' lower case. VB's Or evaluates both comparisons every time.
                If UCase(markTextBox.Text) = CStr(StringTable.ReadTextAt810Len4()) Or LCase(markTextBox.Text) = CStr(StringTable.ReadTextAt288Len4()) Then
                    Exit Sub
                End If

                Dim tagText As String = markTextBox.Tag.ToString
                Dim tagPrefix As String
                If tagText.Length > 1 Then
                    tagPrefix = tagText.Substring(0, 2)
                ElseIf tagText.Length < 2 Then
                    tagPrefix = tagText
                End If

                ' The field name shown in every message comes from AccessibleDescription, not from
                ' the control's Name, because Name carries the maximum mark that is used further
                ' down.
                Dim fieldName As String = markTextBox.AccessibleDescription.ToString

                ' Every rule in the loop is tested at each position. An empty text skips the loop
                ' entirely and goes straight to the whole-text checks.
                For index As Integer = 0 To (markTextBox.Text.Length - 1)
                    ' When the valuation's fraction setting equals a given flag, one particular
                    ' character is rejected wherever it appears.
                    If Valuation.strisMarksInFraction = CStr(StringTable.ReadTextAt10Len2()) Then
                        If markTextBox.Text(index) = CStr(StringTable.ReadTextAt82Len2()) Then
                            MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                            markTextBox.Text = ""
                            markTextBox.Focus()
                            Exit Sub
                        End If
                    End If

                    ' A character passes if IsNumeric accepts it and its code is below 63. Space
                    ' (32) and period (46) are let through even though they fail that test. For
                    ' example, '7' (code 55) passes, 'a' (code 97) is rejected, and '.' passes by
                    ' the exception.
                    If Not IsNumeric(markTextBox.Text(index)) Or Asc(markTextBox.Text(index)) >= 63 Then
                        If Asc(markTextBox.Text(index)) = 32 Or Asc(markTextBox.Text(index)) = 46 Then
                        Else
                            MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                            markTextBox.Text = ""
                            markTextBox.Focus()
                            Exit Sub
                        End If
                    End If

                    ' This rule needs a following character, so it never looks at the last
                    ' position. It rejects one character at any non-final position, and a doubled
                    ' occurrence of another. Together with the first/last check below, the first
                    ' character is rejected at every position.
                    If index + 1 < markTextBox.Text.Length Then
                        If (markTextBox.Text(index) = CStr(StringTable.ReadTextAt8Len2())) Or (markTextBox.Text(index) = CStr(StringTable.ReadTextAt82Len2()) And markTextBox.Text(index + 1) = CStr(StringTable.ReadTextAt82Len2())) Then
                            MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                            markTextBox.Text = ""
                            markTextBox.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Six particular characters are rejected wherever they occur.
                    If markTextBox.Text(index) = CStr(StringTable.ReadTextAt1436Len2()) Or markTextBox.Text(index) = CStr(StringTable.ReadTextAt23608Len2()) Or markTextBox.Text(index) = CStr(StringTable.ReadTextAt23592Len2()) Or markTextBox.Text(index) = CStr(StringTable.ReadTextAt156Len2()) Or markTextBox.Text(index) = CStr(StringTable.ReadTextAt23406Len2()) Or markTextBox.Text(index) = CStr(StringTable.ReadTextAt77026Len2()) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                        markTextBox.Text = ""
                        markTextBox.Focus()
                        Exit Sub
                    End If
                    ' This check does not depend on index, so it stops the method on the first
                    ' pass if the first or last character is the forbidden one.
                    If markTextBox.Text(0) = CStr(StringTable.ReadTextAt8Len2()) Or markTextBox.Text.Substring(markTextBox.Text.Length - 1, 1) = CStr(StringTable.ReadTextAt8Len2()) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                        markTextBox.Text = ""
                        markTextBox.Focus()
                        Exit Sub
                    End If
                Next

                ' Text built only from allowed characters can still fail as a whole number here.
                ' Blank text is not rejected by this test.
                If markTextBox.Text.Trim <> "" AndAlso Not IsNumeric(markTextBox.Text.Trim) Then
                    MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len20()), CStr(StringTable.ReadTextAt25814Len18()))
                    markTextBox.Text = ""
                    markTextBox.Focus()
                    Exit Sub
                End If

                ' The ceiling is read from the control's Name, parsed as a number. For example,
                ' Name "10" rejects "10.5" and accepts "10". Blank text makes CDbl throw, so the
                ' handler below only logs it and leaves the box as it is. This message uses its
                ' own longer suffix.
                If CDbl(markTextBox.Text.Trim) > CDbl(markTextBox.Name.Trim) Then
                    MessageBox.Show(CStr(StringTable.ReadTextAt64044Len46()) + fieldName.Trim + CStr(StringTable.ReadTextAt9540Len104()), CStr(StringTable.ReadTextAt25814Len18()))
                    markTextBox.Text = ""
                    markTextBox.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ' Failures go only to the form's logger, prefixed with the login's author id.
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt20410Len40()) + ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the base directory plus a folder suffix chosen by _maskMode: 0 and 1 each add
        ''' their own suffix, and any other value returns the bare base directory.
        ''' </summary>
        Friend Shared Function GetLogFilePath(owner As Object) As Object
            Dim folderPath As String
            folderPath = System.AppDomain.CurrentDomain.BaseDirectory

            If CType(owner, FrmValuationScreenThread)._maskMode = 0 Then
                folderPath += CStr(StringTable.ReadTextAt45394Len34())
            ElseIf CType(owner, FrmValuationScreenThread)._maskMode = 1 Then
                folderPath += CStr(StringTable.ReadTextAt44636Len34())
            End If

            Return folderPath
        End Function

        ''' <summary>
        ''' Runs a stored procedure on the writer connection with strasid as its only parameter and
        ''' stores the scalar result in PageCount. The adapter's SelectCommand is pointed at the
        ''' command, but the command is executed directly.
        ''' </summary>
        Friend Shared Sub LoadQuestionCount(owner As Object)
            Try
                CType(owner, FrmValuationScreenThread).Database.OpenWriterConnection()
                ' The command object is shared by every database helper here, so parameters left
                ' over from the previous call must be cleared before new ones are added.
                CType(owner, FrmValuationScreenThread)._command.Parameters.Clear()
                ' The timeout is 300 seconds, and every procedure call in these helpers sets the
                ' same value.
                CType(owner, FrmValuationScreenThread)._command.CommandTimeout = 300
                CType(owner, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                CType(owner, FrmValuationScreenThread)._command.CommandText = CStr(StringTable.ReadTextAt72636Len72())
                CType(owner, FrmValuationScreenThread)._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), CType(owner, FrmValuationScreenThread).strasid)
                CType(owner, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(owner, FrmValuationScreenThread)._command
                ' The connection is attached after the command is set up and just before
                ' execution. It takes whatever connection object Database holds at that moment.
                CType(owner, FrmValuationScreenThread)._command.Connection = CType(owner, FrmValuationScreenThread).Database.sqlcon
                CType(owner, FrmValuationScreenThread).PageCount = CType(owner, FrmValuationScreenThread)._command.ExecuteScalar
            Catch ex As Exception
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt71240Len44()) + ex.Message)
            Finally
                ' Closing in Finally releases the connection whether the call succeeded or its
                ' error was logged.
                If CType(owner, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(owner, FrmValuationScreenThread).Database.CloseConnection()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Makes sure the answer file for strQPID exists locally and returns its path, which is
        ''' also kept in AnswerFile. The path is the base directory plus a folder, a separator,
        ''' strQPID and an extension. The database is used only when the file is missing and the
        ''' login is online. Otherwise the computed path is returned without checking that it
        ''' exists. An outer failure is logged, and the function then returns Nothing.
        ''' </summary>
        Friend Shared Function DownloadQuestionFileFromDatabase(owner As Object) As Object
            Try
                ' _courseFolder is rebuilt from the base directory on every call, so repeated
                ' calls never add the suffix twice.
                CType(owner, FrmValuationScreenThread)._courseFolder = System.AppDomain.CurrentDomain.BaseDirectory
                CType(owner, FrmValuationScreenThread)._courseFolder = CType(owner, FrmValuationScreenThread)._courseFolder + CStr(StringTable.ReadTextAt79086Len6())
                If (Not File.Exists(CType(owner, FrmValuationScreenThread)._courseFolder + CStr(StringTable.ReadTextAt5074Len2()) + CType(owner, FrmValuationScreenThread).strQPID + CStr(StringTable.ReadTextAt79560Len8()))) And Frmlogin.isOffline = False Then

                    CType(owner, FrmValuationScreenThread).Database.OpenConnection()

                    CType(owner, FrmValuationScreenThread)._command.Parameters.Clear()
                    CType(owner, FrmValuationScreenThread)._command.CommandTimeout = 300
                    CType(owner, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                    CType(owner, FrmValuationScreenThread)._command.CommandText = CStr(StringTable.ReadTextAt78812Len62())
                    CType(owner, FrmValuationScreenThread)._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt85808Len10()), CType(owner, FrmValuationScreenThread).strQPID)
                    CType(owner, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(owner, FrmValuationScreenThread)._command
                    CType(owner, FrmValuationScreenThread)._command.Connection = CType(owner, FrmValuationScreenThread).Database.sqlcon
                    CType(owner, FrmValuationScreenThread).Reader = CType(owner, FrmValuationScreenThread)._command.ExecuteReader

                    ' Cleared before reading, so a query that returns no rows makes the method
                    ' return Nothing rather than a stale path.
                    CType(owner, FrmValuationScreenThread).AnswerFile = Nothing
                    ' Each returned row writes its column 0 to the same path.
                    While CType(owner, FrmValuationScreenThread).Reader.Read

                        CType(owner, FrmValuationScreenThread).AnswerFile = CType(owner, FrmValuationScreenThread)._courseFolder + CStr(StringTable.ReadTextAt5074Len2()) + CType(owner, FrmValuationScreenThread).strQPID + CStr(StringTable.ReadTextAt79560Len8())
                        ' OpenOrCreate opens the file for writing whether or not it exists.
                        ' Closing the BinaryWriter also closes this stream.
                        CType(owner, FrmValuationScreenThread).OutputStream = New FileStream(CType(owner, FrmValuationScreenThread).AnswerFile, FileMode.OpenOrCreate, FileAccess.Write)
                        CType(owner, FrmValuationScreenThread).Writer = New BinaryWriter(CType(owner, FrmValuationScreenThread).OutputStream)

                        Dim bytesRead As Long = 0
                        Dim readOffset As Long = 0
                        Dim chunkSize As Integer
                        Dim buffer() As Byte
                        Try
                            ' Calling GetBytes with a null buffer returns the full length of
                            ' column 0, and that length becomes the chunk size. For a 5000-byte
                            ' value, the first read returns 5000 and the loop writes it. The next
                            ' read at offset 5000 returns 0, which ends the loop, and the final
                            ' write adds 0 bytes.
                            chunkSize = CType(owner, FrmValuationScreenThread).Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                            ' For a zero-length value the array is empty (upper bound -1). The
                            ' loop is skipped because chunkSize is 0, and an empty file results.
                            buffer = New [Byte](chunkSize - 1) {}
                            bytesRead = CType(owner, FrmValuationScreenThread).Reader.GetBytes(0, readOffset, buffer, 0, chunkSize)
                            ' The loop goes on while a full chunk comes back. A short read ends
                            ' it, and its bytes are written by the write after the loop.
                            While (bytesRead = chunkSize AndAlso chunkSize > 0)

                                CType(owner, FrmValuationScreenThread).Writer.Write(buffer)
                                CType(owner, FrmValuationScreenThread).Writer.Flush()

                                readOffset = readOffset + chunkSize
                                bytesRead = CType(owner, FrmValuationScreenThread).Reader.GetBytes(0, readOffset, buffer, 0, chunkSize)
                            End While
                            ' Only the first bytesRead bytes are written, so leftovers from an
                            ' earlier full chunk in the buffer are not copied.
                            CType(owner, FrmValuationScreenThread).Writer.Write(buffer, 0, CInt(bytesRead))
                            CType(owner, FrmValuationScreenThread).Writer.Flush()
                            CType(owner, FrmValuationScreenThread).Writer.Close()

                        Catch ex As Exception
                            ' On a copy error the partial file is deleted and AnswerFile is reset
                            ' to Nothing. Exit While then leaves the row loop, so the method
                            ' returns Nothing after closing the reader and the connection.
                            CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt66220Len34()) + ex.Message)
                            CType(owner, FrmValuationScreenThread).Writer.Close()
                            File.Delete(CType(owner, FrmValuationScreenThread).AnswerFile)
                            CType(owner, FrmValuationScreenThread).AnswerFile = Nothing
                            Exit While
                        End Try
                    End While
                    ' The reader is closed before the connection it reads from.
                    CType(owner, FrmValuationScreenThread).Reader.Close()
                    CType(owner, FrmValuationScreenThread).Database.CloseConnection()
                Else
                    ' Reached when the file is already present or the login is offline. The same
                    ' path is computed, without checking that the file exists.
                    CType(owner, FrmValuationScreenThread).AnswerFile = CType(owner, FrmValuationScreenThread)._courseFolder + CStr(StringTable.ReadTextAt5074Len2()) + CType(owner, FrmValuationScreenThread).strQPID + CStr(StringTable.ReadTextAt79560Len8())
                End If
                ' The Return sits inside the Try, and the Finally below still runs before control
                ' leaves.
                Return CType(owner, FrmValuationScreenThread).AnswerFile
            Catch ex As Exception
                ' This outer handler logs with a different suffix from the copy handler, and the
                ' function then ends with no value, so it returns Nothing.
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt66220Len36()) + ex.Message)
            Finally
                If CType(owner, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(owner, FrmValuationScreenThread).Database.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Builds a path with no file access: the question folder, a separator, strcourseid,
        ''' another separator, fileName and an extension. For example, folder "Q", course "C1" and
        ''' fileName "F" give "Q", separator, "C1", separator, "F" and the extension.
        ''' </summary>
        Friend Shared Function BuildQuestionFilePath(owner As Object, fileName As String) As Object
            Dim folderPath As String
            folderPath = CType(owner, FrmValuationScreenThread).getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + CType(owner, FrmValuationScreenThread).strcourseid
            Dim filePath As String
            filePath = folderPath + CStr(StringTable.ReadTextAt5074Len2()) + fileName + CStr(StringTable.ReadTextAt5680Len8())
            Return filePath
        End Function

        ''' <summary>
        ''' Works like the answer-file download, with three differences. The path is the question
        ''' folder plus fileName, with no course folder. Offline status is not checked. A copy error
        ''' is rethrown, so the outer handler logs it and Nothing is returned instead of the path.
        ''' </summary>
        Friend Shared Function DownloadQuestionFile(owner As Object, fileName As String) As Object
            Try
                ' GraphPath is set before the existence check, so a file that is already there is
                ' returned without any database call.
                CType(owner, FrmValuationScreenThread).GraphPath = CType(owner, FrmValuationScreenThread).getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + fileName + StringTable.ReadTextAt5680Len8()
                If (Not File.Exists(CType(owner, FrmValuationScreenThread).GraphPath)) Then
                    CType(owner, FrmValuationScreenThread).Database.OpenConnection()

                    CType(owner, FrmValuationScreenThread)._command.Parameters.Clear()
                    CType(owner, FrmValuationScreenThread)._command.CommandTimeout = 300
                    CType(owner, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                    CType(owner, FrmValuationScreenThread)._command.CommandText = CStr(StringTable.ReadTextAt22932Len70())
                    CType(owner, FrmValuationScreenThread)._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt21012Len16()), fileName)
                    CType(owner, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(owner, FrmValuationScreenThread)._command
                    CType(owner, FrmValuationScreenThread)._command.Connection = CType(owner, FrmValuationScreenThread).Database.sqlcon
                    CType(owner, FrmValuationScreenThread).Reader = CType(owner, FrmValuationScreenThread)._command.ExecuteReader

                    While CType(owner, FrmValuationScreenThread).Reader.Read
                        CType(owner, FrmValuationScreenThread).OutputStream = New FileStream(CType(owner, FrmValuationScreenThread).GraphPath, FileMode.OpenOrCreate, FileAccess.Write)
                        CType(owner, FrmValuationScreenThread).Writer = New BinaryWriter(CType(owner, FrmValuationScreenThread).OutputStream)
                        Try
                        Dim bytesRead As Long = 0
                        Dim readOffset As Long = 0
                        Dim chunkSize As Integer
                        Dim buffer() As Byte
                        ' This uses the same whole-value chunking as the answer-file download:
                        ' GetBytes with a null buffer gives the length, and a zero-length value
                        ' produces an empty file.
                        chunkSize = CType(owner, FrmValuationScreenThread).Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                        buffer = New [Byte](chunkSize - 1) {}
                        bytesRead = CType(owner, FrmValuationScreenThread).Reader.GetBytes(0, readOffset, buffer, 0, chunkSize)
                        While (bytesRead = chunkSize AndAlso chunkSize > 0)

                            CType(owner, FrmValuationScreenThread).Writer.Write(buffer)
                            CType(owner, FrmValuationScreenThread).Writer.Flush()

                            readOffset = readOffset + chunkSize
                            bytesRead = CType(owner, FrmValuationScreenThread).Reader.GetBytes(0, readOffset, buffer, 0, chunkSize)
                        End While
                        CType(owner, FrmValuationScreenThread).Writer.Write(buffer, 0, CInt(bytesRead))
                        CType(owner, FrmValuationScreenThread).Writer.Flush()
                        CType(owner, FrmValuationScreenThread).Writer.Close()
                        Catch ex As Exception
                            ' The writer is closed before the delete so the file is no longer held
                            ' open. The rethrow sends control to the outer Catch, which skips the
                            ' reader Close below; the Finally still closes the connection.
                            CType(owner, FrmValuationScreenThread).Writer.Close()
                            File.Delete(CType(owner, FrmValuationScreenThread).GraphPath)
                            Throw
                        End Try
                    End While
                    CType(owner, FrmValuationScreenThread).Reader.Close()

                End If
                Return CType(owner, FrmValuationScreenThread).GraphPath
            Catch ex As Exception
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt74986Len42()) + ex.Message)
            Finally
                If CType(owner, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(owner, FrmValuationScreenThread).Database.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Returns the application base directory with a fixed data-folder suffix appended.
        ''' </summary>
        Friend Shared Function GetDataFolderPath(owner As Object) As Object
            Dim folderPath As String
            folderPath = System.AppDomain.CurrentDomain.BaseDirectory
            folderPath += CStr(StringTable.ReadTextAt10718Len28())
            Return folderPath
        End Function

        ''' <summary>
        ''' Returns the application base directory with a fixed backup-folder suffix appended.
        ''' </summary>
        Friend Shared Function GetBackupFolderPath(owner As Object) As Object
            Dim folderPath As String
            folderPath = System.AppDomain.CurrentDomain.BaseDirectory
            folderPath += CStr(StringTable.ReadTextAt20476Len12())
            Return folderPath
        End Function

        ''' <summary>
        ''' Runs a stored procedure with strQPID, courseId and stageId and returns its scalar result
        ''' as a String. The initial value is always overwritten. No row gives Nothing, and a DBNull
        ''' result fails the String conversion, which is logged before the function returns Nothing.
        ''' </summary>
        Friend Shared Function LookupValueByIds(owner As Object, courseId As String, stageId As String) As Object
            Try
                CType(owner, FrmValuationScreenThread).Database.OpenConnection()

                CType(owner, FrmValuationScreenThread)._command.Parameters.Clear()
                CType(owner, FrmValuationScreenThread)._command.CommandTimeout = 300
                CType(owner, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                CType(owner, FrmValuationScreenThread)._command.CommandText = CStr(StringTable.ReadTextAt8888Len52())
                CType(owner, FrmValuationScreenThread)._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt85808Len10()), CType(owner, FrmValuationScreenThread).strQPID)
                CType(owner, FrmValuationScreenThread)._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt79906Len22()), courseId)
                CType(owner, FrmValuationScreenThread)._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), stageId)
                CType(owner, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(owner, FrmValuationScreenThread)._command
                CType(owner, FrmValuationScreenThread)._command.Connection = CType(owner, FrmValuationScreenThread).Database.sqlcon
                Dim result As String = CStr(StringTable.ReadTextAt2000Len2())
                result = CType(owner, FrmValuationScreenThread)._command.ExecuteScalar
                ' The connection is closed on the success path here; the Finally only closes it
                ' again if it is still open.
                CType(owner, FrmValuationScreenThread).Database.CloseConnection()
                Return result
            Catch ex As Exception
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt75656Len24()) + ex.Message)
            Finally
                If CType(owner, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(owner, FrmValuationScreenThread).Database.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Searches ImportedTable with a filter built by joining a prefix, stepId and a suffix as
        ''' text. It returns the trimmed fourth column (index 3) of the first match and records in
        ''' _isStepFound whether a match was found. If the table is Nothing or has no rows,
        ''' _isStepFound keeps its old value and the default text is returned.
        ''' </summary>
        Friend Shared Function LookupItemValue(owner As Object, stepId As String) As Object
            Dim itemValue As String
            Try
                itemValue = CStr(StringTable.ReadTextAt1512Len2())
                If CType(owner, FrmValuationScreenThread).ImportedTable IsNot Nothing Then
                    If CType(owner, FrmValuationScreenThread).ImportedTable.Rows.Count > 0 Then
                        Dim foundRows As DataRow()
                        foundRows = CType(owner, FrmValuationScreenThread).ImportedTable.Select(CStr(StringTable.ReadTextAt41408Len10()) + stepId + CStr(StringTable.ReadTextAt784Len2()))
                        If foundRows.Length > 0 Then
                            CType(owner, FrmValuationScreenThread)._isStepFound = True
                            itemValue = foundRows(0).ItemArray(3).ToString.Trim
                        Else
                            CType(owner, FrmValuationScreenThread)._isStepFound = False
                        End If

                    End If
                End If
                Return itemValue
            Catch ex As Exception
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt75332Len42()) + ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Refreshes the tool strip for item and logs any failure. SetMode then runs whether or not
        ''' the refresh succeeded.
        ''' </summary>
        Friend Shared Sub LoadToolStrip(owner As Object, item As Object)
            Try
                CType(owner, FrmValuationScreenThread).RefreshToolStrip(item)
            Catch ex As Exception
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt74584Len16()) + ex.Message)
            End Try

            CType(owner, FrmValuationScreenThread).SetMode(CStr(StringTable.ReadTextAt10Len2()))

        End Sub

        ''' <summary>
        ''' Shows the status dialog modally with the valuation table, marks, feedback text,
        ''' last-update value and ids. After the dialog closes, it reads the dialog's server-update
        ''' result. On success while online, it returns to the parent page and opens the end
        ''' summary. Otherwise it warns the user and restarts the valuation timer so marking can
        ''' continue. There is no Try, so errors go to the caller.
        ''' </summary>
        Friend Shared Sub ShowStatusAndOpenSummary(owner As Object)
            Dim statusForm As FrmStatusIndication

            ' grandfilteredmarks is not read through owner, unlike the other arguments.
            statusForm = New FrmStatusIndication(CType(owner, FrmValuationScreenThread)._dataTableValuation, CType(owner, FrmValuationScreenThread).strasid, grandfilteredmarks, CType(owner, FrmValuationScreenThread).TxtFeedback.Text.Trim(), CType(owner, FrmValuationScreenThread).LastUpdated, CType(owner, FrmValuationScreenThread).strcourseid, CType(owner, FrmValuationScreenThread).QuestionId, CType(owner, FrmValuationScreenThread).strTemplateID)
            statusForm.ShowDialog()

            ' Both sides of this And are evaluated. Offline logins always take the warning branch.
            If statusForm.strserverupdation = CStr(StringTable.ReadTextAt1378Len2()) And Frmlogin.isOffline = False Then
                My.Forms.FrmDVSParentPage.BtnAllocation.Enabled = True
                My.Forms.FrmDVSParentPage.BtnProfile.Enabled = True
                My.Forms.FrmDVSParentPage.BtnStartValuation.Enabled = True
                My.Forms.FrmDVSParentPage.BtnSummary.Enabled = True
                My.Forms.FrmDVSParentPage.PBHome.Enabled = True
                My.Forms.FrmDVSParentPage.Show()
                ' The form is hidden, not closed, so its state stays alive behind the parent page.
                CType(owner, Control).Hide()
                Dim endSummaryForm As FrmEndSummary
                endSummaryForm = New FrmEndSummary(CType(owner, FrmValuationScreenThread).strcoursename, CType(owner, FrmValuationScreenThread).strasid, CType(owner, FrmValuationScreenThread).strcourseid, CType(owner, FrmValuationScreenThread)._dataTableValuation, grandfilteredmarks, CType(owner, FrmValuationScreenThread).QuestionId, CType(owner, FrmValuationScreenThread).strQPID, CType(owner, FrmValuationScreenThread).strTemplateID, CType(owner, FrmValuationScreenThread).lblMaxmark.Text)
                ' The summary is set as an MDI child of the parent page and also added to the
                ' parent's PBfrm controls, then shown maximized.
                endSummaryForm.MdiParent = My.Forms.FrmDVSParentPage
                endSummaryForm.WindowState = FormWindowState.Maximized
                My.Forms.FrmDVSParentPage.PBfrm.Controls.Add(endSummaryForm)
                endSummaryForm.Show()
            Else
                MessageBox.Show(CStr(StringTable.ReadTextAt64090Len34()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CType(owner, FrmValuationScreenThread).TValuationtime.Enabled = True
            End If
            ' The dialog is disposed on both branches, after its result has been read.
            statusForm.Dispose()
        End Sub

        ''' <summary>
        ''' Rebuilds _questionMarksTable with one row for each imported row whose id matches no row
        ''' in the marks table of _dataSet. It loops over copies of both tables. The comparison is a
        ''' full nested loop: 40 imported rows against 30 mark rows means 1200 comparisons.
        ''' </summary>
        Friend Shared Sub SyncMarkTable(owner As Object)
            Dim importedCopy As New DataTable
            Dim marksCopy As New DataTable
            importedCopy = CType(owner, FrmValuationScreenThread).ImportedTable.Copy()
            marksCopy = CType(owner, FrmValuationScreenThread)._dataSet.Tables(CStr(StringTable.ReadBlobText_14238_30())).Copy()
            Dim newRow As DataRow
            ' Clear removes the rows but keeps the columns, so on later calls the column check
            ' below finds them and does not add them again.
            If CType(owner, FrmValuationScreenThread)._questionMarksTable.Rows.Count > 0 Then
                CType(owner, FrmValuationScreenThread)._questionMarksTable.Clear()
            End If
            ' The presence of the second column is taken to mean that all three columns exist. The
            ' three are added together, and all get the type named by the same text.
            If Not CType(owner, FrmValuationScreenThread)._questionMarksTable.Columns.Contains(CStr(StringTable.ReadBlobText_9950_22())) Then
                CType(owner, FrmValuationScreenThread)._questionMarksTable.Columns.Add(CStr(StringTable.ReadTextAt8464Len6()), Type.GetType(CStr(StringTable.ReadTextAt20064Len26())))
                CType(owner, FrmValuationScreenThread)._questionMarksTable.Columns.Add(CStr(StringTable.ReadBlobText_9950_22()), Type.GetType(CStr(StringTable.ReadTextAt20064Len26())))
                CType(owner, FrmValuationScreenThread)._questionMarksTable.Columns.Add(CStr(StringTable.ReadBlobText_5244_14()), Type.GetType(CStr(StringTable.ReadTextAt20064Len26())))
            End If

            For Each importedRow As DataRow In importedCopy.Rows
                Dim isMarked As Boolean = False
                ' The inner loop does not stop at the first match. isMarked can only change from
                ' False to True.
                For Each markRow As DataRow In marksCopy.Rows
                    If importedRow(CStr(StringTable.ReadTextAt43668Len22())).ToString = markRow(CStr(StringTable.ReadBlobText_12782_20())).ToString Then
                        isMarked = True
                    End If
                Next

                If isMarked = False Then
                    newRow = CType(owner, FrmValuationScreenThread)._questionMarksTable.NewRow
                    ' Looks up the step table by the imported id. When a step row exists, its
                    ' eighth column (index 7) supplies the first value; otherwise the imported
                    ' row's own value of that column is copied.
                    Dim stepRows() As DataRow = CType(owner, FrmValuationScreenThread)._dataSet.Tables(CStr(StringTable.ReadTextAt22224Len30())).Select(CStr(StringTable.ReadTextAt23318Len10()) + importedRow(CStr(StringTable.ReadTextAt43668Len22())).ToString + CStr(StringTable.ReadTextAt784Len2()))
                    If stepRows.Length > 0 Then
                        newRow(CStr(StringTable.ReadTextAt8464Len6())) = stepRows(0).ItemArray(7).ToString.Trim
                    Else
                        newRow(CStr(StringTable.ReadTextAt8464Len6())) = importedRow(CStr(StringTable.ReadTextAt8464Len6()))
                    End If
                    newRow(CStr(StringTable.ReadBlobText_9950_22())) = importedRow(CStr(StringTable.ReadTextAt43668Len22()))
                    newRow(CStr(StringTable.ReadBlobText_5244_14())) = importedRow(CStr(StringTable.ReadTextAt47152Len24()))
                    CType(owner, FrmValuationScreenThread)._questionMarksTable.Rows.Add(newRow)
                End If

            Next
        End Sub

        ''' <summary>
        ''' For each row matching a fixed filter, it selects the rows that share that row's key with
        ''' an extra condition, sets one field on each to a flag, and calls RecursiveMarksUpdation
        ''' after the last of them. For example, with 3 target rows, remaining goes 3, 2, 1, 0 and
        ''' the call happens after the third. A source row with no targets triggers no call.
        ''' </summary>
        Friend Shared Sub ApplyFieldToRows(owner As Object, marksTable As DataTable)
            Dim remaining As Integer = 0
            Dim sourceRows = marksTable.Select(CStr(StringTable.DecodeText80654Len74()))
            For Each sourceRow As DataRow In sourceRows
                ' The count comes from a separate Select with the same filter as the one below, so
                ' it matches the number of rows the loop will visit.
                remaining = marksTable.Select(CStr(StringTable.DecodeText78704Len24()) + sourceRow(CStr(StringTable.ReadTextAt18184Len20())).ToString.Trim + CStr(StringTable.DecodeText77626Len52())).Count
                Dim targetRow As DataRow
                Dim targetRows = marksTable.Select(CStr(StringTable.DecodeText78704Len24()) + sourceRow(CStr(StringTable.ReadTextAt18184Len20())).ToString.Trim + CStr(StringTable.DecodeText77626Len52()))
                For Each targetRow In targetRows
                    targetRow.SetField(CStr(StringTable.ReadTextAt76674Len30()), CStr(StringTable.ReadTextAt10Len2()))
                    remaining = remaining - 1
                    If remaining = 0 Then
                        CType(owner, FrmValuationScreenThread).RecursiveMarksUpdation(marksTable)

                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Empties the system clipboard. Windows Forms clipboard access needs an STA thread.
        ''' </summary>
        Friend Shared Sub ClearClipboard(owner As Object)
            My.Computer.Clipboard.Clear()
        End Sub

        ''' <summary>
        ''' Shows page pageIndex (0-based) of GraphDetailsTable as a picture box with its number and
        ''' a separator line under it, as FrmValuationScreen.LoadImages does for all pages at once.
        ''' The page loader calls this from its worker thread, so the work is handed to the UI
        ''' thread. Indexes 0-35 go to the left and 36-74 to the right column on PBPage, 75-109 and
        ''' 110-149 to the two grids on PBPage2 (ShowCurrentPage shows indexes up to 74 on the first
        ''' tab); later pages are kept for annotation but not placed. Each placed page's start is
        ''' kept in _pageList for the page buttons.
        ''' </summary>
        Friend Shared Sub LoadAllPages(owner As Object, pageIndex As Object)
            Dim form As FrmValuationScreenThread = CType(owner, FrmValuationScreenThread)
            ' Invoke is synchronous: the calling thread waits until the page is placed. The
            ' re-entered call receives the same arguments and finds InvokeRequired False.
            If form.InvokeRequired Then
                form.Invoke(New Action(Of Object, Object)(AddressOf LoadAllPages), owner, pageIndex)
                Exit Sub
            End If
            Try
                Dim index As Integer = CInt(pageIndex)
                Dim page As New PictureBox()
                Dim caption As New Label()
                Dim separator As New Panel()
                ' Every page gets its own set of click, paint, mouse and hover handlers. They are
                ' attached before the page is placed, so the page responds as soon as it appears.
                AddHandler page.Click, AddressOf form.FocusPage
                AddHandler page.DoubleClick, AddressOf form.PopulateQuestionList
                AddHandler page.Paint, AddressOf form.OnPagePaint
                AddHandler page.MouseDown, AddressOf form.OnPageMouseDown
                AddHandler page.MouseUp, AddressOf form.OnPageMouseUp
                AddHandler page.MouseMove, AddressOf form.OnPageMouseMove
                AddHandler page.MouseHover, AddressOf form.ApplyAnnotationCursor
                AddHandler page.MouseLeave, AddressOf form.OnPageMouseLeave
                ' The stream stays open, because GDI+ reads from it for as long as the image lives.
                page.Image = Image.FromStream(New MemoryStream(CType(form.GraphDetailsTable.Rows(index)(CStr(StringTable.ReadTextAt72380Len18())), Byte())))
                ' Each side gets 12 pixels, and CenterImage leaves 6 on every edge. For example,
                ' an 800 by 1100 image gives an 812 by 1112 box.
                page.Width = page.Image.Width + 12
                page.Height = page.Image.Height + 12
                page.SizeMode = PictureBoxSizeMode.CenterImage
                ' The page handlers and the masked-page lookups read the 1-based number from Name.
                page.Name = CStr(index + 1)
                caption.AutoSize = True
                caption.Text = page.Name
                ' A 5-pixel white strip as wide as the page separates it from the next page.
                separator.Height = 5
                separator.Width = page.Width
                separator.BorderStyle = BorderStyle.FixedSingle
                separator.BackColor = Color.White
                page.Anchor = AnchorStyles.None
                caption.Anchor = AnchorStyles.None
                separator.Anchor = AnchorStyles.None
                ' The page joins _pendingItems before the range check, so it is kept even when it
                ' is not placed.
                form._pendingItems.Add(page)
                ' When signature masking is on, one row per page is added to each export table.
                ' Table B gets the 1-based page number, the name, a fixed text and the current
                ' Valuation point. Table A gets the same number and name with 1,1 as the point.
                ' _exportRowA and _exportRowB are form fields, so after each call they hold the
                ' last page's rows.
                If UCase(Valuation.strisSignatureMasked) = CStr(StringTable.ReadTextAt1378Len2()) Then
                    form._exportRowB = form._exportTableB.NewRow()
                    form._exportRowB(CStr(StringTable.ReadTextAt6284Len10())) = index + 1
                    form._exportRowB(CStr(StringTable.ReadTextAt29056Len24())) = page.Name
                    form._exportRowB(CStr(StringTable.ReadTextAt28428Len26())) = StringTable.ReadTextAt2040Len12()
                    form._exportRowB(CStr(StringTable.ReadTextAt3350Len12())) = Valuation.intPointX
                    form._exportRowB(CStr(StringTable.ReadTextAt3088Len12())) = Valuation.intPointy
                    form._exportTableB.Rows.Add(form._exportRowB)
                    form._exportRowA = form._exportTableA.NewRow()
                    form._exportRowA(CStr(StringTable.ReadTextAt6284Len10())) = index + 1
                    form._exportRowA(CStr(StringTable.ReadTextAt29056Len24())) = page.Name
                    form._exportRowA(CStr(StringTable.ReadTextAt3350Len12())) = 1
                    form._exportRowA(CStr(StringTable.ReadTextAt3088Len12())) = 1
                    form._exportTableA.Rows.Add(form._exportRowA)
                End If
                Dim grid As TableLayoutPanel
                Dim host As Panel = form.PBPage
                Dim above As TableLayoutPanel = Nothing
                ' For example, index 40 goes to RightColumnPanel under LeftColumnPanel on PBPage.
                ' Index 120 goes to _imageGridTwo under _imageGridOne on PBPage2. Index 150 leaves
                ' here.
                If index < 36 Then
                    grid = form.LeftColumnPanel
                ElseIf index < 75 Then
                    grid = form.RightColumnPanel
                    above = form.LeftColumnPanel
                ElseIf index < 110 Then
                    grid = form._imageGridOne
                    host = form.PBPage2
                ElseIf index < 150 Then
                    grid = form._imageGridTwo
                    host = form.PBPage2
                    above = form._imageGridOne
                Else
                    Exit Sub
                End If
                ' The second panel on each tab sits directly under the first one.
                Dim top As Integer = 0
                ' top is read again on every call from the upper panel's current height, so the
                ' lower panel moves down as the upper one grows.
                If above IsNot Nothing Then
                    top = above.Height
                    grid.Location = New Point(0, top)
                End If
                ' The stored point is the lower panel's top plus the grid's height before this
                ' page is added, which is where this page's rows begin.
                form._pageList.Add(New Point(0, top + grid.Height))
                ' The grid is the host's width minus 20, but never narrower than the page plus 20.
                ' With a 600-pixel host and an 812-pixel page, it becomes 832.
                grid.Width = Math.Max(host.Width - 20, page.Width + 20)
                ' The grid grows by the page, caption, separator and 5 more pixels. For example,
                ' 1112 + 23 + 5 + 5 adds 1145.
                grid.Height = grid.Height + page.Height + caption.Height + separator.Height + 5
                ' Three rows per page: picture, number, separator.
                grid.Controls.Add(page, 0, grid.Controls.Count)
                grid.Controls.Add(caption, 0, grid.Controls.Count)
                grid.Controls.Add(separator, 0, grid.Controls.Count)
                host.Controls.Add(grid)
                ' AutoScroll lets the host scroll through grids that grow taller than the visible
                ' area.
                host.AutoScroll = True
            Catch ex As Exception
                ' Errors are only logged with the author id; no message is shown and the page is
                ' left unplaced.
                form._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt1860Len34()) & ex.Message)
            End Try
        End Sub
    End Class

End Class
