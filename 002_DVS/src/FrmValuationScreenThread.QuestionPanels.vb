' Builds the form's question display, ItemPanel, either from an encrypted XML file read from the
' application folder or from stored-procedure results fetched through the form's shared _command
' and _dataAdapter. Each builder makes a read-only RichTextBox whose height grows with the text
' length, may add a PictureBox loaded from a path resolved by ScreenHelper, and places them in a
' single-column TableLayoutPanel that replaces ItemPanel. Any exception is logged with
' Frmlogin.authorid and leaves ItemPanel as it was before the call. Each finally block closes
' Database.sqlcon if it is still open, so the connection does not stay open between calls.
Imports log4net
Imports System.Data.SqlClient
Imports CryptoXML
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter
    ''' <summary>
    ''' Reads the question rows from an encrypted XML file and builds a text panel or an image panel
    ''' for the row that matches the scheme and stream. If no row matches, or strstreams is empty,
    ''' ItemPanel is not touched.
    ''' </summary>
    Protected Sub BuildOfflineQuestionPanel(ByVal strscheme As String, ByVal strstreams As String, ByVal strCount As String)
        Dim dsImage As DataSet
        Try
            dsImage = New DataSet
            If dsImage.Tables.Contains(StringTable.ReadTextAt12570Len38()) = True Then
                dsImage.Tables(StringTable.ReadTextAt12570Len38()).Clear()
            End If

            Dim filePath As String
            filePath = AppDomain.CurrentDomain.BaseDirectory.ToString & StringTable.ReadTextAt46594Len36()
            If System.IO.File.Exists(filePath) = True Then
                ' The decrypted DataSet replaces the empty one, so the table lookup below depends
                ' entirely on the file's contents.
                dsImage = _xmlEncryptor.ReadEncryptedXML(filePath)
            End If

            ' If the encrypted file is absent, dsImage has no such table, this lookup yields
            ' Nothing and the exception is logged, so ItemPanel keeps the empty panel that the
            ' caller set.
            If dsImage.Tables(StringTable.ReadTextAt12570Len38()).Rows.Count > 0 Then

                ' With no stream value, no filter can be built, so the method ends without
                ' building a panel.
                If Not strstreams = "" Then
                    Dim dtraRawQuestion() As DataRow
                    ' The filter expression is built by joining strscheme and strstreams between
                    ' fixed StringTable fragments. Only the first matching row is used below.
                    dtraRawQuestion = dsImage.Tables(StringTable.ReadTextAt12570Len38()).Select(StringTable.ReadTextAt45370Len24() & strscheme & StringTable.ReadTextAt32520Len36() & strstreams & StringTable.ReadTextAt784Len2())

                    ' A nonzero Integer converts to True here, so any match enters the block.
                    If dtraRawQuestion.Length Then
                        Dim imgFile As String
                        imgFile = dtraRawQuestion(0)(StringTable.ReadTextAt31510Len16()).ToString
                        ' A non-empty text column gives a text-only panel; an empty one means the
                        ' question is shown as a picture.
                        If Not imgFile = "" Then

                            Dim ltrquestion As New System.Windows.Forms.RichTextBox
                            ltrquestion.Text = CType(strCount, String) + StringTable.ReadTextAt8Len2() + imgFile
                            ltrquestion.BorderStyle = BorderStyle.None
                            ltrquestion.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))

                            ' Up to 70 characters fit in one 40-pixel box. Longer text uses
                            ' length/10*40-100, so 200 characters give 20*40-100 = 700 and 71
                            ' characters give 7.1*40-100 = 184.
                            If imgFile.Length <= 70 Then
                                ltrquestion.Height = 40
                            Else
                                ltrquestion.Height = CType(Math.Round(imgFile.Length / 10, 2) * 40 - 100, Integer)
                            End If
                            ltrquestion.Width = 370
                            ltrquestion.ReadOnly = True
                            ltrquestion.IsAccessible = False
                            ltrquestion.BackColor = Color.White


                            Dim Quesload As New TableLayoutPanel
                            Quesload.ColumnCount = 1
                            Quesload.RowCount = 1
                            Quesload.Height = ltrquestion.Height
                            Quesload.Width = 370
                            Quesload.Controls.Add(ltrquestion)
                            ' Assigning a new TableLayoutPanel replaces whatever ItemPanel held
                            ' before.
                            Me.ItemPanel = Quesload

                        Else

                            Dim ltrquestion As New System.Windows.Forms.RichTextBox
                            ltrquestion.Text = ""
                            ltrquestion.BorderStyle = BorderStyle.None
                            ltrquestion.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))

                            ltrquestion.Height = 40

                            ltrquestion.Width = 370
                            ltrquestion.ReadOnly = True
                            ltrquestion.IsAccessible = False
                            ltrquestion.BackColor = Color.White



                            Dim questionPictureBox As New PictureBox
                            Dim imageFolder As Image
                            ' The image path comes from the scheme and stream joined as one key,
                            ' through ScreenHelper.BuildQuestionFilePath. A missing or unreadable
                            ' file makes Image.FromFile throw, and the Catch block logs it.
                            imageFolder = Image.FromFile(getQuestionOfflineImage(strscheme + strstreams))
                            questionPictureBox.Width = imageFolder.Width
                            questionPictureBox.Height = imageFolder.Height
                            questionPictureBox.Image = imageFolder
                            questionPictureBox.Name = StringTable.ReadTextAt11910Len20()

                            Dim Quesload As New TableLayoutPanel
                            Quesload.ColumnCount = 1
                            Quesload.RowCount = 2
                            ' The panel is 50 pixels taller than the image so that the text row
                            ' can sit above it; horizontal scrolling handles images wider than 360
                            ' pixels.
                            Quesload.Height = questionPictureBox.Height + 50
                            Quesload.Width = 360
                            Quesload.AutoScroll = True
                            Quesload.HorizontalScroll.Enabled = True
                            Quesload.VerticalScroll.Enabled = False

                            ' Text was set to empty in this branch, so the picture is placed in
                            ' row 0.
                            If Not ltrquestion.Text = "" Then
                                Quesload.Controls.Add(ltrquestion, 0, 0)
                                Quesload.Controls.Add(questionPictureBox, 0, 1)
                            ElseIf ltrquestion.Text = "" Then
                                Quesload.Controls.Add(questionPictureBox, 0, 0)
                            End If


                            Me.ItemPanel = Quesload

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt30784Len54() + ex.Message)
        Finally
            ' This closes the shared connection if an earlier call left it open, even though this
            ' path reads no database.
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads one question through a stored procedure chosen by strQflag and builds a text panel, or
    ''' a text and image panel. If strQflag matches none of the four values, CommandText keeps
    ''' whatever the shared _command last held, with no parameters.
    ''' </summary>
    Protected Sub BuildQuestionPanel(ByVal strscheme As String, ByVal strstreams As String, ByVal strQcount As String)
        Try
            Database.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            If Me.strQflag = StringTable.ReadTextAt13946Len2() Or Me.strQflag = StringTable.ReadTextAt0Len2() Then

                ' With a stream value, the procedure is filtered by both scheme and stream;
                ' without one, by scheme alone.
                If Not (strstreams = System.String.Empty) Then
                    _command.CommandText = StringTable.ReadTextAt29618Len94()

                    _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strscheme)
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt40496Len20(), strstreams)
                Else

                    _command.CommandText = StringTable.ReadTextAt27254Len94()
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strscheme)
                End If
            ElseIf Me.strQflag = StringTable.ReadTextAt10Len2() Or Me.strQflag = StringTable.ReadTextAt122Len2() Then

                _command.CommandText = StringTable.ReadTextAt25070Len80()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strscheme)
            End If
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            ' The connection is closed before Fill. DataAdapter.Fill opens a closed connection
            ' itself and closes it again afterwards.
            Database.CloseConnection()

            Dim dsQuesion As DataSet
            dsQuesion = New DataSet
            If dsQuesion.Tables.Contains(StringTable.ReadTextAt1492Len16()) = True Then
                dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Clear()
            End If
            ' Each result set the procedure returns becomes one table in the DataSet, so
            ' Tables.Count below tells how many sets came back.
            _dataAdapter.Fill(dsQuesion, StringTable.ReadTextAt1492Len16())

            ' A single result set means the question has only text; a second set carries the image
            ' identifier.
            If dsQuesion.Tables.Count = 1 Then

                Dim ltrquestion As New System.Windows.Forms.RichTextBox
                ' The question text is the third column of the first row, with the count and a
                ' separator in front. An empty result makes Rows(0) throw, which is logged.
                ltrquestion.Text = CType(strQcount, String) + StringTable.ReadTextAt8Len2() + dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim()
                ltrquestion.BorderStyle = BorderStyle.None
                ltrquestion.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))


                If dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length <= 70 Then
                    ltrquestion.Height = 40
                Else
                    ' This uses the same sizing rule as the offline builder: 150 characters give
                    ' 15*40-100 = 500 pixels.
                    ltrquestion.Height = CType(Math.Round(dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length / 10, 2) * 40 - 100, Integer)
                End If

                ltrquestion.Width = 370
                ltrquestion.ReadOnly = True
                ltrquestion.IsAccessible = False
                ltrquestion.BackColor = Color.White


                Dim Quesload As New TableLayoutPanel
                Quesload.ColumnCount = 1
                Quesload.RowCount = 1
                Quesload.Height = ltrquestion.Height
                Quesload.Width = 370
                Quesload.Controls.Add(ltrquestion)
                Me.ItemPanel = Quesload

            Else


                Dim ltrquestion As New System.Windows.Forms.RichTextBox
                ' In the image case the text has no count prefix.
                ltrquestion.Text = dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim()
                ltrquestion.BorderStyle = BorderStyle.None
                ltrquestion.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))

                If dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length <= 70 Then
                    ltrquestion.Height = 40
                Else
                    ' Here the divisor is 70 and nothing is subtracted: 140 characters give 2*40 =
                    ' 80 pixels, and 71 characters give round(1.01)*40 = 40.4, which becomes 40.
                    ltrquestion.Height = CType(Math.Round(dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length / 70, 2) * 40, Integer)
                End If


                ltrquestion.Width = 370
                ltrquestion.ReadOnly = True
                ltrquestion.IsAccessible = False
                ltrquestion.BackColor = Color.White

                Dim questionPictureBox As New PictureBox
                Dim ImageFolder As Image
                ' The first column of the second table's first row is passed to
                ' ScreenHelper.DownloadQuestionFile, which returns a local path for
                ' Image.FromFile.
                ImageFolder = Image.FromFile(getQuestionImage(dsQuesion.Tables(StringTable.ReadTextAt23440Len18()).Rows(0).ItemArray(0).ToString.Trim))

                questionPictureBox.Width = ImageFolder.Width
                questionPictureBox.Height = ImageFolder.Height
                questionPictureBox.Image = ImageFolder
                questionPictureBox.Name = StringTable.ReadTextAt11910Len20()

                Dim Quesload As New TableLayoutPanel
                Quesload.ColumnCount = 1
                Quesload.RowCount = 2
                Quesload.Height = questionPictureBox.Height + 50
                Quesload.Width = 360
                Quesload.AutoScroll = True
                Quesload.HorizontalScroll.Enabled = True
                Quesload.VerticalScroll.Enabled = False

                If Not ltrquestion.Text = "" Then
                    Quesload.Controls.Add(ltrquestion, 0, 0)
                    Quesload.Controls.Add(questionPictureBox, 0, 1)
                ElseIf ltrquestion.Text = "" Then
                    Quesload.Controls.Add(questionPictureBox, 0, 0)
                End If


                Me.ItemPanel = Quesload

            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt30784Len54() + ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' There is no As clause, so the function returns Object; the result is the path from
    ''' ScreenHelper.BuildQuestionFilePath for a scheme-plus-stream key.
    ''' </summary>
    Public Function getQuestionOfflineImage(ByVal strQID As String)
        Return ScreenHelper.BuildQuestionFilePath(Me, strQID)
    End Function
    ''' <summary>
    ''' Obtains the picture file through ScreenHelper and returns its path for Image.FromFile.
    ''' </summary>
    Public Function getQuestionImage(ByVal strimageid As String)
        Return ScreenHelper.DownloadQuestionFile(Me, strimageid)
    End Function
    ''' <summary>
    ''' Passes this form to ScreenHelper to get the data folder path.
    ''' </summary>
    Public Function getfolderpathforquestion()
        Return ScreenHelper.GetDataFolderPath(Me)
    End Function
    ''' <summary>
    ''' Passes this form to ScreenHelper to get the backup folder path.
    ''' </summary>
    Public Function getfolderpathforGraph()
        Return ScreenHelper.GetBackupFolderPath(Me)
    End Function
    ''' <summary>
    ''' Builds a summary panel with the question text and two labels from the two result sets of a
    ''' scheme-filtered procedure. It builds nothing unless exactly two sets arrive and both have
    ''' rows.
    ''' </summary>
    Protected Sub BuildSummaryPanel(ByVal strscheme As String, ByVal strQcount As String)
        Try
            Database.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt20152Len82()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), strscheme)
            _dataAdapter.SelectCommand = _command
            ' Unlike BuildQuestionPanel, the connection stays open for Fill, so Fill leaves it
            ' open and the Finally block closes it.
            _command.Connection = Database.sqlcon
            Dim dsQuesion As DataSet
            dsQuesion = New DataSet
            If dsQuesion.Tables.Contains(StringTable.ReadTextAt1492Len16()) = True Then
                dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Clear()
            End If
            _dataAdapter.Fill(dsQuesion, StringTable.ReadTextAt1492Len16())

            If dsQuesion.Tables.Count = 2 Then
                ' Only emptiness is checked. The second table still needs at least two rows,
                ' because Rows(1) is read below; with one row the exception is logged.
                If Not (dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows.Count = 0) And Not (dsQuesion.Tables(StringTable.ReadTextAt23440Len18()).Rows.Count = 0) Then
                    Dim ltrquestion As New System.Windows.Forms.RichTextBox
                    ltrquestion.Text = CType(strQcount, String) + StringTable.ReadTextAt8Len2() + dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim()
                    ltrquestion.BorderStyle = BorderStyle.None
                    ltrquestion.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))


                    If dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length <= 70 Then
                        ltrquestion.Height = 50
                    Else
                        ' Up to 70 characters get 50 pixels; longer text gets length/70*60, so 140
                        ' characters give 2*60 = 120.
                        ltrquestion.Height = CType(Math.Round(dsQuesion.Tables(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim().Length / 70, 2) * 60, Integer)
                    End If

                    ltrquestion.Width = 360
                    ltrquestion.ReadOnly = True
                    ltrquestion.IsAccessible = False
                    ltrquestion.BackColor = Color.White

                    Dim Label1 As New System.Windows.Forms.Label
                    Label1.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    ' Label1 shows a StringTable prefix plus the third column of the second
                    ' table's first row; Label2 does the same for its second row.
                    Label1.Text = StringTable.ReadTextAt18562Len10() + dsQuesion.Tables(StringTable.ReadTextAt23440Len18()).Rows(0).ItemArray(2).ToString.Trim


                    Dim Label2 As New System.Windows.Forms.Label
                    Label1.Height = 21

                    Label2.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, CType(255, Byte))
                    Label2.Text = StringTable.ReadTextAt18292Len10() + dsQuesion.Tables(StringTable.ReadTextAt23440Len18()).Rows(1).ItemArray(2).ToString.Trim



                    Label2.Height = 21

                    Dim Quesload As New TableLayoutPanel
                    Quesload.ColumnCount = 1
                    Quesload.RowCount = 3
                    ' The panel height is the sum of its three rows, for example 50 + 21 + 21 = 92
                    ' for short text.
                    Quesload.Height = ltrquestion.Height + Label1.Height + Label2.Height
                    Quesload.Width = 360
                    Quesload.Controls.Add(ltrquestion, 0, 0)
                    Quesload.Controls.Add(Label1, 0, 1)
                    Quesload.Controls.Add(Label2, 0, 2)
                    Me.ItemPanel = Quesload
                End If
            End If
        Catch ex As Exception
            ' Uses a separate log text from the question builders, so summary failures can be told
            ' apart in the log.
            _logger.Error(Frmlogin.authorid + StringTable.ReadTextAt18128Len48() + ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub

End Class
