Imports System.IO
Imports System.Data.SqlClient
Imports App.Resources
Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter
    Partial Friend Class ValuationHelper
        ''' <summary>
        ''' Fills the mark boxes for the current script and totals them. The stored procedure is
        ''' keyed by the form's strasid; scriptId is not used in the query. The n-th matching
        ''' TextBox in the panel takes column 3 of row n, so control order must match row order. If
        ''' there are more boxes than rows, Rows(CallCOunt) throws and the error is logged. Boxes
        ''' already filled keep their text, and lblObtainedmark is not updated.
        ''' </summary>
        Friend Shared Function LoadObtainedMarks(ByVal form As Object, ByVal scriptId As String) As Boolean
            Try
                Dim Lenght As Object = scriptId.Substring(Len(scriptId) - 1)
                Dim ds_Obtained_Mark As New DataSet
                Dim cda As New SqlClient.SqlDataAdapter
                Dim CallCOunt As Integer = 0
                Dim TotalObtainedMARK As New Double
                ' The mark boxes are expected in the second child (index 1) of PBmarkdetails. Any
                ' other control type there makes the cast throw, which the Catch below logs.
                Dim tlp As TableLayoutPanel = CType(CType(form, FrmValuationScreenThread).PBmarkdetails.Controls(1), TableLayoutPanel)
                ' The connection opened here stays open through Fill and is closed only in the
                ' Finally block, so every exit path releases it.
                CType(form, FrmValuationScreenThread).Database.OpenConnection()

                ' _command is one shared object reused by every method here. Clearing its
                ' parameters stops values from an earlier call being sent with this procedure. The
                ' timeout is 300 seconds.
                CType(form, FrmValuationScreenThread)._command.Parameters.Clear()
                CType(form, FrmValuationScreenThread)._command.CommandTimeout = 300
                CType(form, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                CType(form, FrmValuationScreenThread)._command.CommandText = StringTable.DecodeStringAt72578Length58()
                CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt87666Len10(), CType(form, FrmValuationScreenThread).strasid)

                cda.SelectCommand = CType(form, FrmValuationScreenThread)._command

                CType(form, FrmValuationScreenThread)._command.Connection = CType(form, FrmValuationScreenThread).Database.sqlcon

                ' The result lands in a new local DataSet, so the form's _dataSet is not
                ' disturbed. Tables(0) below is the table just filled.
                cda.Fill(ds_Obtained_Mark, StringTable.ReadTextAt2650Len10())
                ' Only controls whose runtime type name equals the stored name are counted. Other
                ' controls in the panel are skipped and do not advance CallCOunt.
                For i As Integer = 0 To tlp.Controls.Count - 1
                    If tlp.Controls(i).GetType().Name = StringTable.ReadTextAt4244Len14() Then
                        Dim txtob1 As TextBox = tlp.Controls(i)

                        txtob1.Text = ds_Obtained_Mark.Tables(0).Rows(CallCOunt).Item(3).ToString()
                        ' The tooltip repeats the loaded value behind a fixed prefix, so the
                        ' original mark stays visible after the box is edited.
                        CType(form, FrmValuationScreenThread).ToolTip1.SetToolTip(txtob1, StringTable.DecodeStringAt19290Length22() & ds_Obtained_Mark.Tables(0).Rows(CallCOunt).Item(3).ToString())

                        Dim Obtainedmark As Double = 0

                        ' When both settings match, a box is editable only if its loaded text
                        ' equals the stored marker value. Every other box is locked.
                        If UCase(DVS.Valuation.strEditAllMarksAtModeration = StringTable.ReadTextAt10Len2()) And UCase(DVS.Valuation.strroleid) = DVS.Valuation.strReviwerlogin Then

                            If UCase(txtob1.Text) = StringTable.ReadTextAt810Len4() Then

                                txtob1.Enabled = True
                            Else
                                txtob1.Enabled = False

                            End If
                        End If

                        ' Two characters at offset 20 of QuestionId are looked up in a
                        ' comma-separated list. For example, with the list "01,03" and the
                        ' characters "03", IndexOf returns 1, so this branch runs. QuestionId must
                        ' be at least 22 characters long, or Substring throws. This block runs
                        ' after the one above, so when both apply it decides the final Enabled
                        ' state.
                        If UCase(DVS.Valuation.strEnableRecheckingQuestions) = StringTable.ReadTextAt1378Len2() And Array.IndexOf(DVS.Valuation.strEditLevelofRecheckingQuestionMarks.Split(CChar(",")), CType(form, FrmValuationScreenThread).QuestionId.Substring(20, 2)) >= 0 Then
                            ' The filter is built from QuestionId and the box's Tag. The box
                            ' becomes editable only if at least one row in that cached table
                            ' matches.
                            Dim rows As DataRow() = CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt8400Len50()).Select((StringTable.ReadTextAt78102Len16() & CType(form, FrmValuationScreenThread).QuestionId & StringTable.ReadTextAt89080Len22()) + txtob1.Tag + StringTable.ReadTextAt784Len2())
                            If rows.Length > 0 Then
                                txtob1.Enabled = True
                            Else
                                txtob1.Enabled = False
                            End If
                        End If


                        ' A box holding the marker text counts as 0. Any other text goes through
                        ' CType to Double, so non-numeric text throws and ends the loop through
                        ' the Catch.
                        If UCase(txtob1.Text) = StringTable.ReadTextAt810Len4() Then
                            Obtainedmark = 0
                        Else
                            Obtainedmark = CType(txtob1.Text, Double)
                        End If
                        ' Worked example: boxes reading "4", "2.5" and the marker give 4 + 2.5 + 0
                        ' = 6.5, which is shown in lblObtainedmark.
                        TotalObtainedMARK = TotalObtainedMARK + Convert.ToDouble(Obtainedmark)

                        ' CallCOunt advances only for matched TextBoxes, which keeps row and
                        ' control indexes aligned.
                        CallCOunt = CallCOunt + 1
                    End If
                Next
                CType(form, FrmValuationScreenThread).lblObtainedmark.Text = Convert.ToString(TotalObtainedMARK)
            Catch ex As Exception
                CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt70420Length26() & ex.Message)


            Finally
                ' The connection is closed only if it is still open, so this is harmless when
                ' OpenConnection itself failed.
                If CType(form, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(form, FrmValuationScreenThread).Database.CloseConnection()
                End If

            End Try

        End Function
        ''' <summary>
        ''' Returns the local path of the question file for strQPID, downloading it only when no
        ''' file is cached yet. The path is the base directory plus a stored folder, separator,
        ''' strQPID and extension. If an exception escapes to the outer Catch, the function returns
        ''' Nothing.
        ''' </summary>
        Friend Shared Function CacheQuestionFile(form As Object)
            Try
                CType(form, FrmValuationScreenThread)._courseFolder = AppDomain.CurrentDomain.BaseDirectory
                CType(form, FrmValuationScreenThread)._courseFolder = CType(form, FrmValuationScreenThread)._courseFolder + StringTable.DecodeStringAt10718Length18()

                ' An existing file is reused without contacting the database, so a cached file is
                ' served until it is deleted.
                If (Not File.Exists(CType(form, FrmValuationScreenThread)._courseFolder + StringTable.ReadTextAt5074Len2() + CType(form, FrmValuationScreenThread).strQPID + StringTable.DecodeStringAt74698Length8())) Then
                    CType(form, FrmValuationScreenThread).Database.OpenConnection()

                    CType(form, FrmValuationScreenThread)._command.Parameters.Clear()
                    CType(form, FrmValuationScreenThread)._command.CommandTimeout = 300
                    CType(form, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                    CType(form, FrmValuationScreenThread)._command.CommandText = StringTable.DecodeStringAt57626Length68()
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), CType(form, FrmValuationScreenThread).strQPID)
                    CType(form, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(form, FrmValuationScreenThread)._command

                    CType(form, FrmValuationScreenThread)._command.Connection = CType(form, FrmValuationScreenThread).Database.sqlcon
                    ' The reader is stored on the form. It must be closed before the Finally block
                    ' closes the connection.
                    CType(form, FrmValuationScreenThread).Reader = CType(form, FrmValuationScreenThread)._command.ExecuteReader()
                    Do While CType(form, FrmValuationScreenThread).Reader.Read()
                        CType(form, FrmValuationScreenThread)._questionFilePath = CType(form, FrmValuationScreenThread)._courseFolder + StringTable.ReadTextAt5074Len2() + CType(form, FrmValuationScreenThread).strQPID + StringTable.DecodeStringAt74698Length8()
                        CType(form, FrmValuationScreenThread).OutputStream = New FileStream(CType(form, FrmValuationScreenThread)._questionFilePath, FileMode.OpenOrCreate, FileAccess.Write)
                        CType(form, FrmValuationScreenThread).Writer = New BinaryWriter(CType(form, FrmValuationScreenThread).OutputStream)
                        Dim lngReturnedBytes As Long = 0, lngStartIndex As Long = 0, lngBufferSize As Integer
                        Try
                            ' GetBytes with a Nothing buffer returns the full length of column 0,
                            ' which becomes the buffer size. For example, a 5000-byte field gives
                            ' a 5000-byte array.
                            lngBufferSize = CType(form, FrmValuationScreenThread).Reader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                            Dim arrOutput(lngBufferSize - 1) As Byte

                            ' The first read starts at offset 0. A full buffer means more data may
                            ' follow, so the loop keeps reading.
                            lngReturnedBytes = CType(form, FrmValuationScreenThread).Reader.GetBytes(0, lngStartIndex, arrOutput, 0, lngBufferSize)
                            ' With 5000 bytes, the first read returns 5000, so the loop writes
                            ' them and advances to offset 5000. The next read returns 0 and the
                            ' loop ends. The lngBufferSize > 0 guard stops an empty field, where 0
                            ' equals 0, from looping forever.
                            Do While lngReturnedBytes = lngBufferSize AndAlso lngBufferSize > 0
                                CType(form, FrmValuationScreenThread).Writer.Write(arrOutput)
                                CType(form, FrmValuationScreenThread).Writer.Flush()
                                lngStartIndex = lngStartIndex + lngBufferSize

                                lngReturnedBytes = CType(form, FrmValuationScreenThread).Reader.GetBytes(0, lngStartIndex, arrOutput, 0, lngBufferSize)
                            Loop

                            ' Writes whatever the last read returned; this is zero bytes when the
                            ' loop consumed everything. Closing the writer also closes
                            ' OutputStream.
                            CType(form, FrmValuationScreenThread).Writer.Write(arrOutput, 0, CInt(lngReturnedBytes))
                            CType(form, FrmValuationScreenThread).Writer.Flush()
                            CType(form, FrmValuationScreenThread).Writer.Close()
                        Catch excp As Exception
                            ' On a read or write failure the partial file is deleted. Otherwise
                            ' the next call's existence check would reuse a truncated file. Exit
                            ' Do abandons any remaining rows.
                            CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt67320Length40() & excp.Message)
                            CType(form, FrmValuationScreenThread).Writer.Close()
                            File.Delete(CType(form, FrmValuationScreenThread)._questionFilePath)
                            CType(form, FrmValuationScreenThread).AnswerFile = Nothing
                            Exit Do
                        End Try
                    Loop
                    CType(form, FrmValuationScreenThread).Reader.Close()
                Else
                    ' A cached file gets the same path expression as a downloaded one, so callers
                    ' see one consistent location.
                    CType(form, FrmValuationScreenThread)._questionFilePath = CType(form, FrmValuationScreenThread)._courseFolder + StringTable.ReadTextAt5074Len2() + CType(form, FrmValuationScreenThread).strQPID + StringTable.DecodeStringAt74698Length8()
                End If

                Return CType(form, FrmValuationScreenThread)._questionFilePath

            Catch ex As Exception
                CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt67320Length40() & ex.Message)
            Finally
                If CType(form, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(form, FrmValuationScreenThread).Database.CloseConnection()
                End If


            End Try
        End Function

        ''' <summary>
        ''' Decrypts the cached question paper next to itself and, for one file type, loads it into
        ''' AxAcroPDF2. The unlock value and file type come from a text query on strQPID. The inner
        ''' Catch is empty, but its Finally still tries to set up the viewer. Errors outside the
        ''' inner block are logged by the outer Catch.
        ''' </summary>
        Friend Shared Function PrepareValuationPdf(form As Object)
            ' Decrypt Question Paper

            Try
                ' Makes sure the valuation subfolder exists before any file work below.
                If Not System.IO.Directory.Exists(CType(form, FrmValuationScreenThread).getfolderpathforvaluation + StringTable.ReadTextAt5074Len2() + StringTable.ReadTextAt1492Len16()) Then
                    ' Create the folder if it does not exist
                    System.IO.Directory.CreateDirectory(CType(form, FrmValuationScreenThread).getfolderpathforvaluation + StringTable.ReadTextAt5074Len2() + StringTable.ReadTextAt1492Len16())
                End If

                Dim strQuestionfilePAth As String = CType(form, FrmValuationScreenThread).getQuestionFile()
                Dim strQuestionfilePAthDown = strQuestionfilePAth

                Try
                    CType(form, FrmValuationScreenThread).getQuestionFile()
                    ' outfile is the question path with its extension removed. If the extension is
                    ' not found, idx is -1 and Substring throws. The inner Finally still runs.
                    Dim idx = strQuestionfilePAthDown.LastIndexOf(StringTable.DecodeStringAt74698Length8())
                    CType(form, FrmValuationScreenThread).outfile = strQuestionfilePAth.Substring(0, idx)

                    CType(form, FrmValuationScreenThread).Database.OpenConnection()

                    CType(form, FrmValuationScreenThread)._command.Parameters.Clear()
                    CType(form, FrmValuationScreenThread)._command.CommandTimeout = 300
                    CType(form, FrmValuationScreenThread)._command.CommandType = CommandType.Text
                    ' The QP id is concatenated straight into the command text, and
                    ' CommandType.Text makes the server run it as a plain query.
                    CType(form, FrmValuationScreenThread)._command.CommandText = StringTable.DecodeStringAt66306Length108() & CType(form, FrmValuationScreenThread).strQPID & StringTable.ReadTextAt784Len2()
                    CType(form, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(form, FrmValuationScreenThread)._command

                    CType(form, FrmValuationScreenThread)._command.Connection = CType(form, FrmValuationScreenThread).Database.sqlcon
                    ' The table is cleared first because Fill appends. Without this, Rows(0) could
                    ' still hold the previous question paper's values.
                    If CType(form, FrmValuationScreenThread)._dataSet.Tables.Contains(StringTable.ReadTextAt63392Len30()) Then
                        CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Clear()
                    End If

                    CType(form, FrmValuationScreenThread)._dataAdapter.Fill(CType(form, FrmValuationScreenThread)._dataSet, StringTable.ReadTextAt63392Len30())
                    If CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows.Count <> 0 Then
                        ' Column 0 goes to DecryptFile as its third argument. Column 1 is kept in
                        ' the shared _questionFileType, which picks the branch here and in the
                        ' Finally block.
                        Dim strunlockkey As String = CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(0).Item(0).ToString.Trim()
                        FrmValuationScreenThread._questionFileType = CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt63392Len30()).Rows(0).Item(1).ToString.Trim()
                        ' Comparisons use ToLower, so the stored type matches regardless of case.
                        ' The two types decrypt to outfile with different suffixes. The second
                        ' type is decrypted only if the source file exists.
                        If FrmValuationScreenThread._questionFileType.ToLower() = StringTable.ReadTextAt72302Len8() Then

                            EncDecFIles.CryptoHelp.DecryptFile(strQuestionfilePAth, CType(form, FrmValuationScreenThread).outfile + StringTable.DecodeStringAt74370Length8(), strunlockkey)
                        ElseIf FrmValuationScreenThread._questionFileType.ToLower() = StringTable.ReadTextAt79560Len8() Then
                            If System.IO.File.Exists(strQuestionfilePAth) Then
                                EncDecFIles.CryptoHelp.DecryptFile(strQuestionfilePAth, CType(form, FrmValuationScreenThread).outfile + StringTable.ReadTextAt79560Len8(), strunlockkey)
                            End If
                        End If
                    End If

                Catch ex As Exception

                Finally
                    Try
                        If FrmValuationScreenThread._questionFileType.ToLower() = StringTable.ReadTextAt72302Len8() Then
                        ElseIf FrmValuationScreenThread._questionFileType.ToLower() = StringTable.ReadTextAt79560Len8() Then
                            ' The viewer gets a source only when it has none. If a source is
                            ' already set, the viewer is hidden instead of reloaded.
                            If CType(form, FrmValuationScreenThread).AxAcroPDF2.src Is Nothing Then
                                CType(form, FrmValuationScreenThread).AxAcroPDF2.src = CType(form, FrmValuationScreenThread).outfile + StringTable.ReadTextAt79560Len8()
                                CType(form, FrmValuationScreenThread).AxAcroPDF2.setShowToolbar(False)
                            Else
                                CType(form, FrmValuationScreenThread).AxAcroPDF2.Visible = False
                            End If

                        End If
                    Catch Ex As Exception
                        CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt86738Length46() & Ex.Message)
                    End Try

                End Try
            Catch ex As Exception
                CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt62766Length42() & ex.Message)
            Finally

                If CType(form, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(form, FrmValuationScreenThread).Database.CloseConnection()
                End If
            End Try
        End Function
        ''' <summary>
        ''' Stores the table that HandleMarkEntry later writes to the encrypted cache. It must be
        ''' called before HandleMarkEntry runs.
        ''' </summary>
        Friend Shared Sub SetImportedTable(ByVal form As Object, ByVal table As DataTable)
            CType(form, FrmValuationScreenThread).ImportedTable = table
        End Sub

        ''' <summary>
        ''' Looks up a question's mark from the encrypted local XML instead of the database. The key
        ''' is split on "@": part 0 is the question id, part 1 the section id, part 2 the flag. For
        ''' example, "Q12@S1@X" gives "Q12", "S1" and "X". Fewer than three parts throws and the
        ''' function returns Nothing. For flags other than the two listed, the value left in
        ''' _questionMark by an earlier call is returned.
        ''' </summary>
        Friend Shared Function GetCachedQuestionScore(form As Object, questionKey As String, questionLabel As String)
            Try

                CType(form, FrmValuationScreenThread)._questionParts = questionKey.Split(CChar("@"))
                CType(form, FrmValuationScreenThread).strQsectionid = CType(form, FrmValuationScreenThread)._questionParts(1).Trim()
                CType(form, FrmValuationScreenThread).strQuestionid = CType(form, FrmValuationScreenThread)._questionParts(0).Trim()
                CType(form, FrmValuationScreenThread).strQflag = CType(form, FrmValuationScreenThread)._questionParts(2).Trim()
                If CType(form, FrmValuationScreenThread).strQflag = StringTable.ReadTextAt13946Len2() Or CType(form, FrmValuationScreenThread).strQflag = StringTable.ReadTextAt0Len2() Then
                    ' The question number comes from the label and flag, and is the third part of
                    ' the Select filter below.
                    Dim qnumber As String = CType(form, FrmValuationScreenThread)._questionLabeler.getquestionnumber(questionLabel, CType(form, FrmValuationScreenThread)._questionParts(2).Trim())

                    If CType(form, FrmValuationScreenThread)._dataSet.Tables.Contains(StringTable.ReadTextAt1272Len18()) Then
                        ' When that table exists, every table in _dataSet is cleared before the
                        ' file is read.
                        CType(form, FrmValuationScreenThread)._dataSet.Tables.Clear()
                    End If
                    Dim ds As New DataSet
                    Dim FilePath As String = System.AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt46594Len36()
                    If File.Exists(FilePath) Then
                        ' Reading the file replaces _dataSet entirely. If the file is missing,
                        ' _dataSet stays as it was, and a missing table makes the Rows lookup
                        ' below throw into the Catch.
                        CType(form, FrmValuationScreenThread)._dataSet = CType(form, FrmValuationScreenThread)._xmlEncryptor.ReadEncryptedXML(FilePath)
                    End If

                    If CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt87358Len12()).Rows.Count > 0 Then

                        ' The filter matches on QP id, question id and question number. The same
                        ' stored name is used as both the table name and the column read below.
                        Dim row() As DataRow = CType(form, FrmValuationScreenThread)._dataSet.Tables(StringTable.ReadTextAt87358Len12()).Select(StringTable.ReadTextAt24674Len12() & CType(form, FrmValuationScreenThread).strQPID & StringTable.ReadTextAt45358Len36() & CType(form, FrmValuationScreenThread).strQuestionid & StringTable.ReadTextAt44514Len34() & qnumber & StringTable.ReadTextAt784Len2())
                        If row.Length > 0 Then
                            ' CInt rounds to the nearest even integer on ties, so a stored 2.5
                            ' becomes 2 and 3.5 becomes 4.
                            CType(form, FrmValuationScreenThread)._questionMark = CInt(row(0).Item(StringTable.ReadTextAt87358Len12()))
                        End If
                    End If
                End If
                Return CType(form, FrmValuationScreenThread)._questionMark
            Catch ex As Exception
                CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt43540Len40() & ex.Message)
            Finally
                ' No connection is opened here. This only closes the shared connection if an
                ' earlier step left it open.
                If CType(form, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(form, FrmValuationScreenThread).Database.CloseConnection()
                End If


            End Try
        End Function

        ''' <summary>
        ''' Gets a question's mark from the database, parsing the key the same way as
        ''' GetCachedQuestionScore. For the two listed flags, one procedure is called with QP id,
        ''' section, question id and question number. For any other flag, a second procedure is
        ''' called without the number. ExecuteScalar returns the first column of the first row, or
        ''' Nothing when no row comes back.
        ''' </summary>
        Friend Shared Function GetQuestionScore(form As Object, questionKey As String, questionLabel As String)
            Try
                CType(form, FrmValuationScreenThread)._questionParts = questionKey.Split(CChar("@"))
                CType(form, FrmValuationScreenThread).strQsectionid = CType(form, FrmValuationScreenThread)._questionParts(1).Trim()
                CType(form, FrmValuationScreenThread).strQuestionid = CType(form, FrmValuationScreenThread)._questionParts(0).Trim()
                CType(form, FrmValuationScreenThread).strQflag = CType(form, FrmValuationScreenThread)._questionParts(2).Trim()
                If CType(form, FrmValuationScreenThread).strQflag = StringTable.ReadTextAt13946Len2() Or CType(form, FrmValuationScreenThread).strQflag = StringTable.ReadTextAt0Len2() Then
                    Dim qnumber As String = CType(form, FrmValuationScreenThread)._questionLabeler.getquestionnumber(questionLabel, CType(form, FrmValuationScreenThread)._questionParts(2).Trim())

                    CType(form, FrmValuationScreenThread).Database.OpenConnection()

                    CType(form, FrmValuationScreenThread)._command.Parameters.Clear()
                    CType(form, FrmValuationScreenThread)._command.CommandTimeout = 300
                    CType(form, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                    CType(form, FrmValuationScreenThread)._command.CommandText = StringTable.ReadTextAt8888Len78()
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), CType(form, FrmValuationScreenThread).strQPID)
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), CType(form, FrmValuationScreenThread)._questionParts(1).Trim())
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt40662Len8(), CType(form, FrmValuationScreenThread)._questionParts(0).Trim())
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt40496Len20(), qnumber)

                    CType(form, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(form, FrmValuationScreenThread)._command

                    CType(form, FrmValuationScreenThread)._command.Connection = CType(form, FrmValuationScreenThread).Database.sqlcon
                    ' The scalar is stored as returned, so _questionMark may hold any numeric type
                    ' or Nothing. Callers receive it as Object.
                    CType(form, FrmValuationScreenThread)._questionMark = CType(form, FrmValuationScreenThread)._command.ExecuteScalar
                Else
                    CType(form, FrmValuationScreenThread).Database.OpenConnection()

                    CType(form, FrmValuationScreenThread)._command.Parameters.Clear()
                    CType(form, FrmValuationScreenThread)._command.CommandTimeout = 300
                    CType(form, FrmValuationScreenThread)._command.CommandType = CommandType.StoredProcedure
                    CType(form, FrmValuationScreenThread)._command.CommandText = StringTable.ReadTextAt8888Len74()
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), CType(form, FrmValuationScreenThread).strQPID)
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt79906Len22(), CType(form, FrmValuationScreenThread)._questionParts(1).Trim())
                    CType(form, FrmValuationScreenThread)._command.Parameters.AddWithValue(StringTable.ReadTextAt40662Len8(), CType(form, FrmValuationScreenThread)._questionParts(0).Trim())

                    CType(form, FrmValuationScreenThread)._dataAdapter.SelectCommand = CType(form, FrmValuationScreenThread)._command

                    CType(form, FrmValuationScreenThread)._command.Connection = CType(form, FrmValuationScreenThread).Database.sqlcon
                    CType(form, FrmValuationScreenThread)._questionMark = CType(form, FrmValuationScreenThread)._command.ExecuteScalar
                End If
                Return CType(form, FrmValuationScreenThread)._questionMark
            Catch ex As Exception
                CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt43540Len40() & ex.Message)
            Finally
                If CType(form, FrmValuationScreenThread).Database.sqlcon.State = ConnectionState.Open Then
                    CType(form, FrmValuationScreenThread).Database.CloseConnection()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Handles a change to a mark TextBox. It validates non-empty input, rebuilds the valuation
        ''' rows, then saves ImportedTable to an encrypted per-author, per-course file. A plain XML
        ''' copy is written first, any older encrypted file is removed, the copy is encrypted, and
        ''' the plain copy is deleted.
        ''' </summary>
        Friend Shared Sub HandleMarkEntry(ByVal form As Object, ByVal sender As Object, ByVal e As EventArgs)
            ' The connection-failure dialog is modal, so the handler waits until it closes.
            ' Processing then continues whatever the network state.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                Dim f As New frmConnectionFailure
                f.ShowDialog()
            End If
            Try
                Dim TXTbox As TextBox = CType(sender, TextBox)
                ' Empty text skips validation, but BuildValuationRows still runs for every change.
                If TXTbox.Text <> "" Then
                    CType(form, FrmValuationScreenThread).validatetxtmark(TXTbox)
                End If
                CType(form, FrmValuationScreenThread).BuildValuationRows()
            Catch ex As Exception
                CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt28300Len38() & ex.Message)
            End Try
            ' This part sits outside the Try. A Nothing ImportedTable throws to the event's
            ' caller, and an empty table writes nothing.
            If CType(form, FrmValuationScreenThread).ImportedTable.Rows.Count > 0 Then
                ' The cache path is built from the base directory, a stored folder, authorid, a
                ' separator and strcourseid, so each author and course gets its own file.
                Dim strcacheStoragePath = AppDomain.CurrentDomain.BaseDirectory + StringTable.ReadTextAt52556Len36() + Frmlogin.authorid + StringTable.ReadTextAt1512Len2() + CType(form, FrmValuationScreenThread).strcourseid
                CType(form, FrmValuationScreenThread).ImportedTable.WriteXml(strcacheStoragePath + StringTable.ReadTextAt26684Len8())
                Try
                    ' The old encrypted file is removed before encrypting so the new output starts
                    ' fresh. A failed delete is logged and encryption is still attempted.
                    If IO.File.Exists(strcacheStoragePath + StringTable.ReadTextAt62092Len8()) Then
                        IO.File.Delete(strcacheStoragePath + StringTable.ReadTextAt62092Len8())
                    End If
                Catch ex As Exception
                    CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt68972Len42() & ex.Message)
                End Try

                Try

                    ' The encryption key comes from the string table. Deleting the plain XML
                    ' afterwards leaves only the encrypted copy on disk.
                    EncDecFIles.CryptoHelp.EncryptFile(strcacheStoragePath + StringTable.ReadTextAt26684Len8(), strcacheStoragePath + StringTable.ReadTextAt62092Len8(), StringTable.ReadTextAt202Len6())
                    IO.File.Delete(strcacheStoragePath + StringTable.ReadTextAt26684Len8())
                Catch ex As Exception
                    CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt68364Len42() & ex.Message)
                    Try
                        File.Delete(strcacheStoragePath + StringTable.ReadTextAt26684Len8())
                    Catch ext As Exception
                        CType(form, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & StringTable.ReadTextAt27348Len98() & ex.Message)
                    End Try

                End Try
            End If
        End Sub

    End Class
End Class
