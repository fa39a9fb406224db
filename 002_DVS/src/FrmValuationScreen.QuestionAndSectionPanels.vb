' Builds the read-only question and section displays of the valuation screen as Windows Forms
' layouts filled from stored-procedure results. LoadQuestionPanel and LoadSectionPanel both reuse
' the form's shared _command, _dataAdapter and _valuation2 connection. For each query they clear
' the parameters, set a procedure name and one id parameter, then fill a fresh DataSet. Text,
' letter or number labels, and any images named in the rows become RichTextBox, Label and
' PictureBox controls stacked in TableLayoutPanels, and the finished outer panel is stored in
' _gridLayoutPanel. Errors are logged rather than rethrown, a Finally block closes the connection
' if it is still open, and the three public members at the end hand their work to ScreenHelpers.
Imports System.Security.Cryptography
Imports log4net
Imports System.Data.SqlClient
Imports System.Data
Imports System.Linq
Imports System.ComponentModel
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Runs two queries for the question: the first gives its text from column 2 of row 0, the
    ''' second its options. When the first fill yields exactly one table, the question number is
    ''' prefixed to the text, and the options follow in a two-column grid of letter plus text or
    ''' image. Otherwise the text is shown without the number, with a picture named in column 0 of
    ''' another table, in a scrollable three-row layout.
    ''' </summary>
    Protected Sub LoadQuestionPanel(ByVal questionId As String, ByVal questionNo As String)
        ' Row cursors into the option grids. Being locals, they start at zero on every call, and
        ' the loops below advance them per option.
        Dim optionRow As Integer
        Dim choiceRow As Integer
        Try
            ' The shared command is reset before each use. Clearing the parameters stops the id
            ' added for an earlier query from staying on the command.
            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = CStr(StringTable.ReadTextAt9720Len108())
            _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), questionId)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            ' The connection is closed again before Fill. A DbDataAdapter opens a closed
            ' connection itself for the fill and closes it afterwards, so the query still runs.
            _valuation2.CloseConnection()
            Dim dsQuestion As New DataSet
            If dsQuestion.Tables.Contains(CStr(StringTable.ReadTextAt1492Len16())) Then dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Clear()
            ' Fill stores the first result set under the given table name. Any further result sets
            ' from the procedure are added as extra tables with numbered names, which is what the
            ' table count test below tells apart.
            _dataAdapter.Fill(dsQuestion, CStr(StringTable.ReadTextAt1492Len16()))
            ' Exactly one table selects the numbered layout. Any other count, including extra
            ' result sets, takes the Else branch with a question picture.
            If dsQuestion.Tables.Count = 1 Then
                Dim rtbQuestion As New RichTextBox
                ' Row 0 is read without a row check. An empty result throws here and ends in the
                ' Catch, so this call never reaches its assignment to _gridLayoutPanel.
                rtbQuestion.Text = questionNo & CStr(StringTable.ReadTextAt8Len2()) & dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim()
                rtbQuestion.BorderStyle = BorderStyle.None
                rtbQuestion.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                ' Height grows with text length in units of 70 characters. Up to 70 gives 50
                ' pixels. 140 gives 140/70 = 2.00 × 60 = 120. 100 gives 1.428…, rounded to 1.43 ×
                ' 60 = 85.8 and converted to 86. Just past the limit, 71 characters give 1.01 × 60
                ' = 60.6, or 61.
                If dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim().Length <= 70 Then
                    rtbQuestion.Height = 50
                Else
                    rtbQuestion.Height = CInt(Math.Round(dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim().Length / 70, 2) * 60)
                End If
                rtbQuestion.Width = 360
                rtbQuestion.ReadOnly = True
                rtbQuestion.IsAccessible = False
                rtbQuestion.BackColor = Color.White
                ' Second query, with the same id parameter name and a different procedure, returns
                ' the options. Column 2 holds the option text and column 3 an image name.
                _valuation2.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = CStr(StringTable.ReadTextAt1530Len106())
                _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), questionId)
                _dataAdapter.SelectCommand = _command
                _command.Connection = _valuation2.sqlcon
                _valuation2.CloseConnection()
                Dim dsOptions As New DataSet
                If dsOptions.Tables.Contains(CStr(StringTable.ReadTextAt1574Len14())) Then dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Clear()
                _dataAdapter.Fill(dsOptions, CStr(StringTable.ReadTextAt1574Len14()))
                ' The options panel is always created, so with no option rows the question still
                ' shows above an empty panel.
                Dim pnlOptions As New Panel
                pnlOptions.Width = 360
                If dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count > 0 Then
                    Dim tlpOptions As New TableLayoutPanel
                    tlpOptions.Width = 360
                    tlpOptions.RowCount = dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count
                    tlpOptions.ColumnCount = 2
                    For k As Integer = 0 To dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count - 1
                        Dim lblOption As New Label
                        ' The label shows whatever _questionNumber.getcharacter returns for the
                        ' option's zero-based position k.
                        lblOption.Text = CStr(_questionNumber.getcharacter(k))
                        lblOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                        lblOption.TextAlign = ContentAlignment.MiddleCenter
                        lblOption.Width = 50
                        Dim rtbOption As New RichTextBox
                        rtbOption.Text = dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(2).ToString().Trim()
                        rtbOption.BorderStyle = BorderStyle.None
                        rtbOption.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                        ' Option text is measured in units of 65 characters rather than 70. 65 or
                        ' fewer gives 50 pixels, 130 gives 2.00 × 60 = 120, and 100 gives 1.54 ×
                        ' 60 = 92.4, converted to 92.
                        If dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(2).ToString().Trim().Length <= 65 Then
                            rtbOption.Height = 50
                        Else
                            rtbOption.Height = CInt(Math.Round(dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(2).ToString().Trim().Length / 65, 2) * 60)
                        End If
                        rtbOption.Width = 340
                        rtbOption.ReadOnly = True
                        rtbOption.IsAccessible = False
                        rtbOption.BackColor = Color.White
                        Dim picOption As New PictureBox
                        ' A picture is loaded only when column 3 holds a non-blank name.
                        ' getQuestionImage turns that name into the path passed to Image.FromFile,
                        ' and a missing or unreadable file throws into the Catch. The box is then
                        ' sized to the image's own pixel size.
                        If dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(3).ToString().Trim() <> "" Then
                            Dim imgOption As Image = Image.FromFile(CStr(getQuestionImage(dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(3).ToString().Trim())))
                            picOption.Width = imgOption.Width
                            picOption.Height = imgOption.Height
                            picOption.Image = imgOption
                        End If
                        ' For any k above zero both branches add one, so the first option stays at
                        ' the starting row and each later option moves down one row. Example:
                        ' option 0 with text and image uses rows 0 and 1, option 1 with text only
                        ' sits at row 2, and option 2 at row 3.
                        If k Mod 2 <> 0 Or k = 0 Then
                            If k = 0 Then
                                optionRow = optionRow
                            Else
                                optionRow += 1
                            End If
                        Else
                            optionRow += 1
                        End If
                        ' There are three layouts, chosen by content. Text and image puts the
                        ' letter and text on one row and the picture under the text on the next
                        ' row. Image only puts the picture beside the letter. Text only puts the
                        ' text beside the letter. An option with neither adds no controls, yet the
                        ' next option still moves down a row. The grid height is the running sum
                        ' of the placed controls' heights, starting from its default height.
                        If rtbOption.Text <> "" And dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(3).ToString().Trim() <> "" Then
                            tlpOptions.Controls.Add(lblOption, 0, optionRow)
                            tlpOptions.Controls.Add(rtbOption, 1, optionRow)
                            optionRow += 1
                            tlpOptions.Controls.Add(picOption, 1, optionRow)
                            tlpOptions.Height = tlpOptions.Height + rtbOption.Height + picOption.Height + lblOption.Height
                        ElseIf rtbOption.Text = "" And dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(3).ToString().Trim() <> "" Then
                            tlpOptions.Controls.Add(lblOption, 0, optionRow)
                            tlpOptions.Controls.Add(picOption, 1, optionRow)
                            tlpOptions.Height = tlpOptions.Height + picOption.Height + lblOption.Height
                        ElseIf rtbOption.Text <> "" And dsOptions.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(k).ItemArray(3).ToString().Trim() = "" Then
                            tlpOptions.Controls.Add(lblOption, 0, optionRow)
                            tlpOptions.Controls.Add(rtbOption, 1, optionRow)
                            tlpOptions.Height = tlpOptions.Height + rtbOption.Height + lblOption.Height
                        End If
                    Next
                    ' After the loop 50 pixels are added, and the panel takes the grid's final
                    ' height so the whole grid fits inside it.
                    tlpOptions.Height = tlpOptions.Height + 50
                    pnlOptions.Height = tlpOptions.Height
                    pnlOptions.Controls.Add(tlpOptions)
                End If
                ' The outer layout is fixed at 370 by 450 pixels, with the question in row 0 and
                ' the options panel in row 1. Unlike the layout built in the Else branch, it does
                ' not scroll.
                Dim tlpMain As New TableLayoutPanel
                tlpMain.ColumnCount = 1
                tlpMain.RowCount = 2
                tlpMain.Height = 450
                tlpMain.Width = 370
                tlpMain.Controls.Add(rtbQuestion, 0, 0)
                tlpMain.Controls.Add(pnlOptions, 0, 1)
                ' Assigned only after the whole layout is built, so a failure part-way leaves the
                ' empty panel that the caller set.
                _gridLayoutPanel = tlpMain
            Else
                ' In this branch the text has no question-number prefix but uses the same
                ' length-based height as above.
                Dim rtbQuestionText As New RichTextBox
                rtbQuestionText.Text = dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim()
                rtbQuestionText.BorderStyle = BorderStyle.None
                rtbQuestionText.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                If dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim().Length <= 70 Then
                    rtbQuestionText.Height = 50
                Else
                    rtbQuestionText.Height = CInt(Math.Round(dsQuestion.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(2).ToString().Trim().Length / 70, 2) * 60)
                End If
                rtbQuestionText.Width = 360
                rtbQuestionText.ReadOnly = True
                rtbQuestionText.IsAccessible = False
                rtbQuestionText.BackColor = Color.White
                Dim picQuestion As New PictureBox
                ' The question picture is loaded unconditionally from column 0, row 0 of the table
                ' fetched under this name. If that table or row is absent, or the file cannot be
                ' read, the exception reaches the Catch.
                Dim imgQuestion As Image = Image.FromFile(CStr(getQuestionImage(dsQuestion.Tables(CStr(StringTable.ReadTextAt23440Len18())).Rows(0).ItemArray(0).ToString().Trim())))
                picQuestion.Width = imgQuestion.Width
                picQuestion.Height = imgQuestion.Height
                picQuestion.Image = imgQuestion
                ' Same options query as in the one-table branch, read into its own DataSet.
                _valuation2.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = CStr(StringTable.ReadTextAt1530Len106())
                _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), questionId)
                _dataAdapter.SelectCommand = _command
                _command.Connection = _valuation2.sqlcon
                _valuation2.CloseConnection()
                Dim dsChoices As New DataSet
                If dsChoices.Tables.Contains(CStr(StringTable.ReadTextAt1574Len14())) Then dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Clear()
                _dataAdapter.Fill(dsChoices, CStr(StringTable.ReadTextAt1574Len14()))
                Dim pnlChoices As New Panel
                ' Widths differ from the one-table branch: choice text is 350 wide and its grid
                ' 370, inside a 350-wide panel.
                pnlChoices.Width = 350
                If dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count > 0 Then
                    Dim tlpChoices As New TableLayoutPanel
                    tlpChoices.Width = 370
                    tlpChoices.RowCount = dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count
                    tlpChoices.ColumnCount = 2
                    For j As Integer = 0 To dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count - 1
                        Dim lblChoice As New Label
                        lblChoice.Text = CStr(_questionNumber.getcharacter(j))
                        lblChoice.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                        lblChoice.TextAlign = ContentAlignment.MiddleCenter
                        lblChoice.Width = 50
                        Dim rtbChoice As New RichTextBox
                        rtbChoice.Text = dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(2).ToString().Trim()
                        rtbChoice.BorderStyle = BorderStyle.None
                        rtbChoice.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 13.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                        If dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(2).ToString().Trim().Length <= 65 Then
                            rtbChoice.Height = 50
                        Else
                            rtbChoice.Height = CInt(Math.Round(dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(2).ToString().Trim().Length / 65, 2) * 60)
                        End If
                        rtbChoice.Width = 350
                        rtbChoice.ReadOnly = True
                        rtbChoice.IsAccessible = False
                        rtbChoice.BackColor = Color.White
                        Dim picChoice As New PictureBox
                        If dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(3).ToString().Trim() <> "" Then
                            Dim imgChoice As Image = Image.FromFile(CStr(getQuestionImage(dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(3).ToString().Trim())))
                            picChoice.Width = imgChoice.Width
                            picChoice.Height = imgChoice.Height
                            picChoice.Image = imgChoice
                        End If
                        ' Same row stepping as the option loop: one row per choice after the
                        ' first, plus one extra after a choice that has both text and image.
                        If j Mod 2 <> 0 Or j = 0 Then
                            If j = 0 Then
                                choiceRow = choiceRow
                            Else
                                choiceRow += 1
                            End If
                        Else
                            choiceRow += 1
                        End If
                        If rtbChoice.Text <> "" And dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(3).ToString().Trim() <> "" Then
                            tlpChoices.Controls.Add(lblChoice, 0, choiceRow)
                            tlpChoices.Controls.Add(rtbChoice, 1, choiceRow)
                            choiceRow += 1
                            tlpChoices.Controls.Add(picChoice, 1, choiceRow)
                            tlpChoices.Height = tlpChoices.Height + rtbChoice.Height + picChoice.Height + lblChoice.Height
                        ElseIf rtbChoice.Text = "" And dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(3).ToString().Trim() <> "" Then
                            tlpChoices.Controls.Add(lblChoice, 0, choiceRow)
                            tlpChoices.Controls.Add(picChoice, 1, choiceRow)
                            tlpChoices.Height = tlpChoices.Height + picChoice.Height + lblChoice.Height
                        ElseIf rtbChoice.Text <> "" And dsChoices.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(j).ItemArray(3).ToString().Trim() = "" Then
                            tlpChoices.Controls.Add(lblChoice, 0, choiceRow)
                            tlpChoices.Controls.Add(rtbChoice, 1, choiceRow)
                            tlpChoices.Height = tlpChoices.Height + rtbChoice.Height + lblChoice.Height
                        End If
                    Next
                    tlpChoices.Height = tlpChoices.Height + 50
                    pnlChoices.Height = tlpChoices.Height
                    pnlChoices.Controls.Add(tlpChoices)
                End If
                Dim tlpContent As New TableLayoutPanel
                ' This layout scrolls both ways, so content larger than 370 by 450 can still be
                ' reached.
                tlpContent.AutoScroll = True
                tlpContent.HorizontalScroll.Enabled = True
                tlpContent.VerticalScroll.Enabled = True
                tlpContent.ColumnCount = 1
                tlpContent.RowCount = 3
                tlpContent.Height = 450
                tlpContent.Width = 370
                ' With blank question text the text box is left out. The picture and choices move
                ' up one row, and the third row stays empty.
                If rtbQuestionText.Text <> "" Then
                    tlpContent.Controls.Add(rtbQuestionText, 0, 0)
                    tlpContent.Controls.Add(picQuestion, 0, 1)
                    tlpContent.Controls.Add(pnlChoices, 0, 2)
                Else
                    tlpContent.Controls.Add(picQuestion, 0, 0)
                    tlpContent.Controls.Add(pnlChoices, 0, 1)
                End If
                _gridLayoutPanel = tlpContent
            End If
        Catch ex As Exception
            ' The error is logged with the logged-in author id and the exception message, then
            ' swallowed. The caller gets no exception, and _gridLayoutPanel is not replaced by
            ' this call.
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt82924Len62()) & ex.Message)
        Finally
            ' Runs after both success and failure. Checking the state first means CloseConnection
            ' is called only on an open connection.
            If _valuation2.sqlcon.State = ConnectionState.Open Then _valuation2.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a section display in two queries. The first gives the section text from column 1 of
    ''' row 0, shown with the section number prefixed. The second gives pairs shown in a
    ''' three-column grid of number, left item and right item. Each side is text (columns 2 and 4)
    ''' or an image named in columns 3 and 5, and column 1 supplies the number label.
    ''' </summary>
    Protected Sub LoadSectionPanel(ByVal sectionId As String, ByVal sectionNo As String)
        ' Row cursor for the pairs grid. Being a local, it is zero at the start of each call.
        Dim pairRow As Integer
        Try
            ' Same reset-then-fill pattern on the shared command as in LoadQuestionPanel, with the
            ' section id under the same parameter name.
            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = CStr(StringTable.ReadTextAt81480Len78())
            _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), sectionId)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            _valuation2.CloseConnection()
            Dim dsSection As New DataSet
            If dsSection.Tables.Contains(CStr(StringTable.ReadTextAt1492Len16())) Then dsSection.Tables(CStr(StringTable.ReadTextAt1492Len16())).Clear()
            _dataAdapter.Fill(dsSection, CStr(StringTable.ReadTextAt1492Len16()))
            Dim rtbSection As New RichTextBox
            ' Unlike the question queries, the section text comes from column 1. An empty result
            ' throws on Rows(0) and goes to the Catch.
            rtbSection.Text = sectionNo & CStr(StringTable.ReadTextAt8Len2()) & dsSection.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(1).ToString().Trim()
            rtbSection.BorderStyle = BorderStyle.None
            rtbSection.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
            ' Same 70-character sizing as the question text: 210 characters give 3.00 × 60 = 180
            ' pixels.
            If dsSection.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(1).ToString().Trim().Length <= 70 Then
                rtbSection.Height = 50
            Else
                rtbSection.Height = CInt(Math.Round(dsSection.Tables(CStr(StringTable.ReadTextAt1492Len16())).Rows(0).ItemArray(1).ToString().Trim().Length / 70, 2) * 60)
            End If
            rtbSection.Width = 360
            rtbSection.ReadOnly = True
            rtbSection.IsAccessible = False
            rtbSection.BackColor = Color.White
            _valuation2.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = CStr(StringTable.ReadTextAt79444Len68())
            _command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt44740Len22()), sectionId)
            _dataAdapter.SelectCommand = _command
            _command.Connection = _valuation2.sqlcon
            _valuation2.CloseConnection()
            Dim dsPairs As New DataSet
            If dsPairs.Tables.Contains(CStr(StringTable.ReadTextAt1574Len14())) Then dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Clear()
            _dataAdapter.Fill(dsPairs, CStr(StringTable.ReadTextAt1574Len14()))
            Dim pnlPairs As New Panel
            pnlPairs.Width = 360
            ' With no pair rows the panel stays empty and only the section text appears.
            If dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count > 0 Then
                Dim tlpPairs As New TableLayoutPanel
                tlpPairs.Width = 360
                tlpPairs.RowCount = dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count
                tlpPairs.ColumnCount = 3
                For i As Integer = 0 To dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows.Count - 1
                    Dim lblNumber As New Label
                    ' The number label is column 1 followed by a fixed suffix from the string
                    ' table.
                    lblNumber.Text = dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(1).ToString().Trim() & CStr(StringTable.ReadTextAt18294Len4())
                    lblNumber.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                    lblNumber.TextAlign = ContentAlignment.MiddleCenter
                    lblNumber.Width = 50
                    Dim lblLeft As New Label
                    lblLeft.Text = dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(2).ToString().Trim()
                    lblLeft.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                    lblLeft.TextAlign = ContentAlignment.MiddleCenter
                    Dim lblRight As New Label
                    lblRight.Text = dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(4).ToString().Trim()
                    lblRight.Font = New Font(CStr(StringTable.ReadTextAt59916Len14()), 14.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(255))
                    lblRight.TextAlign = ContentAlignment.MiddleCenter
                    Dim picLeft As New PictureBox
                    ' Each side gets a picture only when its image column is non-blank, and the
                    ' box takes the image's own size. A bad file throws into the Catch.
                    If dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim() <> "" Then
                        Dim imgLeft As Image = Image.FromFile(CStr(getQuestionImage(dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim())))
                        picLeft.Width = imgLeft.Width
                        picLeft.Height = imgLeft.Height
                        picLeft.Image = imgLeft
                    End If
                    Dim picRight As New PictureBox
                    If dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim() <> "" Then
                        Dim imgRight As Image = Image.FromFile(CStr(getQuestionImage(dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim())))
                        picRight.Width = imgRight.Width
                        picRight.Height = imgRight.Height
                        picRight.Image = imgRight
                    End If
                    ' Same stepping as the question grids: one row per pair after the first, plus
                    ' one more after a pair that shows texts and images on both sides.
                    If i Mod 2 <> 0 Or i = 0 Then
                        If i = 0 Then
                            pairRow = pairRow
                        Else
                            pairRow += 1
                        End If
                    Else
                        pairRow += 1
                    End If
                    ' Five content mixes are laid out. Both sides with text and image put the
                    ' texts on one row and the images on the next. The others are images on both
                    ' sides, texts on both sides, left text with right image, and left image with
                    ' right text. Any other mix places nothing for that pair, yet the row still
                    ' advances. In this first branch the added height counts the left label, the
                    ' right picture and the number label.
                    If lblLeft.Text <> "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim() <> "" And lblRight.Text <> "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim() <> "" Then
                        tlpPairs.Controls.Add(lblNumber, 0, pairRow)
                        tlpPairs.Controls.Add(lblLeft, 1, pairRow)
                        tlpPairs.Controls.Add(lblRight, 2, pairRow)
                        pairRow += 1
                        tlpPairs.Controls.Add(picLeft, 1, pairRow)
                        tlpPairs.Controls.Add(picRight, 2, pairRow)
                        tlpPairs.Height = tlpPairs.Height + lblLeft.Height + picRight.Height + lblNumber.Height
                    ElseIf lblLeft.Text = "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim() <> "" And lblRight.Text = "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim() <> "" Then
                        tlpPairs.Controls.Add(lblNumber, 0, pairRow)
                        tlpPairs.Controls.Add(picLeft, 1, pairRow)
                        tlpPairs.Controls.Add(picRight, 2, pairRow)
                        tlpPairs.Height = tlpPairs.Height + picLeft.Height + lblNumber.Height
                    ElseIf lblLeft.Text <> "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim() = "" And lblRight.Text <> "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim() = "" Then
                        tlpPairs.Controls.Add(lblNumber, 0, pairRow)
                        tlpPairs.Controls.Add(lblLeft, 1, pairRow)
                        tlpPairs.Controls.Add(lblRight, 2, pairRow)
                        tlpPairs.Height = tlpPairs.Height + lblLeft.Height + lblNumber.Height
                    ElseIf lblLeft.Text <> "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim() = "" And lblRight.Text = "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim() <> "" Then
                        tlpPairs.Controls.Add(lblNumber, 0, pairRow)
                        tlpPairs.Controls.Add(lblLeft, 1, pairRow)
                        tlpPairs.Controls.Add(picRight, 2, pairRow)
                        tlpPairs.Height = tlpPairs.Height + picRight.Height + lblNumber.Height
                    ElseIf lblLeft.Text = "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(3).ToString().Trim() <> "" And lblRight.Text <> "" And dsPairs.Tables(CStr(StringTable.ReadTextAt1574Len14())).Rows(i).ItemArray(5).ToString().Trim() = "" Then
                        tlpPairs.Controls.Add(lblNumber, 0, pairRow)
                        tlpPairs.Controls.Add(picLeft, 1, pairRow)
                        tlpPairs.Controls.Add(lblRight, 2, pairRow)
                        tlpPairs.Height = tlpPairs.Height + picLeft.Height + lblNumber.Height
                    End If
                Next
                ' As with the question grids, 50 pixels are added after the loop and the panel
                ' matches the grid height.
                tlpPairs.Height = tlpPairs.Height + 50
                pnlPairs.Height = tlpPairs.Height
                pnlPairs.Controls.Add(tlpPairs)
            End If
            ' Fixed 360 by 450 outer layout without scrolling: section text in row 0, pairs panel
            ' in row 1.
            Dim tlpSection As New TableLayoutPanel
            tlpSection.ColumnCount = 1
            tlpSection.RowCount = 2
            tlpSection.Height = 450
            tlpSection.Width = 360
            tlpSection.Controls.Add(rtbSection, 0, 0)
            tlpSection.Controls.Add(pnlPairs, 0, 1)
            ' Assigned only after the whole layout is built, so a failure part-way leaves the
            ' empty panel that the caller set.
            _gridLayoutPanel = tlpSection
        Catch ex As Exception
            ' Logged and swallowed as in LoadQuestionPanel, but with a different message from the
            ' string table.
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt78004Len44()) & ex.Message)
        Finally
            ' Closes the connection only if it is still open when the method ends.
            If _valuation2.sqlcon.State = ConnectionState.Open Then _valuation2.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Returns Object, so callers must convert the result themselves. The lookup is done by
    ''' ScreenHelpers.QueryStoredValue for this form.
    ''' </summary>
    Public Function getmark(ByVal strQuestionsectionid As String, ByVal strQuestionid As String) As Object
        ' Both ids are passed on unchanged, section id first and question id second, with no
        ' conversion here.
        Return ScreenHelpers.QueryStoredValue(Me, strQuestionsectionid, strQuestionid)
    End Function

    ''' <summary>
    ''' The lookup by question number is done by ScreenHelpers.FindEvaluatedMark for this form. The result
    ''' is Object and needs converting by the caller.
    ''' </summary>
    Public Function getevaluatedmark(ByVal StrQuestionNum As String) As Object
        ' The question number string is passed on unchanged, with no trimming or conversion in
        ' this form.
        Return ScreenHelpers.FindEvaluatedMark(Me, StrQuestionNum)
    End Function

    ''' <summary>
    ''' The reload of this form's state is done entirely by ScreenHelpers.ShowLoadedPages.
    ''' </summary>
    Public Sub ShowLoadedPages()
        ' This form does nothing before or after the helper call; it only passes itself in.
        ScreenHelpers.ShowLoadedPages(Me)
    End Sub
End Class
