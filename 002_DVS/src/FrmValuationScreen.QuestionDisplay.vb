' Builds the question display inside PBDisplay. Question data comes from SQL Server stored
' procedures when online, or from an encrypted XML file when Frmlogin.isOffline is set.
' LoadQuestionPanel is the entry point: it looks up a flag into strQflag, clears the panel and
' then dispatches on its strflag argument to one builder or to ShowQuestion. The builders return
' nothing; each assigns the shared _gridLayoutPanel field, and the caller adds that field to a
' container, so the caller resets it before each build. BuildQuestionPanel reads strQflag to
' choose its procedure, so strQflag must be set before it is called. The querying methods share
' _command, _dataAdapter and the _valuation2 connection, and each catches and logs its own errors
' instead of rethrowing them.
Imports System.Data.SqlClient
Imports System.IO
Imports CryptoXML
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Panel that hosts the built question. LoadQuestionPanel clears it before each build, and the
    ''' code here only adds to it after that.
    ''' </summary>
    Public WithEvents PBDisplay As System.Windows.Forms.Panel

    ''' <summary>
    ''' Fetches the question's flag into strQflag, then rebuilds PBDisplay. The builder is chosen by
    ''' the strflag parameter, not by the strQflag just fetched. A strflag value that matches no
    ''' branch leaves the panel cleared and empty.
    ''' </summary>
    Protected Sub LoadQuestionPanel(ByVal strQuestionID As String, ByVal strEntityID As String, _
                                          ByVal strflag As String, ByVal strResponse As String, ByVal strcorrection As String)

        Try

            ' Online path: a scalar lookup keyed by strQPID, the question id and the entity id. If
            ' the procedure returns no rows, ExecuteScalar gives Nothing, and strQflag receives
            ' Nothing.
            If Not Frmlogin.isOffline Then
                _valuation2.OpenConnection()
                ' _command is shared by every query method in this class, so parameters left from
                ' the previous query must be removed before new ones are added.
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt53248Len68()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), strQPID)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt51566Len30(), strQuestionID)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strEntityID)

                _dataAdapter.SelectCommand = _command
                _command.Connection = _valuation2.sqlcon
                strQflag = _command.ExecuteScalar()
            Else
                ' Offline path: the encrypted file is read only when the table is not already in
                ' _dataSet. Reading replaces the whole _dataSet, so any other tables held there
                ' are dropped. If the file does not exist, the table lookup below returns Nothing
                ' and Select throws; the Catch logs it.
                If Not _dataSet.Tables.Contains(StringTable.ReadTextAt14154Len26()) Then
                    Dim strpath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
                    If File.Exists(strpath) Then
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(strpath)
                    End If
                End If
                Dim dtGrid As DataTable = _dataSet.Tables(StringTable.ReadTextAt14154Len26())
                Dim drgrid As DataRow()
                ' The filter expression is built by placing strQPID, the question id and the
                ' entity id as literal text between fixed fragments.
                drgrid = dtGrid.Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt50910Len50() _
                        & strQuestionID & StringTable.ReadTextAt45358Len36() _
                        & strEntityID & StringTable.ReadTextAt784Len2())

                ' Column 3 of the first matching row is the flag. When no row matches, strQflag
                ' keeps the value it had from an earlier call.
                If drgrid.Length <> 0 Then
                    strQflag = drgrid(0)(3).ToString
                End If
            End If
            ' The display is cleared before the new panel is built, so a failure after this point
            ' leaves it empty or partly filled. A builder that fails or finds nothing leaves the
            ' empty panel set here, not the previous question's.
            PBDisplay.Controls.Clear()
            ' A fresh panel is created so that each builder starts empty. If a builder fails or
            ' finds nothing, this empty panel is still added below.
            _gridLayoutPanel = New TableLayoutPanel

            ' Online, BuildQuestionPanel queries the database. Offline, BuildRichTextPanel reads
            ' the file. The arguments shift in the offline call: it receives the entity id as its
            ' question id and the response as its entity id.
            If strflag = StringTable.ReadTextAt13946Len2() Or strflag = StringTable.ReadTextAt0Len2() Then
                If Not Frmlogin.isOffline Then
                    BuildQuestionPanel(strEntityID, strResponse, strcorrection)
                Else
                    BuildRichTextPanel(strEntityID, strResponse, strcorrection)
                End If

                PBDisplay.Controls.Add(_gridLayoutPanel)
            ElseIf strflag = StringTable.ReadTextAt1378Len2() Or strflag = StringTable.ReadTextAt936Len2() Then
                BuildLabelsPanel(strEntityID, strcorrection)
                PBDisplay.Controls.Add(_gridLayoutPanel)
            ElseIf strflag = StringTable.ReadTextAt90Len2() Or strflag = StringTable.ReadTextAt34Len2() Then
                ' This calls the two-argument LoadQuestionPanel overload, not this method.
                LoadQuestionPanel(strEntityID, strcorrection)
                PBDisplay.Controls.Add(_gridLayoutPanel)
            ElseIf strflag = StringTable.ReadTextAt10Len2() Or strflag = StringTable.ReadTextAt122Len2() Then
                ' An empty response is passed. BuildQuestionPanel only uses the response when
                ' strQflag matches the first flag pair.
                BuildQuestionPanel(strEntityID, "", strcorrection)
                PBDisplay.Controls.Add(_gridLayoutPanel)
            ElseIf strflag = StringTable.ReadTextAt3320Len2() Then
                LoadSectionPanel(strEntityID, strcorrection)
                PBDisplay.Controls.Add(_gridLayoutPanel)
            Else
                ' ShowQuestion adds its own container to PBDisplay, so no Add follows this call.
                If strflag = StringTable.ReadTextAt570Len2() Then
                    ShowQuestion(strEntityID)
                End If

            End If

        Catch ex As Exception
            ' Only the author id and the exception message are logged. Nothing is rethrown, so the
            ' caller cannot tell that the build failed.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt49188Len40() & ex.Message)
        Finally
            ' This Finally also runs on the offline path, where no connection was opened; it
            ' closes the connection only if it is open.
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows a question and then a numbered list of related items under it. The first query's
    ''' scalar is either the question text or a marker value that selects an image. The second query
    ''' returns rows that each give an item id (column 0) and a flag (column 3). Each row is built
    ''' by the same builders LoadQuestionPanel uses and placed in a two-column grid.
    ''' </summary>
    Protected Sub ShowQuestion(ByVal strQuestionID As String)

        Try
            Dim tblpnlobj As New TableLayoutPanel
            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt48218Len92()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strQuestionID)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            ' This scalar serves two purposes: it is the display text, unless it equals the marker
            ' value, in which case the question is shown as an image.
            Dim imageflagval As String = _command.ExecuteScalar()
            _valuation2.CloseConnection()

            '-------------------------Display Question ----------------------------------
            Dim richtxtquestion As New RichTextBox
            If imageflagval <> StringTable.ReadTextAt80Len2() Then
                richtxtquestion.Text = imageflagval

                richtxtquestion.BorderStyle = BorderStyle.None
                richtxtquestion.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                ' Short text gets a fixed height of 40; the 70-character cutoff is measured on the
                ' trimmed text.
                If imageflagval.Trim().Length <= 70 Then
                    richtxtquestion.Height = 40
                Else
                    ' Example: 300 characters gives 300/50 = 6, then 6 × 35 − 100 = 110. At 140
                    ' characters the formula gives −2, so Math.Max holds the height at 40. The
                    ' height only rises above 40 past 200 characters.
                    richtxtquestion.Height = Math.Max(40, (Math.Round((CDbl(imageflagval.Trim().Length) / 50), 2) * 35) - 100)
                End If

                richtxtquestion.Width = 360
                richtxtquestion.ReadOnly = True
                richtxtquestion.IsAccessible = False
                richtxtquestion.BackColor = Color.White
                tblpnlobj.ColumnCount = 1
                tblpnlobj.Height = richtxtquestion.Height
                tblpnlobj.Width = 360
            Else


                Dim pictureChartValue As New PictureBox
                Dim chartImgVal As Image
                ' getQuestionImage supplies the file path. If Image.FromFile fails, control jumps
                ' to Catch and nothing is added to PBDisplay.
                chartImgVal = Drawing.Image.FromFile(getQuestionImage(strQuestionID))
                pictureChartValue.Width = chartImgVal.Width
                pictureChartValue.Height = chartImgVal.Height
                pictureChartValue.Image = chartImgVal
                tblpnlobj.ColumnCount = 1
                tblpnlobj.Width = chartImgVal.Width
                tblpnlobj.Height = pictureChartValue.Height
                tblpnlobj.Controls.Add(pictureChartValue, 0, 0)


            End If

            '--------------------------End of Question ----------------------------------


            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt39800Len100()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strQuestionID)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            Dim dsRemarks As New DataSet
            If dsRemarks.Tables.Contains(StringTable.ReadTextAt6000Len18()) Then
                dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Clear()
            End If
            _dataAdapter.Fill(dsRemarks, StringTable.ReadTextAt6000Len18())
            _valuation2.CloseConnection()

            Dim tblpnlRemarks As New TableLayoutPanel

            ' With no rows, tblpnlRemarks stays empty but is still added below at its default
            ' height.
            If dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows.Count <> 0 Then
                tblpnlRemarks.ColumnCount = 2
                ' One extra row is reserved beyond the number of data rows.
                tblpnlRemarks.RowCount = dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows.Count + 1
                tblpnlRemarks.Width = 360
                For _rowIndex = 0 To dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows.Count - 1

                    Dim labelCnt As New Label
                    labelCnt.Width = 20
                    ' Each item is numbered from 1, followed by a fixed suffix.
                    labelCnt.Text = (_rowIndex + 1).ToString & StringTable.ReadTextAt82Len2()

                    labelCnt.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))

                    ' strQflag is overwritten for each row before the builder runs, because
                    ' BuildQuestionPanel reads it to pick its procedure. After the loop, strQflag
                    ' holds the last row's flag.
                    strQflag = dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows(_rowIndex).ItemArray(3).ToString().Trim()
                    ' This reset means a row whose flag matches no branch, or whose builder fails,
                    ' gets a blank panel rather than the previous row's panel.
                    _gridLayoutPanel = New TableLayoutPanel
                    If strQflag = StringTable.ReadTextAt13946Len2() Or strQflag = StringTable.ReadTextAt0Len2() Then
                        ' The nested builders reuse the shared _command and connection. That is
                        ' safe for the loop because dsRemarks has already been filled and the
                        ' connection closed.
                        BuildQuestionPanel(dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows(_rowIndex).ItemArray(0).ToString().Trim(), "", "")
                    ElseIf strQflag = StringTable.ReadTextAt1378Len2() Or strQflag = StringTable.ReadTextAt936Len2() Then
                        BuildLabelsPanel(dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows(_rowIndex).ItemArray(0).ToString().Trim(), "")
                    ElseIf strQflag = StringTable.ReadTextAt90Len2() Or strQflag = StringTable.ReadTextAt34Len2() Then
                        LoadQuestionPanel(dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows(_rowIndex).ItemArray(0).ToString().Trim(), "")
                    ElseIf strQflag = StringTable.ReadTextAt10Len2() Or strQflag = StringTable.ReadTextAt122Len2() Then
                        BuildQuestionPanel(dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows(_rowIndex).ItemArray(0).ToString().Trim(), "", "")
                    ElseIf strQflag = StringTable.ReadTextAt3320Len2() Then
                        LoadSectionPanel(dsRemarks.Tables(StringTable.ReadTextAt6000Len18()).Rows(_rowIndex).ItemArray(0).ToString().Trim(), "")
                    End If

                    ' The remarks grid grows by each item's height. Its width is at least 360 and
                    ' becomes the widest label-plus-panel row.
                    tblpnlRemarks.Height = tblpnlRemarks.Height + _gridLayoutPanel.Height
                    tblpnlRemarks.Width = Math.Max(tblpnlRemarks.Width, labelCnt.Width + _gridLayoutPanel.Width)
                    tblpnlRemarks.Controls.Add(labelCnt, 0, _rowIndex)
                    tblpnlRemarks.Controls.Add(_gridLayoutPanel, 1, _rowIndex)
                Next
            End If

            PBDisplay.AutoScroll = True
            PBDisplay.HorizontalScroll.Enabled = True
            PBDisplay.VerticalScroll.Enabled = True
            ' Example: a 40-high question plus a 200-high remarks grid gives 40 + 200 + 30 = 270.
            tblpnlobj.Height = tblpnlobj.Height + tblpnlRemarks.Height + 30
            ' The text box is added in both branches; in the image branch it carries no text.
            tblpnlobj.Controls.Add(richtxtquestion, 0, 0)
            tblpnlobj.Controls.Add(tblpnlRemarks, 0, 1)
            PBDisplay.Controls.Add(tblpnlobj)

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt34592Len60() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Offline builder. It reads the encrypted file and finds the row matching the question id and
    ''' entity id. If the text column in that row is non-empty, it builds a text box; otherwise it
    ''' loads an image from the offline folder. The result is left in _gridLayoutPanel, and an empty
    ''' entity id or a missing row leaves that field untouched.
    ''' </summary>
    Protected Sub BuildRichTextPanel(ByVal strQuestionID As String, ByVal strEntityID As String, ByVal strcorrection As String)
        Try
            Dim dsOfflineImg As New DataSet
            If dsOfflineImg.Tables.Contains(StringTable.ReadTextAt12570Len38()) Then
                dsOfflineImg.Tables(StringTable.ReadTextAt12570Len38()).Clear()
            End If

            ' The file is read again on every call and is not kept in _dataSet.
            Dim strFullimgpath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
            If File.Exists(strFullimgpath) Then
                dsOfflineImg = _xmlEncryptor.ReadEncryptedXML(strFullimgpath)
            End If


            ' If the file is missing, dsOfflineImg has no tables, so the table lookup returns
            ' Nothing and .Rows throws; the Catch logs this and the panel stays empty.
            If dsOfflineImg.Tables(StringTable.ReadTextAt12570Len38()).Rows.Count > 0 Then
                ' An empty entity id builds nothing and leaves the empty panel that the caller set.
                If strEntityID <> "" Then
                    Dim drImage As DataRow()
                    drImage = dsOfflineImg.Tables(StringTable.ReadTextAt12570Len38()).Select(StringTable.ReadTextAt45370Len24() & strQuestionID _
                                                                      & StringTable.ReadTextAt32520Len36() & strEntityID & StringTable.ReadTextAt784Len2())


                    If drImage.Length <> 0 Then
                        ' This column is looked up by name, not by index like the other lookups.
                        Dim strimgflag As String = drImage(0)(StringTable.ReadTextAt31510Len16()).ToString()
                        If strimgflag <> "" Then
                            Dim quesbox As New RichTextBox

                            ' The correction text comes first, then a fixed separator, then the
                            ' question text.
                            quesbox.Text = strcorrection & StringTable.ReadTextAt8Len2() & strimgflag
                            quesbox.BorderStyle = BorderStyle.None
                            quesbox.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                            If strimgflag.Length <= 70 Then
                                quesbox.Height = 40
                            Else
                                ' Example: 100 characters gives 100/10 × 40 − 100 = 300; 71
                                ' characters gives 7.1 × 40 − 100 = 184.
                                quesbox.Height = (Math.Round((CDbl(strimgflag.Length) / 10), 2) * 40) - 100
                            End If
                            quesbox.Width = 370
                            quesbox.ReadOnly = True
                            quesbox.IsAccessible = False
                            quesbox.BackColor = Color.White
                            Dim tblpnlQues As New TableLayoutPanel
                            tblpnlQues.ColumnCount = 1
                            tblpnlQues.RowCount = 1
                            tblpnlQues.Height = quesbox.Height
                            tblpnlQues.Width = 370
                            tblpnlQues.Controls.Add(quesbox)
                            _gridLayoutPanel = tblpnlQues
                        Else
                            ' An empty text column means the question is shown as an image.
                            Dim quesbox As New RichTextBox

                            quesbox.Text = ""
                            quesbox.BorderStyle = BorderStyle.None
                            quesbox.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                            quesbox.Height = 40
                            quesbox.Width = 370
                            quesbox.ReadOnly = True
                            quesbox.IsAccessible = False
                            quesbox.BackColor = Color.White

                            Dim picbox As New PictureBox
                            Dim readerFrgnImg2 As Image

                            ' The image key is the question id followed directly by the entity id,
                            ' with no separator between them.
                            readerFrgnImg2 = Drawing.Image.FromFile(getQuestionOfflineImage(strQuestionID & strEntityID))
                            picbox.Width = readerFrgnImg2.Width
                            picbox.Height = readerFrgnImg2.Height
                            picbox.Image = readerFrgnImg2
                            picbox.Name = StringTable.ReadTextAt11910Len20()

                            Dim tblpnlFullImg As New TableLayoutPanel
                            tblpnlFullImg.ColumnCount = 1
                            tblpnlFullImg.RowCount = 2
                            tblpnlFullImg.Height = picbox.Height + 50
                            tblpnlFullImg.Width = 360

                            tblpnlFullImg.AutoScroll = True
                            tblpnlFullImg.HorizontalScroll.Enabled = True
                            ' Wide images can scroll sideways. The height is the image height plus
                            ' 50, so vertical scrolling is turned off.
                            tblpnlFullImg.VerticalScroll.Enabled = False

                            ' The text was just set to empty, so only the second branch runs here
                            ' and the picture goes into row 0.
                            If quesbox.Text <> "" Then
                                tblpnlFullImg.Controls.Add(quesbox, 0, 0)
                                tblpnlFullImg.Controls.Add(picbox, 0, 1)

                            ElseIf quesbox.Text = "" Then
                                tblpnlFullImg.Controls.Add(picbox, 0, 0)

                            End If
                            _gridLayoutPanel = tblpnlFullImg
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt30784Len54() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Online builder. It picks a stored procedure from strQflag, with one of three choices
    ''' depending on which flag pair matches and, for the first pair, whether a response is given.
    ''' It fills a DataSet: one result table gives a text panel, more than one gives text plus an
    ''' image. The result is left in _gridLayoutPanel.
    ''' </summary>
    Protected Sub BuildQuestionPanel(ByVal strQuestionID As String, ByVal strResponse As String, ByVal strcorrection As String)
        Try
            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            ' If strQflag matches neither pair, CommandText is not set here and keeps whatever the
            ' previous query left in _command.
            If strQflag = StringTable.ReadTextAt13946Len2() Or strQflag = StringTable.ReadTextAt0Len2() Then
                If strResponse <> "" Then
                    _command.CommandText = StringTable.ReadTextAt29618Len94()
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strQuestionID)
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt40496Len20(), strResponse)
                Else
                    _command.CommandText = StringTable.ReadTextAt27254Len94()
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strQuestionID)
                End If
            ElseIf strQflag = StringTable.ReadTextAt10Len2() Or strQflag = StringTable.ReadTextAt122Len2() Then
                _command.CommandText = StringTable.ReadTextAt25070Len80()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strQuestionID)
            End If
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            ' The connection is closed before Fill. DbDataAdapter.Fill opens a closed connection
            ' itself and closes it again, so the query still runs.
            _valuation2.CloseConnection()

            Dim dsQuestion As New DataSet
            If dsQuestion.Tables.Contains(StringTable.ReadTextAt1492Len16()) Then
                dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Clear()
            End If
            ' When the procedure returns several result sets, Fill names the extra tables by
            ' appending 1, 2 and so on to the given name.
            _dataAdapter.Fill(dsQuestion, StringTable.ReadTextAt1492Len16())

            ' With exactly one table, only text is shown. Rows(0) throws if that table is empty,
            ' and the Catch logs it.
            If dsQuestion.Tables.Count = 1 Then
                Dim quesbox As New RichTextBox
                quesbox.Text = strcorrection & StringTable.ReadTextAt8Len2() & dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim()
                quesbox.BorderStyle = BorderStyle.None
                quesbox.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                If dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim().Length <= 70 Then
                    quesbox.Height = 40
                Else
                    ' Example: a 100-character text gives 100/10 × 40 − 100 = 300 pixels of
                    ' height.
                    quesbox.Height = (Math.Round((CDbl(dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim().Length) / 10), 2) * 40) - 100
                End If
                quesbox.Width = 370
                quesbox.ReadOnly = True
                quesbox.IsAccessible = False
                quesbox.BackColor = Color.White
                Dim tblpnlQues As New TableLayoutPanel
                tblpnlQues.ColumnCount = 1
                tblpnlQues.RowCount = 1
                tblpnlQues.Height = quesbox.Height
                tblpnlQues.Width = 370
                tblpnlQues.Controls.Add(quesbox)
                _gridLayoutPanel = tblpnlQues
            Else
                Dim quesbox As New RichTextBox
                quesbox.Text = dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim()
                quesbox.BorderStyle = BorderStyle.None
                quesbox.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                If dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim().Length <= 70 Then
                    quesbox.Height = 40
                Else
                    ' Example: 140 characters gives 140/70 × 40 = 80; 105 characters gives 60.
                    quesbox.Height = Math.Round((CDbl(dsQuestion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim().Length) / 70), 2) * 40
                End If
                quesbox.Width = 370
                quesbox.ReadOnly = True
                quesbox.IsAccessible = False
                quesbox.BackColor = Color.White

                Dim picbox As New PictureBox
                Dim imgQuestion As Image

                ' The image id is taken from column 0 of the first row of the second result table.
                imgQuestion = Drawing.Image.FromFile(getQuestionImage(dsQuestion.Tables(StringTable.ReadTextAt23440Len18()).Rows(0).ItemArray(0).ToString().Trim()))
                picbox.Width = imgQuestion.Width
                picbox.Height = imgQuestion.Height
                picbox.Image = imgQuestion
                picbox.Name = StringTable.ReadTextAt11910Len20()

                Dim tblpnlFullImg As New TableLayoutPanel
                tblpnlFullImg.ColumnCount = 1
                tblpnlFullImg.RowCount = 2
                tblpnlFullImg.Height = picbox.Height + 50
                tblpnlFullImg.Width = 360

                tblpnlFullImg.AutoScroll = True
                tblpnlFullImg.HorizontalScroll.Enabled = True
                tblpnlFullImg.VerticalScroll.Enabled = False

                ' The text box is placed above the picture only when it has text; otherwise the
                ' picture takes row 0.
                If quesbox.Text <> "" Then
                    tblpnlFullImg.Controls.Add(quesbox, 0, 0)
                    tblpnlFullImg.Controls.Add(picbox, 0, 1)

                ElseIf quesbox.Text = "" Then
                    tblpnlFullImg.Controls.Add(picbox, 0, 0)

                End If
                _gridLayoutPanel = tblpnlFullImg
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt30784Len54() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns Object. The value is passed straight to
    ''' Image.FromFile as a path.
    ''' </summary>
    Public Function getQuestionOfflineImage(ByVal strQID As String)
        Return ScreenHelpers.BuildQuestionFilePath(Me, strQID)

    End Function

    ''' <summary>
    ''' The value from ScreenHelpers.DownloadCourseFile is used as a local file path by
    ''' Image.FromFile.
    ''' </summary>
    Public Function getQuestionImage(ByVal strimageid As String)
        Return ScreenHelpers.DownloadCourseFile(Me, strimageid)

    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object. The value comes from ScreenHelpers, with
    ''' the form passed in.
    ''' </summary>
    Public Function getfolderpathforquestion()
        Return ScreenHelpers.GetBaseDirectoryWithSuffixA(Me)
    End Function

    Public Function getfolderpathforGraph()
        Return ScreenHelpers.GetBaseDirectoryWithSuffixB(Me)
    End Function

    ''' <summary>
    ''' Expects two result sets. Column 2 of row 0 in the first gives the main text; column 2 of
    ''' rows 0 and 1 in the second gives two labelled lines shown under it. The result is left in
    ''' _gridLayoutPanel only when both tables have rows.
    ''' </summary>
    Protected Sub BuildLabelsPanel(ByVal strQuestionID As String, ByVal strcorrection As String)
        Try



            Dim dsRemarks As New DataSet

            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt20152Len82()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strQuestionID)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            If dsRemarks.Tables.Contains(StringTable.ReadTextAt1492Len16()) Then
                dsRemarks.Tables(StringTable.ReadTextAt1492Len16()).Clear()
            End If

            _dataAdapter.Fill(dsRemarks, StringTable.ReadTextAt1492Len16())


            ' Exactly two tables are required; any other count builds nothing.
            If dsRemarks.Tables.Count = 2 Then
                If dsRemarks.Tables(StringTable.ReadTextAt1492Len16()).Rows.Count <> 0 And dsRemarks.Tables(StringTable.ReadTextAt23440Len18()).Rows.Count <> 0 Then
                    Dim remarksTxt As New RichTextBox
                    remarksTxt.Text = strcorrection & StringTable.ReadTextAt8Len2() & dsRemarks.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim()
                    remarksTxt.BorderStyle = BorderStyle.None
                    remarksTxt.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))

                    If dsRemarks.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString().Trim().Length <= 70 Then
                        remarksTxt.Height = 50
                    Else
                        ' Example: 140 characters gives 140/70 × 60 = 120. 71 characters gives
                        ' 1.01 × 60 = 60.6, which the Integer Height rounds to 61.
                        remarksTxt.Height = (Math.Round((CDbl(dsRemarks.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length) / 70), 2) * 60)
                    End If

                    remarksTxt.Width = 360
                    remarksTxt.ReadOnly = True
                    remarksTxt.IsAccessible = False
                    remarksTxt.BackColor = Color.White

                    Dim remarkslbl As New Label

                    remarkslbl.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                    remarkslbl.Text = StringTable.ReadTextAt18562Len10() & dsRemarks.Tables(StringTable.ReadTextAt23440Len18()).Rows(0).ItemArray(2).ToString().Trim()

                    Dim Executionlbl As New Label


                    remarkslbl.Height = 21

                    Executionlbl.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                    Executionlbl.Text = StringTable.ReadTextAt18292Len10() & dsRemarks.Tables(StringTable.ReadTextAt23440Len18()).Rows(1).ItemArray(2).ToString().Trim()
                    Executionlbl.Height = 21


                    Dim tblpnlRemarks As New TableLayoutPanel
                    tblpnlRemarks.ColumnCount = 1
                    tblpnlRemarks.RowCount = 3
                    ' Example: text of at most 70 characters gives 50 + 21 + 21 = 92.
                    tblpnlRemarks.Height = remarksTxt.Height + remarkslbl.Height + Executionlbl.Height
                    tblpnlRemarks.Width = 360


                    tblpnlRemarks.Controls.Add(remarksTxt, 0, 0)
                    tblpnlRemarks.Controls.Add(remarkslbl, 0, 1)
                    tblpnlRemarks.Controls.Add(Executionlbl, 0, 2)

                    _gridLayoutPanel = tblpnlRemarks
                End If
            End If

        Catch ex As Exception
            ' The message is logged and swallowed, so the caller adds whatever _gridLayoutPanel
            ' held before this call.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt18128Len48() & ex.Message)
        Finally
            If _valuation2.sqlcon.State = ConnectionState.Open Then
                _valuation2.CloseConnection()
            End If

        End Try

    End Sub
End Class
