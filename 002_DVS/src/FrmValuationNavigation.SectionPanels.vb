' Builds the question display for a valuation section and hands the finished layout to
' ButtonLayout. Each method runs stored procedures keyed by the section id through the form's
' shared _command, _adapter and _valuation connection. It turns the returned rows into labels,
' rich text boxes and picture boxes placed in nested TableLayoutPanels. LoadQuestionPanels chooses
' its layout by how many result tables the first query fills: a note with sub-questions, or a
' note, a section image and sub-questions. BuildQuestionBox shows a note and sub-questions with
' marks and up to two images each. On any error both methods log it and leave ButtonLayout
' unchanged; the last three members forward to NavigationHelper with this form.
Imports System.Data.SqlClient
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits Form








    ''' <summary>
    ''' Populates the jntsectionLists with the fetched jntsectionlist data
    ''' </summary>
    ''' <param name="QuestionPaperid">jntsectionList id</param>
    ''' <param name="JntsectionListContainer">jntsectionlist container </param>
    ''' <remarks></remarks>
    Protected Sub LoadQuestionPanels(ByVal QuestionPaperid As String, ByVal JntsectionListContainer As String)
        ' Every step, including both queries and every Image.FromFile call, sits in this Try, so
        ' any failure skips the rest of the build and ends in the Catch below.
        Try
            Dim TableSectionList1 As TableLayoutPanel
            Dim TableSectionList As TableLayoutPanel
            ' j is the TableLayoutPanel row index used by the one-table branch. VB starts locals
            ' at 0, so the first sub-question lands on row 0.
            Dim i As Integer
            Dim j As Integer
            Dim lblid As Label
            Dim richtxt1 As RichTextBox
            Dim pb As PictureBox
            Dim panelList As Panel
            Dim img As Image
            Dim SectionListDataSet As DataSet
            ' rowindexcount plays the same row-index role as j, but for the branch taken when the
            ' first query fills more than one table.
            Dim rowindexcount As Int32

            ' The command is only wired here and no query runs. The connection is opened and
            ' closed around the wiring, and the adapter's Fill later opens the closed connection
            ' itself and closes it again.
            _valuation.OpenConnection()
            ' _command is shared by every query in this form. Clearing first stops @PSectionid
            ' from being added a second time, which SQL Server would reject as a duplicate
            ' parameter.
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure

            _command.CommandText = "Sp_Select_QuestionList"

            _command.Parameters.AddWithValue("@PSectionid", QuestionPaperid)

            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            _valuation.CloseConnection()

            ' A new DataSet for each query means no rows from a previously shown section carry
            ' over into this one.
            SectionListDataSet = New DataSet
            If SectionListDataSet.Tables.Contains("tblQuestionlist") Then
                SectionListDataSet.Tables("tblQuestionlist").Clear()
            End If
            ' The author id prefixes the log entries written just before and just after the fill,
            ' so each query can be matched to the user who opened the section.
            _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt49480Length218())
            ' Fill names the first result set tblQuestionlist. Any further result sets from the
            ' procedure get tables with numbered names, and that table count selects the branch
            ' below.
            _adapter.Fill(SectionListDataSet, "tblQuestionlist")
            _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt9644Length216())
            ' A single result table gives the layout of a note plus sub-questions. Any other count
            ' takes the Else branch, which also loads a section image.
            If SectionListDataSet.Tables.Count = 1 Then

                Dim note As New RichTextBox

                ' Column 2 of the first row is the note text, prefixed by the container name. An
                ' empty result makes Rows(0) throw, which the Catch handles.
                note.Text = JntsectionListContainer & " Note: " & SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(2).ToString.Trim

                note.BorderStyle = 0
                note.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                If SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then

                    note.Height = 50
                Else
                    ' Heights grow by 60 pixels for each 70 characters of note text. For example,
                    ' 100 characters gives 100/70 ≈ 1.43, times 60 is 85.8, and CInt makes that
                    ' 86; 140 characters gives 120.
                    note.Height = CInt(Math.Round((SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(2).ToString.Trim.Length / 70), 2) * 60)
                End If

                note.Width = 360
                note.ReadOnly = True
                note.IsAccessible = False
                note.BackColor = Color.White

                ' The second query reuses the same command and parameter value. This is why the
                ' parameters are cleared again before the new value is added.
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure

                _command.CommandText = "Sp_Select_Subquestion"

                _command.Parameters.AddWithValue("@PSectionid", QuestionPaperid)

                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                _valuation.CloseConnection()

                ' The first query's DataSet is dropped here, so everything needed from it, the
                ' note text, must already be built above.
                SectionListDataSet = New DataSet
                If SectionListDataSet.Tables.Contains("tblQuestionsubquestion") Then
                    SectionListDataSet.Tables("tblQuestionsubquestion").Clear()
                End If
                _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt1454Length216())
                _adapter.Fill(SectionListDataSet, "tblQuestionsubquestion")
                _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt31808Length214())

                'viewing jntsectionlist 
                panelList = New Panel
                panelList.Width = 360
                ' With no sub-question rows, panelList stays empty at width 360, and the note is
                ' shown alone.
                If SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count > 0 Then
                    TableSectionList = New TableLayoutPanel
                    TableSectionList.Width = 360
                    ' This RowCount is only a starting value. With the default grow style the
                    ' panel adds rows when an index passes it, which happens when a sub-question
                    ' takes two rows.
                    TableSectionList.RowCount = SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count
                    TableSectionList.ColumnCount = 2

                    For i = 0 To SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count - 1
                        lblid = New Label
                        ' The row's label text comes from QuestionNumberState.getcharacter for the
                        ' zero-based row position, not from any column of the data.
                        lblid.Text = QuestionNumberState.getcharacter(i)
                        lblid.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                        lblid.TextAlign = ContentAlignment.MiddleCenter
                        lblid.Width = 50

                        richtxt1 = New RichTextBox
                        richtxt1.Text = SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim
                        richtxt1.BorderStyle = 0
                        richtxt1.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                        If SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim.Length <= 65 Then
                            richtxt1.Height = 50
                        Else
                            ' This uses the same scaling as the note, but per 65 characters. For
                            ' example, 130 characters gives 2.00 × 60 = 120 pixels, and 65 or
                            ' fewer characters stay at 50.
                            richtxt1.Height = CInt(Math.Round((SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim.Length / 65), 2) * 60)
                        End If

                        richtxt1.Width = 340
                        richtxt1.ReadOnly = True
                        richtxt1.IsAccessible = False
                        richtxt1.BackColor = Color.White


                        pb = New PictureBox 'question  image
                        ' Column 3 holds an image name that getQuestionImage turns into a path.
                        ' When it is blank, the PictureBox keeps no image and its default size.
                        If SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then
                            img = Image.FromFile(getQuestionImage((SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim)))
                            pb.Width = img.Width
                            pb.Height = img.Height
                            pb.Image = img
                        End If


                        ' Every pass after the first adds 1 to j, whether i is odd or even. Row 0
                        ' stays at 0, so each sub-question starts one row below where the previous
                        ' one ended.
                        If i Mod 2 <> 0 Or i = 0 Then
                            If i = 0 Then
                                j += 0
                            Else
                                j += 1
                            End If
                        Else
                            j += 1
                        End If

                        ' Only three mixes are placed: text with image, image alone, or text
                        ' alone. A row with neither adds nothing, but j still advances, leaving
                        ' that table row empty.
                        If richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then

                            TableSectionList.Controls.Add(lblid, 0, j)
                            TableSectionList.Controls.Add(richtxt1, 1, j)

                            ' The image goes one row below its text, in the text column. The j +=
                            ' 1 at the top of the next pass then moves past this row, so two
                            ' sub-questions never share a row.
                            j += 1
                            TableSectionList.Controls.Add(pb, 1, j)

                            ' The table's height is built up from the controls it receives, on top
                            ' of its starting height, because these TableLayoutPanels are not
                            ' auto-sized.
                            TableSectionList.Height += richtxt1.Height + pb.Height + lblid.Height

                        Else
                            If richtxt1.Text = "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then

                                TableSectionList.Controls.Add(lblid, 0, j)
                                TableSectionList.Controls.Add(pb, 1, j)
                                TableSectionList.Height += pb.Height + lblid.Height

                            ElseIf richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim = "" Then

                                TableSectionList.Controls.Add(lblid, 0, j)
                                TableSectionList.Controls.Add(richtxt1, 1, j)
                                TableSectionList.Height += richtxt1.Height + lblid.Height

                            End If

                        End If

                    Next

                    ' A 50 pixel margin is added below the last row. The panel is then made as
                    ' tall as the table so that none of the table is clipped.
                    TableSectionList.Height += 50
                    panelList.Height = TableSectionList.Height


                    panelList.Controls.Add(TableSectionList)


                End If

                ''Creating container of (Each section and jntsectionList) table
                TableSectionList1 = New TableLayoutPanel
                ' The outer container is a single column holding the note in row 0 and the
                ' sub-question panel in row 1. It has a fixed height of 450 and no scrolling.
                TableSectionList1.ColumnCount = 1
                TableSectionList1.RowCount = 2
                TableSectionList1.Height = 450
                TableSectionList1.Width = 370
                TableSectionList1.Controls.Add(note, 0, 0)
                TableSectionList1.Controls.Add(panelList, 0, 1)

                ' This is set only after the whole layout is built, so a failure part way leaves
                ' the empty panel that the caller set.
                ButtonLayout = TableSectionList1
            Else
                ' Reached when the first query filled more than one table. Only tblQuestionlist is
                ' read here, and its first row supplies both the note and the section image.
                Dim note As New RichTextBox

                ' Unlike the one-table branch, the note here carries no container-name prefix. An
                ' empty note leads to a different placement further down.
                note.Text = SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(2).ToString.Trim
                note.BorderStyle = 0
                note.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                If SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    note.Height = 50
                Else
                    note.Height = CInt(Math.Round((SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(2).ToString.Trim.Length / 70), 2) * 60)
                End If

                note.Width = 360
                note.ReadOnly = True
                note.IsAccessible = False
                note.BackColor = Color.White


                Dim sectionPicture As New PictureBox
                Dim sectionImage As Image
                ' Column 0 of the first row names the section image. The name is not checked for
                ' blank, so a missing or unreadable file throws and the whole build falls to the
                ' Catch.
                sectionImage = Image.FromFile(getQuestionImage((SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(0).ToString.Trim)))
                sectionPicture.Width = sectionImage.Width
                sectionPicture.Height = sectionImage.Height
                sectionPicture.Image = sectionImage

                ' The sub-question query here matches the one in the one-table branch, using the
                ' same procedure and parameter.
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure

                _command.CommandText = "Sp_Select_Subquestion"

                _command.Parameters.AddWithValue("@PSectionid", QuestionPaperid)

                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                _valuation.CloseConnection()

                SectionListDataSet = New DataSet
                If SectionListDataSet.Tables.Contains("tblQuestionsubquestion") Then
                    SectionListDataSet.Tables("tblQuestionsubquestion").Clear()
                End If
                _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt1454Length216())
                _adapter.Fill(SectionListDataSet, "tblQuestionsubquestion")
                _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt31808Length214())

                'viewing jntsectionlist 

                Dim subQuestionPanel As New Panel
                ' This branch uses slightly wider sizes than the other: the panel and text are 350
                ' wide and the inner table is 370.
                subQuestionPanel.Width = 350
                If SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count > 0 Then

                    TableSectionList = New TableLayoutPanel

                    TableSectionList.Width = 370
                    TableSectionList.RowCount = SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count
                    TableSectionList.ColumnCount = 2

                    For i = 0 To SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count - 1
                        lblid = New Label
                        lblid.Text = QuestionNumberState.getcharacter(i)
                        lblid.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                        lblid.TextAlign = ContentAlignment.MiddleCenter
                        lblid.Width = 50

                        richtxt1 = New RichTextBox
                        richtxt1.Text = SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim
                        richtxt1.BorderStyle = 0
                        richtxt1.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                        If SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim.Length <= 65 Then
                            richtxt1.Height = 50
                        Else
                            richtxt1.Height = CInt(Math.Round((SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim.Length / 65), 2) * 60)
                        End If

                        richtxt1.Width = 350
                        richtxt1.ReadOnly = True
                        richtxt1.IsAccessible = False
                        richtxt1.BackColor = Color.White

                        pb = New PictureBox 'question  image
                        If SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then ' jntsectionList are having imagepath in table.
                            img = Image.FromFile(getQuestionImage((SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim)))
                            pb.Width = img.Width
                            pb.Height = img.Height
                            pb.Image = img
                        End If


                        ' This is the same row stepping as with j above. rowindexcount is not used
                        ' elsewhere, so it starts at 0 for row 0.
                        If i Mod 2 <> 0 Or i = 0 Then
                            If i = 0 Then
                                rowindexcount += 0
                            Else
                                rowindexcount += 1
                            End If
                        Else
                            rowindexcount += 1
                        End If


                        ' The placement rules match the one-table branch: text with image takes
                        ' two rows, and a row with neither places nothing.
                        If richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then

                            TableSectionList.Controls.Add(lblid, 0, rowindexcount)
                            TableSectionList.Controls.Add(richtxt1, 1, rowindexcount)

                            rowindexcount += 1
                            TableSectionList.Controls.Add(pb, 1, rowindexcount)

                            TableSectionList.Height += richtxt1.Height + pb.Height + lblid.Height

                        Else
                            If richtxt1.Text = "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then

                                TableSectionList.Controls.Add(lblid, 0, rowindexcount)
                                TableSectionList.Controls.Add(pb, 1, rowindexcount)
                                TableSectionList.Height += pb.Height + lblid.Height

                            ElseIf richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim = "" Then

                                TableSectionList.Controls.Add(lblid, 0, rowindexcount)
                                TableSectionList.Controls.Add(richtxt1, 1, rowindexcount)
                                TableSectionList.Height += richtxt1.Height + lblid.Height

                            End If

                        End If

                    Next


                    ' This is the same 50 pixel bottom margin and panel sizing as in the one-table
                    ' branch.
                    TableSectionList.Height += 50
                    subQuestionPanel.Height = TableSectionList.Height


                    subQuestionPanel.Controls.Add(TableSectionList)


                End If

                'Creating container of (Each section and jntsectionList) table

                Dim TableSectionList11 As New TableLayoutPanel
                ' Unlike the one-table container, this one scrolls. Content taller or wider than
                ' 450 by 370, such as a large section image, can still be reached.
                TableSectionList11.AutoScroll = True
                TableSectionList11.HorizontalScroll.Enabled = True
                TableSectionList11.VerticalScroll.Enabled = True
                TableSectionList11.ColumnCount = 1
                TableSectionList11.RowCount = 3
                TableSectionList11.Height = 450
                TableSectionList11.Width = 370
                ' When the note is empty, the section image and sub-questions move up one row, so
                ' no blank row is left at the top.
                If note.Text <> "" Then
                    TableSectionList11.Controls.Add(note, 0, 0)
                    TableSectionList11.Controls.Add(sectionPicture, 0, 1)
                    TableSectionList11.Controls.Add(subQuestionPanel, 0, 2)
                Else
                    TableSectionList11.Controls.Add(sectionPicture, 0, 0)
                    TableSectionList11.Controls.Add(subQuestionPanel, 0, 1)
                End If

                ' ButtonLayout is set only after the whole container is built, the same as in the
                ' one-table branch.
                ButtonLayout = TableSectionList11


            End If


        Catch ex As Exception
            ' Any failure ends here, including an empty result where Rows(0) is read. Only the
            ' author id and the message are logged, and ButtonLayout keeps the empty panel that
            ' the caller set, so the previous section's questions are not shown.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt82924Len62() & ex.Message)
        Finally
            ' The connection is closed only if something left it open. This covers an exception
            ' thrown between OpenConnection and CloseConnection.
            If _valuation.sqlcon.State = ConnectionState.Open Then

                _valuation.CloseConnection()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Populates the jntsectionLists with the fetched jntsectionlist data
    ''' </summary>
    ''' <param name="QuestionPaperid">jntsectionList id</param>
    ''' <param name="JntsectionListContainer">jntsectionlist container </param>
    ''' <remarks></remarks>
    Protected Sub BuildQuestionBox(ByVal QuestionPaperid As String, ByVal JntsectionListContainer As String)
        Try
            Dim i As Integer
            Dim j As Integer

            Dim lblid As Label

            Dim SectionListDataSet As DataSet

            ' This method has a single layout path with no table-count check. The first query is
            ' Sppickquestion_Noimage_Validate rather than Sp_Select_QuestionList.
            _valuation.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = "Sppickquestion_Noimage_Validate"
            _command.Parameters.AddWithValue("@PSectionid", QuestionPaperid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            _valuation.CloseConnection()

            SectionListDataSet = New DataSet
            If SectionListDataSet.Tables.Contains("tblQuestionlist") Then
                SectionListDataSet.Tables("tblQuestionlist").Clear()
            End If
            ' No log entries surround the fills in this method, unlike LoadQuestionPanels.
            _adapter.Fill(SectionListDataSet, "tblQuestionlist")

            'viewing jntsectionlist's note
            Dim note As New RichTextBox
            ' The note text here comes from column 1, not column 2. An empty result makes Rows(0)
            ' throw, so ButtonLayout is left unchanged.
            note.Text = JntsectionListContainer & " Note: " & SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(1).ToString.Trim
            note.BorderStyle = 0
            note.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
            If SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(1).ToString.Trim.Length <= 70 Then
                note.Height = 50
            Else
                ' Uses the same 70-character scaling as LoadQuestionPanels. For example, 210
                ' characters gives 3.00 × 60 = 180 pixels.
                note.Height = CInt(Math.Round((SectionListDataSet.Tables("tblQuestionlist").Rows(0).ItemArray(1).ToString.Trim.Length / 70), 2) * 60)
            End If

            note.Width = 360
            note.ReadOnly = True
            note.IsAccessible = False
            note.BackColor = Color.White

            _valuation.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            ' This reuses the shared command again, so clearing the parameters is needed before
            ' @PSectionid is added a second time.
            _command.CommandText = "SpPickSub_Question_Noimage_Validate"
            _command.Parameters.AddWithValue("@PSectionid", QuestionPaperid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            _valuation.CloseConnection()

            SectionListDataSet = New DataSet
            If SectionListDataSet.Tables.Contains("tblQuestionsubquestion") Then
                SectionListDataSet.Tables("tblQuestionsubquestion").Clear()
            End If
            _adapter.Fill(SectionListDataSet, "tblQuestionsubquestion")

            'viewing jntsectionlist 
            Dim subQuestionPanel As New Panel
            subQuestionPanel.Width = 360
            If SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count > 0 Then
                Dim TableSectionList As New TableLayoutPanel
                TableSectionList.Width = 360
                TableSectionList.RowCount = SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count
                ' The three columns hold the question number, the text or column 3 image, and the
                ' marks or column 5 image.
                TableSectionList.ColumnCount = 3

                For i = 0 To SectionListDataSet.Tables("tblQuestionsubquestion").Rows.Count - 1
                    lblid = New Label
                    ' The number label takes column 1 of the row plus a fixed suffix from
                    ' StringTable. It does not use the generated character that LoadQuestionPanels
                    ' uses.
                    lblid.Text = SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(1).ToString.Trim & StringTable.ReadTextAt18294Len4()
                    lblid.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    lblid.TextAlign = ContentAlignment.MiddleCenter

                    lblid.Width = 50

                    ' The text is a Label here, not a RichTextBox, and no height is computed for
                    ' it. Long text keeps the label's default height.
                    Dim richtxt1 As New Label
                    richtxt1.Text = SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(2).ToString.Trim
                    richtxt1.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    richtxt1.TextAlign = ContentAlignment.MiddleCenter

                    Dim lblmarks As New Label
                    ' Column 4 supplies the marks shown in the third column.
                    lblmarks.Text = SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(4).ToString.Trim
                    lblmarks.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    lblmarks.TextAlign = ContentAlignment.MiddleCenter

                    Dim pb As New PictureBox
                    If SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" Then
                        Dim img As Image = Image.FromFile(getQuestionImage(SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim))
                        pb.Width = img.Width
                        pb.Height = img.Height
                        pb.Image = img
                    End If

                    Dim pb1 As New PictureBox
                    ' Column 5 names a second image. It is loaded the same way as the column 3
                    ' image and sits in the marks column.
                    If SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim <> "" Then
                        Dim img As Image = Image.FromFile(getQuestionImage(SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim))
                        pb1.Width = img.Width
                        pb1.Height = img.Height
                        pb1.Image = img
                    End If


                    ' This is the same stepping as in LoadQuestionPanels: j stays 0 for the first
                    ' row and grows by 1 before each later row.
                    If i Mod 2 <> 0 Or i = 0 Then
                        If i = 0 Then
                            j += 0
                        Else
                            j += 1
                        End If
                    Else
                        j += 1
                    End If

                    ' The columns hold the number, then text or the column 3 image, then marks or
                    ' the column 5 image. Only five mixes are placed: all four present (two rows),
                    ' both images only, text with marks, text with the column 5 image, and the
                    ' column 3 image with marks. Any other mix places the number, text and marks
                    ' on one row and any images on the next.
                    If richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" And lblmarks.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim <> "" Then
                        TableSectionList.Controls.Add(lblid, 0, j)
                        TableSectionList.Controls.Add(richtxt1, 1, j)
                        TableSectionList.Controls.Add(lblmarks, 2, j)
                        j += 1
                        TableSectionList.Controls.Add(pb, 1, j)
                        TableSectionList.Controls.Add(pb1, 2, j)
                        ' The added height counts the text, the column 5 image and the number
                        ' label. The column 3 image height is not included.
                        TableSectionList.Height += richtxt1.Height + pb1.Height + lblid.Height
                    Else
                        If richtxt1.Text = "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" And lblmarks.Text = "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim <> "" Then
                            TableSectionList.Controls.Add(lblid, 0, j)
                            TableSectionList.Controls.Add(pb, 1, j)
                            TableSectionList.Controls.Add(pb1, 2, j)
                            TableSectionList.Height += pb.Height + lblid.Height
                        Else

                            If richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim = "" And lblmarks.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim = "" Then
                                TableSectionList.Controls.Add(lblid, 0, j)
                                TableSectionList.Controls.Add(richtxt1, 1, j)
                                TableSectionList.Controls.Add(lblmarks, 2, j)
                                TableSectionList.Height += richtxt1.Height + lblid.Height
                            Else

                                If richtxt1.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim = "" And lblmarks.Text = "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim <> "" Then
                                    TableSectionList.Controls.Add(lblid, 0, j)
                                    TableSectionList.Controls.Add(richtxt1, 1, j)
                                    TableSectionList.Controls.Add(pb1, 2, j)
                                    TableSectionList.Height += pb1.Height + lblid.Height
                                Else

                                    If richtxt1.Text = "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(3).ToString.Trim <> "" And lblmarks.Text <> "" And SectionListDataSet.Tables("tblQuestionsubquestion").Rows(i).ItemArray(5).ToString.Trim = "" Then
                                        TableSectionList.Controls.Add(lblid, 0, j)
                                        TableSectionList.Controls.Add(pb, 1, j)
                                        TableSectionList.Controls.Add(lblmarks, 2, j)
                                        TableSectionList.Height += pb.Height + lblid.Height
                                    Else
                                        ' This branch covers every mix the checks above miss, for
                                        ' example text with marks and only the column 3 image.
                                        ' Number, text and marks go on one row, even when text or
                                        ' marks are blank.
                                        TableSectionList.Controls.Add(lblid, 0, j)
                                        TableSectionList.Controls.Add(richtxt1, 1, j)
                                        TableSectionList.Controls.Add(lblmarks, 2, j)
                                        TableSectionList.Height += richtxt1.Height + lblid.Height
                                        ' A second row is used only when at least one image
                                        ' actually loaded, so a row with no images takes a single
                                        ' table row.
                                        If pb.Image IsNot Nothing Or pb1.Image IsNot Nothing Then
                                            j += 1
                                            TableSectionList.Controls.Add(pb, 1, j)
                                            TableSectionList.Controls.Add(pb1, 2, j)
                                            ' Both images share one row, so the taller of the two
                                            ' sets the height added. For example, images 80 and
                                            ' 120 high add 120.
                                            TableSectionList.Height += Math.Max(pb.Height, pb1.Height)
                                        End If
                                    End If

                                End If

                            End If

                        End If
                    End If



                Next

                ' A 50 pixel bottom margin is added, and the panel is sized to the full table
                ' height.
                TableSectionList.Height += 50
                subQuestionPanel.Height = TableSectionList.Height


                subQuestionPanel.Controls.Add(TableSectionList)


            End If

            'Creating container of (Each section and jntsectionList) table
            Dim TableSectionList1 As New TableLayoutPanel
            ' This is a fixed, non-scrolling two-row container, like the one-table layout in
            ' LoadQuestionPanels, but 360 wide.
            TableSectionList1.ColumnCount = 1
            TableSectionList1.RowCount = 2
            TableSectionList1.Height = 450
            TableSectionList1.Width = 360
            TableSectionList1.Controls.Add(note, 0, 0)
            TableSectionList1.Controls.Add(subQuestionPanel, 0, 1)


            ' ButtonLayout changes only when every step above succeeded.
            ButtonLayout = TableSectionList1

        Catch ex As Exception
            ' Only the author id, a fixed message and the exception message are logged. The partly
            ' built controls are dropped.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt78004Len44() & ex.Message)
        Finally
            ' The connection is closed here if an exception left it open between OpenConnection
            ' and CloseConnection.
            If _valuation.sqlcon.State = ConnectionState.Open Then

                _valuation.CloseConnection()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Passes this form and both ids to NavigationHelper.LookupStoredValue and returns its result
    ''' unchanged as Object.
    ''' </summary>
    Public Function getmark(ByVal strQuestionsectionid As String, ByVal strQuestionid As String) As Object
        Return NavigationHelper.LookupStoredValue(Me, strQuestionsectionid, strQuestionid)
    End Function

    ''' <summary>
    ''' Passes this form and the question number to NavigationHelper.LookupTableValue and returns
    ''' whatever that lookup gives.
    ''' </summary>
    Public Function getevaluatedmark(ByVal StrQuestionNum As String) As Object
        Return NavigationHelper.LookupTableValue(Me, StrQuestionNum)
    End Function

    ''' <summary>
    ''' Hands this form to NavigationHelper.ReloadAndNavigate to reload and navigate; it does no
    ''' work of its own.
    ''' </summary>
    Public Sub loadAll()
        NavigationHelper.ReloadAndNavigate(Me)
    End Sub


End Class
