' Static helpers that work on a FrmValuationScreen passed in as Object, casting it on every access
' and reading and writing its fields directly. They load a script's marks into the mark text boxes
' and total them, cache the question paper from the database as a file under the application
' folder, decrypt it and point the PDF viewer at it, look up a question's maximum mark online or
' from an encrypted local XML file, and save the answer table as an encrypted file after each mark
' entry. The methods that query the database share the form's _command, _valuation2 connection and
' data adapter. Each one clears the parameters, sets up the command, opens the connection and
' closes it in Finally if it is still open, so two such calls must not overlap. Caught failures
' are logged with the login's author id and the exception message.
Imports EncDecFIles
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports System.Security.Cryptography
Imports System.Object
Imports IEEncryptDecryptLibrary
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.OleDb
Imports App.Resources


Partial Public Class FrmValuationScreen
    Inherits Form

    Partial Friend Class ValuationHelper
        ''' <summary>
        ''' Repaints each pending item by calling the annotation control's paint handler directly,
        ''' with a Graphics taken from the picture box and an empty clip rectangle, instead of
        ''' waiting for Windows to raise Paint.
        ''' </summary>
        Friend Shared Sub RepaintPictureBoxes(ByVal screen As Object)
            Try
                ' Every entry of _pendingItems must be a PictureBox; the first one that is not
                ' makes the cast throw, and the remaining boxes are skipped because the whole loop
                ' is inside one Try.
                For pictureboxindex = 0 To CType(screen, FrmValuationScreen)._pendingItems.Count - 1
                    Dim pic As PictureBox = CType(CType(screen, FrmValuationScreen)._pendingItems(pictureboxindex), PictureBox)
                    CType(screen, FrmValuationScreen).AnnotationControl.pictureBox_Paint(pic, New PaintEventArgs(pic.CreateGraphics, New Rectangle))
                Next
            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt82746Length68() & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Marks load only when the last character of asalId equals the expected action value;
        ''' any other value returns False without touching the database. An empty asalId makes
        ''' Substring throw, and any exception also returns False.
        ''' </summary>
        Friend Shared Function LoadMarkDetails(ByVal screen As Object, ByVal asalId As String) As Boolean
            Try
                ' The last character of asalId selects the branch; asalId is not sent to the
                ' database, which receives strasid instead.
                Dim action = asalId.Substring(Len(asalId) - 1)
                Dim ds As New DataSet
                Dim lAdapter As New SqlDataAdapter
                Dim markcolnumber As Integer = Nothing
                Dim totalMark As Double = 0
                If action.Equals(StringTable.ReadTextAt1752Len2()) Then
                    Dim Mtable As TableLayoutPanel
                    ' The mark table is taken as the second child of PBmarkdetails, so the panel's
                    ' child order must keep that TableLayoutPanel at index 1.
                    Mtable = CType(screen, FrmValuationScreen).PBmarkdetails.Controls(1)
                    CType(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    ' The shared command is reset before reuse: clearing parameters first keeps
                    ' values from an earlier call from being sent along with this one.
                    CType(screen, FrmValuationScreen)._command.Parameters.Clear()
                    CType(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                    CType(screen, FrmValuationScreen)._command.CommandText = StringTable.DecodeStringAt72578Length58()
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt87666Len10(), CType(screen, FrmValuationScreen).strasid)
                    lAdapter.SelectCommand = CType(screen, FrmValuationScreen)._command
                    CType(screen, FrmValuationScreen)._command.Connection = CType(screen, FrmValuationScreen)._valuation2.sqlcon
                    ' The procedure's rows must come back in the same order as the mark text boxes
                    ' appear in the table, because rows are matched to boxes by position only.
                    lAdapter.Fill(ds, StringTable.ReadTextAt2650Len10())
                    ' markcolnumber starts at 0 (Integer Nothing) and only advances on matching
                    ' controls, so the nth matching control receives row n, column 3. If there are
                    ' more matching controls than rows, indexing throws and the method ends with
                    ' False.
                    For k = 0 To Mtable.Controls.Count - 1

                        ' Controls are picked by comparing their runtime type name with a string
                        ' from StringTable, and the match is then cast to TextBox, so the name
                        ' compared must be that of a TextBox type.
                        If Mtable.Controls(k).GetType().Name = StringTable.ReadTextAt4244Len14() Then

                            Dim txtmrk As TextBox = CType(Mtable.Controls(k), TextBox)
                            txtmrk.Text = ds.Tables(0).Rows(markcolnumber)(3).ToString
                            CType(screen, FrmValuationScreen).ToolTip1.SetToolTip(txtmrk, StringTable.DecodeStringAt19290Length22() & ds.Tables(0).Rows(markcolnumber)(3).ToString)
                            Dim mark As Double = 0
                            'getting editing rights if moderator to edit all marks
                            If UCase(Valuation.strEditAllMarksAtModeration = StringTable.ReadTextAt10Len2()) And UCase(Valuation.strroleid) = Valuation.strReviwerlogin Then
                                If UCase(txtmrk.Text) = StringTable.ReadTextAt810Len4() Then
                                    txtmrk.Enabled = True
                                Else
                                    txtmrk.Enabled = False
                                End If

                            End If
                            ' get editing rights for recheking questions at moderation 
                            If UCase(Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2() And Valuation.strEditLevelofRecheckingQuestionMarks.Split(",").Contains(CType(screen, FrmValuationScreen).ValuationKey.Substring(20, 2)) Then
                                Dim drlevelsecAttempted() As DataRow

                                ' A box is enabled only when the attempted-section table has a row
                                ' for this ValuationKey and for the box's Tag. Both values are
                                ' inserted into the filter text as they are.
                                drlevelsecAttempted = CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt8400Len50()).Select(StringTable.ReadTextAt78102Len16() & CType(screen, FrmValuationScreen).ValuationKey & StringTable.ReadTextAt89080Len22() & txtmrk.Tag & StringTable.ReadTextAt784Len2())
                                If drlevelsecAttempted.Length > 0 Then
                                    txtmrk.Enabled = True
                                Else
                                    txtmrk.Enabled = False
                                End If
                            End If
                            ' A box whose upper-cased text equals this string counts as zero. For
                            ' example, boxes holding 4, 3.5 and that string give a total of 7.5.
                            If UCase(txtmrk.Text) = StringTable.ReadTextAt810Len4() Then
                                mark = 0
                            Else
                                ' Any other text is converted to Double implicitly, so non-numeric
                                ' text throws here and the method returns False, leaving earlier
                                ' boxes filled but the total label unchanged.
                                mark = txtmrk.Text
                            End If
                            totalMark = totalMark + Convert.ToDouble(mark)
                            markcolnumber = markcolnumber + 1


                        End If
                    Next

                    ' The label is updated only after every box has been read, so a failure part
                    ' way through never shows a partial total.
                    CType(screen, FrmValuationScreen).lblObtainedmark.Text = Convert.ToString(totalMark)
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt70420Length26() & ex.Message)
            Finally
                ' The connection is closed only if this or an earlier step left it open, so a
                ' failure before OpenConnection does not cause a second error here.
                If CType(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    CType(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Returns the path of the cached question file, downloading it first if it is not on disk.
        ''' On an outer failure nothing is returned, so the caller receives Nothing.
        ''' </summary>
        Friend Shared Function CacheQuestionFile(ByVal screen As Object)
            Try
                CType(screen, FrmValuationScreen)._answerFolder = AppDomain.CurrentDomain.BaseDirectory
                CType(screen, FrmValuationScreen)._answerFolder = CType(screen, FrmValuationScreen)._answerFolder & StringTable.DecodeStringAt10718Length18()
                ' The cache file name is the base directory, a subfolder, a separator, strQPID and
                ' an extension; if that file already exists the database is not queried at all.
                If Not File.Exists(CType(screen, FrmValuationScreen)._answerFolder & StringTable.ReadTextAt5074Len2() & CType(screen, FrmValuationScreen).strQPID & StringTable.DecodeStringAt74698Length8()) Then
                    'code for download answer copy
                    CType(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    CType(screen, FrmValuationScreen)._command.Parameters.Clear()
                    CType(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                    CType(screen, FrmValuationScreen)._command.CommandText = StringTable.DecodeStringAt57626Length68()
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), CType(screen, FrmValuationScreen).strQPID)
                    CType(screen, FrmValuationScreen)._dataAdapter.SelectCommand = CType(screen, FrmValuationScreen)._command
                    CType(screen, FrmValuationScreen)._command.Connection = CType(screen, FrmValuationScreen)._valuation2.sqlcon
                    ' Each row read overwrites the same path, so only the data of the last row
                    ' that is written successfully ends up on disk.
                    CType(screen, FrmValuationScreen)._dataReader = CType(screen, FrmValuationScreen)._command.ExecuteReader()
                    Do While CType(screen, FrmValuationScreen)._dataReader.Read()

                        CType(screen, FrmValuationScreen)._questionFilePath = CType(screen, FrmValuationScreen)._answerFolder & StringTable.ReadTextAt5074Len2() & CType(screen, FrmValuationScreen).strQPID & StringTable.DecodeStringAt74698Length8()
                        ' OpenOrCreate with write access: the path is only reached when the file
                        ' did not exist, so here it is created.
                        CType(screen, FrmValuationScreen)._fileStream = New FileStream(CType(screen, FrmValuationScreen)._questionFilePath, FileMode.OpenOrCreate, FileAccess.Write)
                        CType(screen, FrmValuationScreen)._binaryWriter = New BinaryWriter(CType(screen, FrmValuationScreen)._fileStream)
                        Dim Bytesread2 As Long = 0
                        Dim Startindex2 As Long = 0
                        Try
                            ' GetBytes with a Nothing buffer returns the full length of column 0,
                            ' and the array is sized to hold all of it. A value larger than
                            ' Integer.MaxValue makes CInt overflow.
                            Dim Buffer2 As Integer = CInt(CType(screen, FrmValuationScreen)._dataReader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
                            Dim File2 As Byte() = New Byte(Buffer2 - 1) {}
                            ' Trace for a 5000-byte value: the first read returns 5000, the loop
                            ' writes the array and moves the start index to 5000, the next read
                            ' returns 0, the loop ends, and the final Write adds 0 bytes. An empty
                            ' value gives Buffer2 = 0, skips the loop and writes nothing.
                            Bytesread2 = CType(screen, FrmValuationScreen)._dataReader.GetBytes(0, Startindex2, File2, 0, Buffer2)

                            Do While (Bytesread2 = Buffer2) AndAlso Buffer2 > 0

                                CType(screen, FrmValuationScreen)._binaryWriter.Write(File2)
                                CType(screen, FrmValuationScreen)._binaryWriter.Flush()
                                Startindex2 = Startindex2 + Buffer2

                                Bytesread2 = CType(screen, FrmValuationScreen)._dataReader.GetBytes(0, Startindex2, File2, 0, Buffer2)

                            Loop

                            ' Writes whatever part of the array the last read filled; after a full
                            ' chunk this is zero bytes.
                            CType(screen, FrmValuationScreen)._binaryWriter.Write(File2, 0, CInt(Bytesread2))
                            CType(screen, FrmValuationScreen)._binaryWriter.Flush()
                            CType(screen, FrmValuationScreen)._binaryWriter.Close()
                        Catch ex As Exception

                            ' _questionFilePath stays set, so the caller still receives the path after
                            ' a failed copy.
                            CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt67320Length40() & ex.Message)
                            CType(screen, FrmValuationScreen)._binaryWriter.Close()
                            CType(screen, FrmValuationScreen)._answerFilePath = Nothing
                            Exit Do

                        End Try
                    Loop
                    CType(screen, FrmValuationScreen)._dataReader.Close()

                    'end of code for download answer copy
                Else
                    ' With the file already cached, only the path is set, so the return value is
                    ' the same whichever branch runs.
                    CType(screen, FrmValuationScreen)._questionFilePath = CType(screen, FrmValuationScreen)._answerFolder & StringTable.ReadTextAt5074Len2() & CType(screen, FrmValuationScreen).strQPID & StringTable.DecodeStringAt74698Length8()

                End If
                Return CType(screen, FrmValuationScreen)._questionFilePath
            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt67320Length40() & ex.Message)
            Finally
                If CType(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    CType(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try
        End Function
        ''' <summary>
        ''' Always returns Nothing. Its results are the decrypted file next to the cached one, plus
        ''' outfile, _questionFileType and the PDF viewer state.
        ''' </summary>
        Friend Shared Function DecryptAndShowPdf(ByVal screen As Object)
            ' The decrypted file takes the cached file's path minus the extension, with a new
            ' extension added. The stored hash and the file type come from a query keyed by
            ' strQPID.
            Try
                'START  getting pdf file from server
                If Not Directory.Exists(CType(screen, FrmValuationScreen).getfolderpathforvaluation() & StringTable.ReadTextAt5074Len2() & StringTable.ReadTextAt1492Len16()) Then
                    Directory.CreateDirectory(CType(screen, FrmValuationScreen).getfolderpathforvaluation() & StringTable.ReadTextAt5074Len2() & StringTable.ReadTextAt1492Len16())
                End If

                ' getQuestionFile supplies the encrypted source path. If it returns Nothing,
                ' LastIndexOf throws below and the Finally display step still runs.
                Dim strfnewPath As String = CType(screen, FrmValuationScreen).getQuestionFile()
                Dim strfPath As String = strfnewPath
                Try

                    CType(screen, FrmValuationScreen).getQuestionFile()
                    ' Cuts the path at the last occurrence of the extension string; if that string
                    ' is absent the index is -1 and Substring throws.
                    Dim index As Integer = strfPath.LastIndexOf(StringTable.DecodeStringAt74698Length8())
                    CType(screen, FrmValuationScreen).outfile = strfnewPath.Substring(0, index)

                    CType(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    CType(screen, FrmValuationScreen)._command.Parameters.Clear()
                    CType(screen, FrmValuationScreen)._command.CommandType = CommandType.Text

                    ' strQPID is placed in the SQL text between a fixed prefix and suffix, with
                    ' each single quote doubled so it stays inside the quoted literal.
                    CType(screen, FrmValuationScreen)._command.CommandText = StringTable.DecodeStringAt66306Length108() & Replace(CType(screen, FrmValuationScreen).strQPID, "'", "''") & StringTable.ReadTextAt784Len2()
                    CType(screen, FrmValuationScreen)._dataAdapter.SelectCommand = CType(screen, FrmValuationScreen)._command
                    CType(screen, FrmValuationScreen)._command.Connection = CType(screen, FrmValuationScreen)._valuation2.sqlcon

                    ' The named table is emptied before Fill so the rows read below come only from
                    ' this query and not from an earlier call.
                    If CType(screen, FrmValuationScreen)._dataSet.Tables.Contains(StringTable.ReadTextAt63392Len30()) Then
                        CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Clear()
                    End If

                    ' Column 0 of the first row is the hash passed to DecryptFile and column 1 is
                    ' the file type; with no rows, neither decryption nor the type update happens.
                    CType(screen, FrmValuationScreen)._dataAdapter.Fill(CType(screen, FrmValuationScreen)._dataSet, StringTable.ReadTextAt63392Len30())
                    If CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
                        Dim originalhashvalue As String = CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(0)(0).ToString.Trim
                        ' _questionFileType is Shared, so it outlives this call and is seen by every
                        ' form. The display step in Finally reads it even when this call failed
                        ' before assigning it, and then acts on the value from an earlier call. If
                        ' it was never set, ToLower throws and the error is logged.
                        FrmValuationScreen._questionFileType = CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(0)(1).ToString.Trim

                        If FrmValuationScreen._questionFileType.ToLower = StringTable.ReadTextAt72302Len8() Then
                            CryptoHelp.DecryptFile(strfnewPath, CType(screen, FrmValuationScreen).outfile & StringTable.DecodeStringAt74370Length8(), originalhashvalue)
                        ElseIf FrmValuationScreen._questionFileType.ToLower = StringTable.ReadTextAt79560Len8() Then
                            If File.Exists(strfnewPath) Then
                                CryptoHelp.DecryptFile(strfnewPath, CType(screen, FrmValuationScreen).outfile & StringTable.ReadTextAt79560Len8(), originalhashvalue)
                            End If


                        End If
                    End If

                Catch ex As Exception

                Finally

                    Try

                        ' The first file type needs no viewer step; only the second type drives
                        ' AxAcroPDF2.
                        If FrmValuationScreen._questionFileType.ToLower = StringTable.ReadTextAt72302Len8() Then

                        ElseIf FrmValuationScreen._questionFileType.ToLower = StringTable.ReadTextAt79560Len8() Then


                            ' The viewer is loaded only when it has no source yet, and its toolbar
                            ' is hidden.
                            If CType(screen, FrmValuationScreen).AxAcroPDF2.src Is Nothing Then
                                CType(screen, FrmValuationScreen).AxAcroPDF2.src = CType(screen, FrmValuationScreen).outfile & StringTable.ReadTextAt79560Len8()
                                CType(screen, FrmValuationScreen).AxAcroPDF2.setShowToolbar(False)
                            Else
                                ' When a source is already set, the viewer is hidden instead of
                                ' being reloaded.
                                CType(screen, FrmValuationScreen).AxAcroPDF2.Visible = False

                            End If
                        End If


                    Catch ex As Exception

                        CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt86738Length46() & ex.Message)
                    End Try

                End Try
            Catch ex As Exception

                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt62766Length42() & ex.Message)

            Finally
                ' Same close rule as the other database helpers, so the connection is released
                ' whichever path the inner blocks took.
                If CType(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    CType(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try

        End Function
        ''' <summary>
        ''' Stores the table that ProcessMarkEntry later writes to XML; it must be called before
        ''' ProcessMarkEntry, which reads AnswerTable.Rows without a null check.
        ''' </summary>
        Friend Shared Sub SetAnswerTable(ByVal screen As Object, ByVal lTable As DataTable)
            CType(screen, FrmValuationScreen).AnswerTable = lTable
        End Sub

        ''' <summary>
        ''' Offline counterpart of LoadQuestionMark: it finds the maximum mark in an encrypted XML
        ''' file under the application folder instead of calling a stored procedure.
        ''' </summary>
        Friend Shared Function LoadOfflineQuestionMark(ByVal screen As Object, ByVal fieldname As String, ByVal markString As String)
            Try

                ' fieldname is split on '@' into question id, section id and flag. For example
                ' "Q1@S2@F" gives question "Q1", section "S2" and flag "F". Fewer than three parts
                ' throws, the error is logged and Nothing is returned.
                CType(screen, FrmValuationScreen)._questionKeyParts = fieldname.Split("@")
                CType(screen, FrmValuationScreen).strQsectionid = CType(screen, FrmValuationScreen)._questionKeyParts(1).Trim
                CType(screen, FrmValuationScreen).strQuestionid = CType(screen, FrmValuationScreen)._questionKeyParts(0).Trim
                CType(screen, FrmValuationScreen).strQflag = CType(screen, FrmValuationScreen)._questionKeyParts(2).Trim
                ' Only the two flag values from StringTable lead to a lookup; any other flag just
                ' returns the stored _questionMaxMark.
                If CType(screen, FrmValuationScreen).strQflag = StringTable.ReadTextAt13946Len2() Or CType(screen, FrmValuationScreen).strQflag = StringTable.ReadTextAt0Len2() Then
                    ' The question number comes from markString and the flag, and is later used as
                    ' one of the row filter values.
                    Dim qNumber As String = CType(screen, FrmValuationScreen)._questionNumber.getquestionnumber(markString, CType(screen, FrmValuationScreen)._questionKeyParts(2).Trim)

                    ' Tables.Clear removes every table from the form's shared _dataSet, not only
                    ' the named one, so any later code that reads other tables from it depends on
                    ' the reload below.
                    If CType(screen, FrmValuationScreen)._dataSet.Tables.Contains(StringTable.ReadTextAt1272Len18()) Then
                        CType(screen, FrmValuationScreen)._dataSet.Tables.Clear()
                    End If
                    Dim ds As New DataSet
                    Dim path As String = System.AppDomain.CurrentDomain.BaseDirectory & StringTable.DecodeStringAt46594Length36()
                    ' If the encrypted file is missing, _dataSet stays as it is, possibly cleared
                    ' above; then the named table is Nothing and Rows throws, and the error is
                    ' logged.
                    If (File.Exists(path)) Then
                        CType(screen, FrmValuationScreen)._dataSet = CType(screen, FrmValuationScreen)._xmlEncryptor.ReadEncryptedXML(path)
                    End If
                    If CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt87358Len12()).Rows.Count > 0 Then

                        ' The filter joins strQPID, the question id and the question number into
                        ' one expression; the values are inserted as they are, so quote characters
                        ' in them change the expression.
                        Dim drLength() As DataRow = CType(screen, FrmValuationScreen)._dataSet.Tables(StringTable.ReadTextAt87358Len12()).Select(StringTable.ReadTextAt24674Len12() & CType(screen, FrmValuationScreen).strQPID & StringTable.ReadTextAt45358Len36() & CType(screen, FrmValuationScreen).strQuestionid & StringTable.ReadTextAt44514Len34() & qNumber & StringTable.ReadTextAt784Len2())


                        If drLength.Length > 0 Then
                            ' The value is read from the column that has the same name as the
                            ' table. With no matching row, or with a flag outside the two handled
                            ' values, _questionMaxMark keeps its earlier value and that value is
                            ' returned.
                            CType(screen, FrmValuationScreen)._questionMaxMark = CType(drLength(0)(StringTable.ReadTextAt87358Len12()), Integer)
                        End If

                    End If
                End If
                ' On success this returns the current max mark; on an exception nothing is
                ' returned, so the caller receives Nothing.
                Return CType(screen, FrmValuationScreen)._questionMaxMark
            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt43540Len40() & ex.Message)
            Finally
                ' No connection is opened in this method; the check only closes one left open by
                ' an earlier call.
                If CType(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    CType(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try

        End Function


        ''' <summary>
        ''' Uses the same fieldname layout as LoadOfflineQuestionMark. Only the two flag values pass
        ''' the question number as a fourth parameter; other flags call a different procedure with
        ''' three parameters.
        ''' </summary>
        Friend Shared Function LoadQuestionMark(ByVal screen As Object, ByVal fieldname As String, ByVal markString As String)
            ' Each branch runs a stored procedure on the shared command and stores its scalar
            ' result in _questionMaxMark, which is also returned.
            Try
                CType(screen, FrmValuationScreen)._questionKeyParts = fieldname.Split("@")
                CType(screen, FrmValuationScreen).strQsectionid = CType(screen, FrmValuationScreen)._questionKeyParts(1).Trim
                CType(screen, FrmValuationScreen).strQuestionid = CType(screen, FrmValuationScreen)._questionKeyParts(0).Trim
                CType(screen, FrmValuationScreen).strQflag = CType(screen, FrmValuationScreen)._questionKeyParts(2).Trim
                ' The two flag values use the procedure that takes the extra question number
                ' parameter derived from markString.
                If CType(screen, FrmValuationScreen).strQflag = StringTable.ReadTextAt13946Len2() Or CType(screen, FrmValuationScreen).strQflag = StringTable.ReadTextAt0Len2() Then
                    Dim qNumber As String = CType(screen, FrmValuationScreen)._questionNumber.getquestionnumber(markString, CType(screen, FrmValuationScreen)._questionKeyParts(2).Trim)
                    CType(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    CType(screen, FrmValuationScreen)._command.Parameters.Clear()
                    CType(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                    CType(screen, FrmValuationScreen)._command.CommandText = StringTable.ReadTextAt8888Len78()
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), CType(screen, FrmValuationScreen).strQPID)
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), CType(screen, FrmValuationScreen)._questionKeyParts(1).Trim)
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt40662Len8(), CType(screen, FrmValuationScreen)._questionKeyParts(0).Trim)
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt40496Len20(), qNumber)
                    CType(screen, FrmValuationScreen)._dataAdapter.SelectCommand = CType(screen, FrmValuationScreen)._command
                    CType(screen, FrmValuationScreen)._command.Connection = CType(screen, FrmValuationScreen)._valuation2.sqlcon
                    ' ExecuteScalar returns the first column of the first row; if the procedure
                    ' returns no rows, the result is Nothing.
                    CType(screen, FrmValuationScreen)._questionMaxMark = CType(screen, FrmValuationScreen)._command.ExecuteScalar
                Else
                    CType(screen, FrmValuationScreen)._valuation2.OpenConnection()
                    CType(screen, FrmValuationScreen)._command.Parameters.Clear()
                    CType(screen, FrmValuationScreen)._command.CommandType = CommandType.StoredProcedure
                    ' Any other flag uses a second procedure with only the paper, section and
                    ' question parameters.
                    CType(screen, FrmValuationScreen)._command.CommandText = StringTable.ReadTextAt8888Len74()
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), CType(screen, FrmValuationScreen).strQPID)
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), CType(screen, FrmValuationScreen)._questionKeyParts(1).Trim)
                    CType(screen, FrmValuationScreen)._command.Parameters.AddWithValue(StringTable.ReadTextAt40662Len8(), CType(screen, FrmValuationScreen)._questionKeyParts(0).Trim)
                    CType(screen, FrmValuationScreen)._dataAdapter.SelectCommand = CType(screen, FrmValuationScreen)._command
                    CType(screen, FrmValuationScreen)._command.Connection = CType(screen, FrmValuationScreen)._valuation2.sqlcon
                    CType(screen, FrmValuationScreen)._questionMaxMark = CType(screen, FrmValuationScreen)._command.ExecuteScalar
                End If
                ' On an exception the function returns Nothing, while _questionMaxMark keeps its
                ' last successful value.
                Return CType(screen, FrmValuationScreen)._questionMaxMark
            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt43540Len40() & ex.Message)
            Finally
                If CType(screen, FrmValuationScreen)._valuation2.sqlcon.State = ConnectionState.Open Then
                    CType(screen, FrmValuationScreen)._valuation2.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Handles a mark being entered in a text box: it checks the connection, validates
        ''' non-empty text, recomputes marks, then saves AnswerTable as an encrypted file under a
        ''' name built from the author id and course id.
        ''' </summary>
        Friend Shared Sub ProcessMarkEntry(ByVal screen As Object, ByVal sender As Object, ByVal e As EventArgs)
            ' The dialog is modal and shown only when the network is down and the login is not
            ' offline; once it is closed, processing continues whatever the user did.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                Dim connectionForm As New frmConnectionFailure
                connectionForm.ShowDialog()
            End If
            Try
                Dim txtmark As TextBox
                txtmark = CType(sender, TextBox)
                ' Empty text skips validation, but CollectMarks still runs, so clearing a box
                ' still updates the collected marks.
                If txtmark.Text <> "" Then
                    CType(screen, FrmValuationScreen).validatetxtmark(txtmark)
                End If
                CType(screen, FrmValuationScreen).CollectMarks()
            Catch ex As Exception
                CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt28300Len38() & ex.Message)
            End Try
            ' The save only happens when the answer table has rows; this check is outside the Try,
            ' so AnswerTable must already be set.
            If CType(screen, FrmValuationScreen).AnswerTable.Rows.Count > 0 Then
                Dim answerPath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt52556Len36() & Frmlogin.authorid & StringTable.ReadTextAt1512Len2() & CType(screen, FrmValuationScreen).strcourseid
                ' The plain XML is written first because EncryptFile reads it as its input file.
                CType(screen, FrmValuationScreen).AnswerTable.WriteXml(answerPath & StringTable.ReadTextAt26684Len8())
                Dim prevEncrypted As Byte() = Nothing
                Try
                    ' The previous encrypted file is removed before the new one is written. If
                    ' EncryptFile then fails, the previous encrypted copy is written back, and the
                    ' plain XML is deleted as well.
                    If File.Exists(answerPath & StringTable.ReadTextAt62092Len8()) Then
                        prevEncrypted = File.ReadAllBytes(answerPath & StringTable.ReadTextAt62092Len8())
                        File.Delete(answerPath & StringTable.ReadTextAt62092Len8())
                    End If
                Catch ex As Exception
                    CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt68972Len42() & ex.Message)
                End Try
                Try
                    ' Input is the plain XML and output the encrypted file; the third argument is
                    ' a fixed string from StringTable.
                    CryptoHelp.EncryptFile(answerPath & StringTable.ReadTextAt26684Len8(), answerPath & StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
                    ' The plain copy is deleted only after encryption succeeds, so on success only
                    ' the encrypted file remains.
                    File.Delete(answerPath & StringTable.ReadTextAt26684Len8())
                Catch ex As Exception
                    CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt68364Len42() & ex.Message)
                    Try
                        ' The earlier encrypted bytes are written back only if they were read, so
                        ' on a first save with no earlier file nothing is restored.
                        If prevEncrypted IsNot Nothing Then File.WriteAllBytes(answerPath & StringTable.ReadTextAt62092Len8(), prevEncrypted)
                        File.Delete(answerPath & StringTable.ReadTextAt26684Len8())
                    Catch deleteEx As Exception
                        CType(screen, FrmValuationScreen)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt27348Len98() & ex.Message)
                    End Try
                End Try
            End If
        End Sub

    End Class
End Class
