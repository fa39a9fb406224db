' Builds the on-screen view of one question and its options inside the PBDisplay panel. It reads
' from the database through stored procedures on the shared _command and _adapter, or from an
' encrypted XML file in the application folder when Frmlogin.isOffline is set. ShowQuestionDetails
' is the entry point: it sets the shared strQflag field, clears PBDisplay, puts a fresh empty
' TableLayoutPanel in ButtonLayout and hands off to one builder chosen by the question subtype.
' Builders leave their finished layout in ButtonLayout instead of returning it, and
' BuildFlaggedContent picks its procedure from strQflag, so strQflag must be set before it runs.
' BuildQuestionPanel repeats this set-flag, build, read-ButtonLayout cycle once per option row.
Imports System.Data.SqlClient
Imports DVSComponents
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
'Updated Encryption library call
Imports CryptoXML
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form


#Region "Declaration"
#End Region

#Region "Display When No network and No local "
    ''' <summary>
    ''' To Display a message when the applicatin is neither online nor offline and displaying 
    ''' that here is no offline data for %username%
    ''' </summary>
    ''' <param name="evalid"></param>
    ''' <param name="qid"></param>
    ''' <param name="strquestionsubtype"></param>
    ''' <remarks></remarks>
    Protected Sub ShowQuestionDetails(ByVal evalid As String, ByVal qid As String, ByVal strquestionsubtype As String, ByVal strdatatype As String, ByVal strlengthrqd As String)
        ' Resolves the question's flag into strQflag, then rebuilds the display for the subtype.
        ' When the offline lookup finds no row, strQflag keeps its value from the previous call,
        ' and the builders called below still read it.
        Dim dRow() As DataRow
        Dim strStudOfflinePath As String


        Try
            ' Online, the flag is one scalar from a stored procedure keyed by strQPID, evalid and
            ' qid; ExecuteScalar returns the first column of the first row.
            If Frmlogin.isOffline = False Then
                _valuation.OpenConnection()
                _command.Parameters.Clear()
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.ReadTextAt53248Len68()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt85808Len10(), strQPID)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt51566Len30(), evalid)
                _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
                _adapter.SelectCommand = _command
                _command.Connection = _valuation.sqlcon
                strQflag = CType(_command.ExecuteScalar(), String)
            Else
                ' The offline table is loaded from the encrypted file only once and then reused
                ' from _dataSet. If the file is absent, Tables.Item returns Nothing, the Select
                ' below throws, and the Catch logs it before anything on screen has been cleared.
                If Not _dataSet.Tables.Contains(StringTable.ReadTextAt14154Len26()) Then
                    strStudOfflinePath = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
                    If File.Exists(strStudOfflinePath) Then
                        _dataSet = _xmlEncryptor.ReadEncryptedXML(strStudOfflinePath)

                    End If
                End If
                Dim dt As DataTable = _dataSet.Tables.Item(StringTable.ReadTextAt14154Len26())
                ' The filter is assembled from StringTable pieces around strQPID, evalid and qid.
                ' Only the first matching row is used, and its fourth column (index 3) becomes the
                ' flag.
                dRow = dt.Select(StringTable.ReadTextAt24674Len12() & strQPID & StringTable.ReadTextAt50910Len50() & evalid & StringTable.ReadTextAt45358Len36() & qid & StringTable.ReadTextAt784Len2())
                If dRow.Length <> 0 Then
                    strQflag = dRow(0)(3).ToString()
                End If
            End If
            ' From here the panel is rebuilt. Resetting ButtonLayout means a builder that finds no
            ' data leaves an empty layout to be added, not the previous question's controls.
            PBDisplay.Controls.Clear()
            ButtonLayout = New TableLayoutPanel
            ' Subtype codes come in pairs and each pair selects one builder. Only this first pair
            ' has an offline path, and here BuildFlaggedContent gets the real data type so its
            ' procedure can filter by it.
            If strquestionsubtype = StringTable.ReadTextAt13946Len2() Or strquestionsubtype = StringTable.ReadTextAt0Len2() Then
                If Frmlogin.isOffline = False Then
                    BuildFlaggedContent(qid, strdatatype, strlengthrqd)
                Else
                    BuildOfflineQuestion(qid, strdatatype, strlengthrqd)
                End If
                PBDisplay.Controls.Add(ButtonLayout)
            ElseIf strquestionsubtype = StringTable.ReadTextAt1378Len2() Or strquestionsubtype = StringTable.ReadTextAt936Len2() Then
                BuildLabelPanel(qid, strlengthrqd)
                PBDisplay.Controls.Add(ButtonLayout)
            ElseIf strquestionsubtype = StringTable.ReadTextAt90Len2() Or strquestionsubtype = StringTable.ReadTextAt34Len2() Then
                LoadQuestionPanels(qid, strlengthrqd)
                PBDisplay.Controls.Add(ButtonLayout)
            ElseIf strquestionsubtype = StringTable.ReadTextAt10Len2() Or strquestionsubtype = StringTable.ReadTextAt122Len2() Then
                ' An empty data type makes BuildFlaggedContent use its qid-only procedure when
                ' strQflag is in the first flag pair; for the second pair the data type is not
                ' used anyway.
                BuildFlaggedContent(qid, "", strlengthrqd)
                PBDisplay.Controls.Add(ButtonLayout)
            ElseIf strquestionsubtype = StringTable.ReadTextAt3320Len2() Then
                BuildQuestionBox(qid, strlengthrqd)
                PBDisplay.Controls.Add(ButtonLayout)
            ElseIf strquestionsubtype = StringTable.ReadTextAt570Len2() Then
                ' This builder adds its own container to PBDisplay, so nothing is added here. A
                ' subtype matching no branch leaves the panel empty.
                BuildQuestionPanel(qid)
            End If
        Catch ex As Exception
            ' Failures are only logged with the author id; the panel keeps whatever had been built
            ' before the exception.
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt49188Len40() & ex.Message)
        Finally
            ' Builders open and close the shared connection themselves, so it is closed here only
            ' if one of them left it open.
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' To display the qustion without online 
    ''' </summary>
    ''' <param name="qid"></param>
    ''' <remarks></remarks>
    Protected Sub BuildQuestionPanel(ByVal qid As String)
        ' Shows a question from the database, as text or as an image, above a numbered list of its
        ' options. Each option is built by the same builders ShowQuestionDetails uses. Unlike
        ' them, this method adds its container directly to PBDisplay.
        Dim tblContainer As New TableLayoutPanel
        Dim strQID As String
        Dim ds As DataSet

        Try


            _valuation.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt48218Len92()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            strQID = CType(_command.ExecuteScalar(), String)
            _valuation.CloseConnection()
            Dim resultQstn As New RichTextBox
            ' When the scalar equals the StringTable.ReadTextAt80Len2() value, the question is
            ' shown as an image fetched by qid instead of as text.
            If Not strQID = StringTable.ReadTextAt80Len2() Then
                resultQstn.Text = strQID
                resultQstn.BorderStyle = BorderStyle.None
                resultQstn.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                ' Height grows with text length. Up to 70 characters it is 40; beyond that it is
                ' round(length / 50, 2) * 35 - 100, never below 40. For 300 characters: 6 * 35 -
                ' 100 = 110. For 71 characters the formula gives about -50, so the floor of 40
                ' applies.
                If strQID.Trim.Length <= 70 Then
                    resultQstn.Height = 40
                Else
                    resultQstn.Height = Math.Max(40, ((Math.Round((strQID.Trim.Length) / 50, 2) * 35) - 100))
                End If
                resultQstn.Width = 360
                resultQstn.ReadOnly = True
                resultQstn.IsAccessible = False
                resultQstn.BackColor = Color.White
                tblContainer.ColumnCount = 1
                tblContainer.Height = resultQstn.Height
                tblContainer.Width = 360
            Else
                Dim pic As New PictureBox
                ' getQuestionImage returns an Object that Image.FromFile takes as a file path; a
                ' missing file throws and is logged by the Catch.
                Dim query As Image = Image.FromFile(getQuestionImage(qid))
                pic.Width = query.Width
                pic.Height = query.Height
                pic.Image = query
                tblContainer.ColumnCount = 1
                tblContainer.Width = query.Width
                tblContainer.Height = pic.Height
                tblContainer.Controls.Add(pic, 0, 0)
            End If
            ' A second procedure returns one row per option. Column 0 of each row is the option's
            ' id and column 3 is its flag.
            _valuation.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt39800Len100()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            ds = New DataSet
            _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt43894Length208())
            _adapter.Fill(ds, StringTable.ReadTextAt6000Len18())
            _logger.Info(Frmlogin.authorid & StringTable.DecodeStringAt39726Length206())
            _valuation.CloseConnection()
            Dim tblControlforoption As New TableLayoutPanel
            ' With no option rows the option table stays empty and only the question is shown.
            If Not ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows.Count = 0 Then
                tblControlforoption.ColumnCount = 2
                ' One table row per option, plus one extra row.
                tblControlforoption.RowCount = ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows.Count + 1
                tblControlforoption.Width = 360
                For ColumnSpan = 0 To ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows.Count - 1
                    Dim lbloption As New Label
                    lbloption.Width = 20
                    ' Labels are numbered from 1 by loop index, followed by a StringTable suffix.
                    lbloption.Text = (ColumnSpan + 1).ToString & StringTable.ReadTextAt82Len2()
                    lbloption.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    ' The option's flag goes into the shared strQflag before a builder runs,
                    ' because BuildFlaggedContent chooses its procedure from strQflag. After the
                    ' loop, strQflag holds the last option's flag.
                    strQflag = ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows(ColumnSpan).ItemArray(3).ToString.Trim
                    ' A fresh layout per option means a builder that finds nothing yields an empty
                    ' cell, not the previous option's controls.
                    ButtonLayout = New TableLayoutPanel
                    If strQflag = StringTable.ReadTextAt13946Len2() Or strQflag = StringTable.ReadTextAt0Len2() Then
                        ' Options pass an empty data type and an empty strlengthrqd, so no caller
                        ' prefix comes before the option text.
                        BuildFlaggedContent(ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows(ColumnSpan).ItemArray(0).ToString.Trim, "", "")
                    ElseIf strQflag = StringTable.ReadTextAt1378Len2() Or strQflag = StringTable.ReadTextAt936Len2() Then
                        BuildLabelPanel(ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows(ColumnSpan).ItemArray(0).ToString.Trim, "")
                    ElseIf strQflag = StringTable.ReadTextAt90Len2() Or strQflag = StringTable.ReadTextAt34Len2() Then
                        LoadQuestionPanels(ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows(ColumnSpan).ItemArray(0).ToString.Trim, "")
                    ElseIf strQflag = StringTable.ReadTextAt10Len2() Or strQflag = StringTable.ReadTextAt122Len2() Then
                        BuildFlaggedContent(ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows(ColumnSpan).ItemArray(0).ToString.Trim, "", "")
                    ElseIf strQflag = StringTable.ReadTextAt3320Len2() Then
                        Call BuildQuestionBox(ds.Tables.Item(StringTable.ReadTextAt6000Len18()).Rows(ColumnSpan).ItemArray(0).ToString.Trim, "")
                    End If
                    ' The option table's height is its starting height plus the sum of the builder
                    ' layouts' heights. Its width widens to the widest label-plus-layout pair and
                    ' never drops below 360.
                    tblControlforoption.Height = tblControlforoption.Height + ButtonLayout.Height
                    tblControlforoption.Width = Math.Max(tblControlforoption.Width, lbloption.Width + ButtonLayout.Width)
                    tblControlforoption.Controls.Add(lbloption, 0, ColumnSpan)
                    ' This is whatever the builder last assigned to ButtonLayout. If a builder
                    ' found no row, that is the empty layout set above.
                    tblControlforoption.Controls.Add(ButtonLayout, 1, ColumnSpan)
                Next ColumnSpan
            End If
            PBDisplay.AutoScroll = True
            PBDisplay.HorizontalScroll.Enabled = True
            PBDisplay.VerticalScroll.Enabled = True
            ' The outer container grows by the option table's height plus 30.
            tblContainer.Height = tblContainer.Height + (tblControlforoption.Height) + 30
            tblContainer.Controls.Add(resultQstn, 0, 0)
            tblContainer.Controls.Add(tblControlforoption, 0, 1)
            PBDisplay.Controls.Add(tblContainer)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt34592Len60() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' To display the qustion without Local data 
    ''' </summary>
    ''' <param name="qid"></param>
    ''' <param name="strdatatype"></param>
    ''' <param name="strlengthrqd"></param>
    ''' <remarks></remarks>
    Protected Sub BuildOfflineQuestion(ByVal qid As String, ByVal strdatatype As String, ByVal strlengthrqd As String)
        ' Builds the question display from the encrypted offline file, keyed by qid and data type,
        ' and leaves it in ButtonLayout; no database query runs.
        Dim ds As DataSet
        Dim strStudOfflinePath As String
        Dim dRow() As DataRow
        Dim resultQstn As String

        Try

            ds = New DataSet
            If ds.Tables.Contains(StringTable.ReadTextAt12570Len38()) Then
                ds.Tables.Item(StringTable.ReadTextAt12570Len38()).Clear()
            End If
            ' The file is read on every call, unlike the cached _dataSet in ShowQuestionDetails.
            ' Without the file, ds stays empty, the table lookup below throws, and the Catch logs
            ' it.
            strStudOfflinePath = AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36()
            If File.Exists(strStudOfflinePath) Then
                ds = _xmlEncryptor.ReadEncryptedXML(strStudOfflinePath)

            End If
            If ds.Tables.Item(StringTable.ReadTextAt12570Len38()).Rows.Count > 0 Then
                ' With an empty data type nothing is built, and ButtonLayout keeps the caller's
                ' empty layout.
                If strdatatype <> "" Then
                    Dim dt As DataTable = ds.Tables.Item(StringTable.ReadTextAt12570Len38())

                    dRow = dt.Select(StringTable.ReadTextAt45370Len24() & qid & StringTable.ReadTextAt32520Len36() & strdatatype & StringTable.ReadTextAt784Len2())
                    If dRow.Length <> 0 Then
                        ' An empty text column means the question is an image, loaded from a path
                        ' built from qid and strdatatype joined, e.g. qid Q1 with data type A
                        ' gives Q1A.
                        resultQstn = dRow(0)(StringTable.ReadTextAt31510Len16()).ToString()
                        If resultQstn = "" Then
                            Dim resultQstn1 As New RichTextBox
                            resultQstn1.Text = ""
                            resultQstn1.BorderStyle = BorderStyle.None
                            resultQstn1.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                            resultQstn1.Height = 40
                            resultQstn1.Width = 370
                            resultQstn1.ReadOnly = True
                            resultQstn1.IsAccessible = False
                            resultQstn1.BackColor = Color.White
                            Dim pic As New PictureBox
                            Dim query As Image = Image.FromFile(getQuestionOfflineImage(qid + strdatatype))
                            pic.Width = query.Width
                            pic.Height = query.Height
                            pic.Image = query
                            pic.Name = StringTable.ReadTextAt11910Len20()
                            Dim tbl As New TableLayoutPanel
                            tbl.ColumnCount = 1
                            tbl.RowCount = 2
                            tbl.Height = pic.Height + 50
                            tbl.Width = 360
                            tbl.AutoScroll = True
                            tbl.HorizontalScroll.Enabled = True
                            tbl.VerticalScroll.Enabled = False
                            ' The text was set to empty just above, so the ElseIf path runs and
                            ' the picture alone takes row 0.
                            If resultQstn1.Text <> "" Then
                                tbl.Controls.Add(resultQstn1, 0, 0)
                                tbl.Controls.Add(pic, 0, 1)
                                ButtonLayout = tbl
                            ElseIf resultQstn1.Text = "" Then
                                tbl.Controls.Add(pic, 0, 0)
                                ButtonLayout = tbl
                            End If
                        Else
                            Dim resultQstn1 As New RichTextBox
                            resultQstn1.Text = strlengthrqd & StringTable.ReadTextAt8Len2() & resultQstn
                            resultQstn1.BorderStyle = BorderStyle.None
                            resultQstn1.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                            ' Up to 70 characters the height is 40; beyond that it is round(length
                            ' / 10, 2) * 40 - 100. So 71 characters jump to 7.1 * 40 - 100 = 184,
                            ' and 80 give 220. Only the stored text is measured, not the prefix.
                            If resultQstn.Length <= 70 Then
                                resultQstn1.Height = 40
                            Else
                                resultQstn1.Height = ((Math.Round((resultQstn.Length) / 10, 2) * 40) - 100)
                            End If
                            resultQstn1.Width = 370
                            resultQstn1.ReadOnly = True
                            resultQstn1.IsAccessible = False
                            resultQstn1.BackColor = Color.White
                            Dim tblContainer1 As New TableLayoutPanel
                            tblContainer1.ColumnCount = 1
                            tblContainer1.RowCount = 1
                            tblContainer1.Height = resultQstn1.Height
                            tblContainer1.Width = 370
                            tblContainer1.Controls.Add(resultQstn1)
                            ButtonLayout = tblContainer1
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt30784Len54() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Delegates to NavigationHelper with this form. BuildOfflineQuestion hands the returned Object
    ''' to Image.FromFile as a path.
    ''' </summary>
    Public Function getQuestionOfflineImage(ByVal strQID As String) As Object
        Return NavigationHelper.BuildQuestionFilePath(Me, strQID)
    End Function

    ''' <summary>
    ''' Delegates to NavigationHelper with this form. The returned Object is used as an image path
    ''' by BuildQuestionPanel and BuildFlaggedContent.
    ''' </summary>
    Public Function getQuestionImage(ByVal strimageid As String) As Object
        Return NavigationHelper.EnsureFileByName(Me, strimageid)
    End Function

    'To get the directory path for Questions
    Public Function getfolderpathforquestion() As Object
        ' Delegates to NavigationHelper with this form.
        Return NavigationHelper.GetBaseFolderPath(Me)
    End Function

    ''' <summary>
    ''' Delegates to NavigationHelper with this form.
    ''' </summary>
    Public Function getfolderpathforGraph() As Object
        Return NavigationHelper.GetAlternateBaseFolderPath(Me)
    End Function


    ''' <summary>
    ''' To display the option content of the question for the current flag
    ''' </summary>
    ''' <param name="qid"></param>
    ''' <remarks></remarks>
    Protected Sub BuildFlaggedContent(ByVal qid As String, ByVal strdatatype As String, ByVal strlengthrqd As String)

        ' Loads a question or option from the database and leaves its display in ButtonLayout. The
        ' procedure depends on the shared strQflag, not on a parameter, so callers must set
        ' strQflag first.
        Try
            Dim ds As DataSet
            'To get online data
            _valuation.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            ' First flag pair: with a data type the procedure also filters by it, without one it
            ' uses qid alone. Second pair: qid alone. If strQflag is in neither pair, no text or
            ' parameter is set here, so _command keeps its previous command text with no
            ' parameters.
            If strQflag = StringTable.ReadTextAt13946Len2() Or strQflag = StringTable.ReadTextAt0Len2() Then
                If strdatatype <> "" Then
                    _command.CommandText = StringTable.ReadTextAt29618Len94()
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt40496Len20(), strdatatype)
                Else
                    _command.CommandText = StringTable.ReadTextAt27254Len94()
                    _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
                End If
            ElseIf strQflag = StringTable.ReadTextAt10Len2() Or strQflag = StringTable.ReadTextAt122Len2() Then
                _command.CommandText = StringTable.ReadTextAt25070Len80()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
            End If
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            'To close the db connection
            _valuation.CloseConnection()
            ' Fill opens the closed connection for its own use and closes it again afterwards, so
            ' the close above does not stop the query.
            ds = New DataSet
            If ds.Tables.Contains(StringTable.ReadTextAt1492Len16()) Then
                ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Clear()
            End If
            'To fill the dataset
            _adapter.Fill(ds, StringTable.ReadTextAt1492Len16())
            'If dataset has correct number of tables
            If ds.Tables.Count = 1 Then
                ' One result set means text only. Fill names extra result sets by appending 1, 2
                ' and so on, so a second set makes Count 2 and takes the Else path.
                Dim resultQstn1 As New RichTextBox
                ' The text is column 2 of the first row, preceded by strlengthrqd and a
                ' StringTable piece. An empty result throws at Rows(0) and is logged, leaving
                ' ButtonLayout as it was.
                resultQstn1.Text = strlengthrqd & StringTable.ReadTextAt8Len2() & ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim
                resultQstn1.BorderStyle = BorderStyle.None
                resultQstn1.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                ' Same rule as BuildOfflineQuestion: 40 up to 70 characters, else round(length /
                ' 10, 2) * 40 - 100, so 100 characters give 300.
                If ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    resultQstn1.Height = 40
                Else
                    resultQstn1.Height = ((Math.Round((ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim.Length) / 10, 2) * 40) - 100)
                End If
                resultQstn1.Width = 370
                resultQstn1.ReadOnly = True
                resultQstn1.IsAccessible = False
                resultQstn1.BackColor = Color.White
                Dim tblContainer2 As New TableLayoutPanel
                tblContainer2.ColumnCount = 1
                tblContainer2.RowCount = 1
                tblContainer2.Height = resultQstn1.Height
                tblContainer2.Width = 370
                tblContainer2.Controls.Add(resultQstn1)
                ButtonLayout = tblContainer2
            Else
                ' Two or more result sets give the text from column 2 plus an image. The image id
                ' is column 0 of the first row in the table named by
                ' StringTable.ReadTextAt23440Len18(). This text gets no prefix and a 12-pixel
                ' font.
                Dim resultQstn As New RichTextBox
                resultQstn.Text = ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim
                resultQstn.BorderStyle = BorderStyle.None
                resultQstn.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, FontStyle.Bold, GraphicsUnit.Pixel, 255)

                ' Height is 40 up to 70 characters, else round(length / 70, 2) * 40. So 140
                ' characters give 80, and 71 give 40.4, stored as 40.
                If ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    resultQstn.Height = 40
                Else
                    resultQstn.Height = ((Math.Round((ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim.Length) / 70, 2) * 40))
                End If
                resultQstn.Width = 370
                resultQstn.ReadOnly = True
                resultQstn.IsAccessible = False
                resultQstn.BackColor = Color.White
                Dim opt As New PictureBox
                Dim query As Image = Image.FromFile(getQuestionImage(ds.Tables.Item(StringTable.ReadTextAt23440Len18()).Rows(0).ItemArray(0).ToString.Trim))
                opt.Width = query.Width
                opt.Height = query.Height
                opt.Image = query
                opt.Name = StringTable.ReadTextAt11910Len20()
                Dim tbl As New TableLayoutPanel
                tbl.ColumnCount = 1
                tbl.RowCount = 2
                tbl.Height = opt.Height + 50
                tbl.Width = 360
                tbl.AutoScroll = True
                tbl.HorizontalScroll.Enabled = True
                tbl.VerticalScroll.Enabled = False
                ' When the text column is empty, the picture alone fills row 0.
                If resultQstn.Text <> "" Then
                    tbl.Controls.Add(resultQstn, 0, 0)
                    tbl.Controls.Add(opt, 0, 1)
                ElseIf resultQstn.Text = "" Then
                    tbl.Controls.Add(opt, 0, 0)
                End If
                ButtonLayout = tbl
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt30784Len54() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows a question's text above two labelled lines taken from the first two rows of a second
    ''' result set, and leaves the result in ButtonLayout. The connection is still open when Fill
    ''' runs, so Fill leaves it open and the Finally block closes it.
    ''' </summary>
    Protected Sub BuildLabelPanel(ByVal qid As String, ByVal strlengthrqd As String)

        Try
            Dim ds As DataSet
            _valuation.OpenConnection()
            _command.Parameters.Clear()
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadTextAt20152Len82()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt44740Len22(), qid)
            _adapter.SelectCommand = _command
            _command.Connection = _valuation.sqlcon
            ds = New DataSet
            If ds.Tables.Contains(StringTable.ReadTextAt1492Len16()) Then
                ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Clear()
            End If
            _adapter.Fill(ds, StringTable.ReadTextAt1492Len16())
            ' Exactly two result sets are needed, and both this table and the table named by
            ' StringTable.ReadTextAt23440Len18() must have rows. Otherwise nothing is built and
            ' ButtonLayout keeps the caller's layout.
            If ds.Tables.Count = 2 Then
                If Not ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows.Count = 0 And Not ds.Tables.Item(StringTable.ReadTextAt23440Len18()).Rows.Count = 0 Then
                    Dim resultQstn1 As New RichTextBox
                    resultQstn1.Text = strlengthrqd & StringTable.ReadTextAt8Len2() & ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim
                    resultQstn1.BorderStyle = BorderStyle.None
                    resultQstn1.Font = New Font(StringTable.ReadTextAt59916Len14(), 14, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    ' Height is 50 up to 70 characters, else round(length / 70, 2) * 60, so 140
                    ' characters give 120.
                    If ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                        resultQstn1.Height = 50
                    Else
                        resultQstn1.Height = ((Math.Round((ds.Tables.Item(StringTable.ReadTextAt1492Len16()).Rows(0).ItemArray(2).ToString.Trim.Length) / 70, 2) * 60))
                    End If
                    resultQstn1.Width = 360
                    resultQstn1.ReadOnly = True
                    resultQstn1.IsAccessible = False
                    resultQstn1.BackColor = Color.White
                    Dim resultQstn2 As New Label
                    resultQstn2.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    resultQstn2.Text = StringTable.ReadTextAt18562Len10() & ds.Tables.Item(StringTable.ReadTextAt23440Len18()).Rows(0).ItemArray(2).ToString.Trim
                    Dim resultQstn3 As New Label
                    resultQstn2.Height = 21
                    resultQstn3.Font = New Font(StringTable.ReadTextAt59916Len14(), 13, FontStyle.Bold, GraphicsUnit.Pixel, 255)
                    ' Rows(1) must exist. If that table has only one row this throws, the Catch
                    ' logs it, and ButtonLayout is left unchanged.
                    resultQstn3.Text = StringTable.ReadTextAt18292Len10() & ds.Tables.Item(StringTable.ReadTextAt23440Len18()).Rows(1).ItemArray(2).ToString.Trim
                    resultQstn3.Height = 21
                    Dim tblContainer2 As New TableLayoutPanel
                    tblContainer2.ColumnCount = 1
                    tblContainer2.RowCount = 3
                    ' Container height is the text box plus the two 21-pixel labels, e.g. 50 + 21
                    ' + 21 = 92 for short text.
                    tblContainer2.Height = resultQstn1.Height + resultQstn2.Height + resultQstn3.Height
                    tblContainer2.Width = 360
                    tblContainer2.Controls.Add(resultQstn1, 0, 0)
                    tblContainer2.Controls.Add(resultQstn2, 0, 1)
                    tblContainer2.Controls.Add(resultQstn3, 0, 2)
                    ButtonLayout = tblContainer2
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadTextAt18128Len48() & ex.Message)
        Finally
            If _valuation.sqlcon.State = ConnectionState.Open Then
                _valuation.CloseConnection()
            End If
        End Try
    End Sub

#End Region


End Class
