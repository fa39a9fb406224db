' Records a valuer's submission for the current answer script, reads paper and masked-page
' details, and builds the list of graph links a valuer can open. Each database method here reuses
' the shared _command: it clears the parameters, opens the writer connection, runs one stored
' procedure and closes the connection in Finally, so two of these calls must not overlap on the
' same form. BuildGraphLinks fills GraphTable and the flpGraphs panel, and GraphLinkClick later
' marks the clicked row and opens a viewer over an image file. Failures are logged with the author
' id and not shown, so the screen keeps its prior state.
Imports System.IO
Imports System.Security.Cryptography
Imports encrypt_decML
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports SignatureMasking
Imports System.util
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Math
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter
    ''' <summary>
    ''' Sends status and remarks for the current script (strasid, QuestionId) under the logged-in
    ''' author. It then re-enables the parent window's navigation, hides this form and opens the
    ''' next form as a maximized MDI child inside PBfrm. In offline mode nothing is sent and the
    ''' form stays as it is.
    ''' </summary>
    Private Sub SubmitAndOpenScreen(status As String, remarks As String)
        ' When the network is down in online mode, the connection-failure dialog is shown modally,
        ' and execution then continues into the Try whatever the dialog did.
        If NetworkStatus.IsConnected() = False And Frmlogin.isOffline = False Then
            frmConnectionFailure.ShowDialog()
        End If
        Try
            If Frmlogin.isOffline = False Then
                Database.OpenWriterConnection()
                _command.Parameters.Clear()
                ' CommandTimeout is in seconds, so the procedure may run for up to five minutes
                ' before an exception reaches the Catch.
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.DecodeStringAt32288Length102()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), strasid)
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt28264Length10(), Frmlogin.authorid)
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt30260Length8(), status)
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt30024Length14(), QuestionId)
                _command.Parameters.AddWithValue(StringTable.DecodeStringAt29572Length46(), remarks)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                ' The returned row count is ignored; any failure jumps to the Catch, so the
                ' navigation below runs only after the submission succeeds.
                _command.ExecuteNonQuery()
                ' Closing here, before the UI switch, means the Finally block finds the connection
                ' already closed on success.
                Database.CloseConnection()
                FrmDVSParentPage.Show()
                ' Re-enabling the parent's buttons hands navigation back to the parent page once
                ' the submission is stored.
                FrmDVSParentPage.BtnAllocation.Enabled = True
                FrmDVSParentPage.BtnProfile.Enabled = True
                FrmDVSParentPage.BtnStartValuation.Enabled = True
                FrmDVSParentPage.BtnSummary.Enabled = True
                FrmDVSParentPage.PBHome.Enabled = True
                Me.Hide()
                ' This flag, compared with a fixed value, picks the next form. Each new form gets
                ' an MDI parent and is also added to PBfrm's controls, so it draws inside that
                ' panel.
                If Valuation.strAutomaticAllocation = StringTable.ReadTextAt1378Len2() Then
                    Dim autoAllocation As New FrmAutomaticAllocation()
                    autoAllocation.MdiParent = FrmDVSParentPage
                    autoAllocation.WindowState = FormWindowState.Maximized
                    FrmDVSParentPage.PBfrm.Controls.Add(autoAllocation)
                    autoAllocation.Show()
                Else
                    Dim valuationForm As New FrmValuation()
                    valuationForm.MdiParent = FrmDVSParentPage
                    valuationForm.WindowState = FormWindowState.Maximized
                    FrmDVSParentPage.PBfrm.Controls.Add(valuationForm)
                    valuationForm.Show()
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt22356Length32() & ex.Message)
        Finally
            ' Closes only if the connection is still open, which covers an exception thrown
            ' between opening and the explicit close.
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads one scalar for QuestionId and stores it in both the working and the temporary
    ''' masked-page fields on Valuation, so both start equal.
    ''' </summary>
    Private Sub LoadMaskedPageDetails()
        Try
            Database.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.ReadBlobText_10996_30()
            _command.Parameters.AddWithValue(StringTable.DecodeStringAt30024Length14(), QuestionId)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            ' ExecuteScalar returns Object and is converted to String implicitly. A DBNull result
            ' throws and lands in the Catch, which leaves both Valuation fields unchanged.
            Dim theCount As String = _command.ExecuteScalar()
            Valuation.intmaskedpagedetails = theCount
            Valuation.intTempmaskedpagedetails = theCount
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.ReadBlobText_10350_30() & ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the paper name for strasid and stores it in the shared PaperName field.
    ''' </summary>
    Private Sub LoadPaperName()
        Try
            Database.OpenWriterConnection()
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = StringTable.DecodeStringAt31650Length34()
            _command.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), strasid)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            ' CType of DBNull to String throws into the Catch, while a query with no rows returns
            ' Nothing and sets PaperName to Nothing.
            FrmValuationScreenThread.PaperName = CType(_command.ExecuteScalar(), String)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.StringAt31056Len38() & ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Walks the tree under initial depth-first with an explicit stack instead of recursion,
    ''' collecting files that match the fixed pattern. A directory that cannot be read is logged and
    ''' skipped, and its subdirectories are not visited, but the walk continues. Example: if A holds
    ''' subfolders B and C pushed in that order, A's files come first, then C's, then B's.
    ''' </summary>
    Public Function GetFilesRecursive(initial As String) As List(Of String)
        Dim result As List(Of String) = New List(Of String)()
        Dim stack As New Stack(Of String)()

        stack.Push(initial)

        While (stack.Count > 0)
            Dim dir As String = stack.Pop()
            Try
                ' GetFiles with a pattern searches only this directory; subdirectories are reached
                ' through the stack.
                result.AddRange(Directory.GetFiles(dir, StringTable.DecodeStringAt16718Length6()))
                Dim subDirectory As String
                For Each subDirectory In Directory.GetDirectories(dir)
                    stack.Push(subDirectory)
                Next

            Catch ex As Exception
                Dim message As String = ex.Message
                Dim shortMessage As String = message.Substring(0, Math.Min(33, message.Length))
                _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt1706Length44() & ex.Message)
            End Try

        End While

        Return result
    End Function
    ''' <summary>
    ''' Unless ViewMode equals the fixed value, sets DocumentPath to the graphics file for
    ''' folderName, then clears it and loads XML graphics into AnnotationView when the folder holds
    ''' matching files. A missing folder makes GetFilesRecursive log and return an empty list, so
    ''' DocumentPath keeps the built path.
    ''' </summary>
    Private Sub LoadGraphics(folderName As String)
        Try
            Dim str As String = folderName.ToString()
            If Not ViewMode = StringTable.ReadTextAt1378Len2() Then
                DocumentPath = AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length40() + str + StringTable.DecodeStringAt77608Length18() + str + StringTable.ReadTextAt26684Len8()
                Dim files As List(Of String) = Me.GetFilesRecursive(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length40() + str + StringTable.DecodeStringAt77608Length18())
                If files.Count > 0 Then
                    ' DocumentPath is emptied once matching files exist, so it stays set only when
                    ' none were found.
                    DocumentPath = String.Empty
                    For Each value As String In files
                        AnnotationView.LoadXMLGraphics(AppDomain.CurrentDomain.BaseDirectory + StringTable.DecodeStringAt19010Length40() + str + StringTable.DecodeStringAt77608Length18() + str + StringTable.ReadTextAt26684Len8())
                    Next
                End If
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt77270Length46() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Online, reads one row per graph for strasid: column 0 names the graph, column 1 holds image
    ''' bytes and column 2 names its folder. Each image is masked over the configured rectangle and
    ''' saved to GraphPath, and a link with the graph name is added to flpGraphs along with a
    ''' GraphTable row. Offline, links come from a cached _dataSet table filtered by strcourseid.
    ''' </summary>
    Private Sub BuildGraphLinks()
        Dim lnkGraphs As LinkLabel
        Dim intCount As Integer
        Dim rctSource As Rectangle
        Dim bmpImage As Bitmap
        Try
            If Frmlogin.isOffline = False Then
                Database.OpenWriterConnection()
                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = StringTable.DecodeStringAt76376Length34()
                _command.Parameters.AddWithValue(StringTable.ReadTextAt47892Len10(), strasid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                ' Reader is a shared field. It is closed only after the loop finishes; on an
                ' exception the Finally closes the connection instead.
                Reader = _command.ExecuteReader()
                While Reader.Read()
                    Dim Crdir As String = getfolderpathforvaluation() + StringTable.DecodeStringAt72506Length16() + Reader.GetValue(2)
                    GraphPath = getfolderpathforvaluation() + StringTable.DecodeStringAt72506Length16() + Reader.GetValue(2) + StringTable.ReadTextAt5074Len2() + Reader.GetValue(0) + StringTable.ReadTextAt5680Len8()
                    ' The folder is created before ProcessImage writes GraphPath into it.
                    If Not System.IO.Directory.Exists(Crdir) Then
                        System.IO.Directory.CreateDirectory(Crdir)
                    End If
                    Try
                        ' The rectangle comes from shared Valuation settings, so every graph is
                        ' masked at the same position and size.
                        rctSource = New Rectangle(Valuation.intStripGraphBarCodeMaskingX, Valuation.intGraphBarCodeMaskingY, Valuation.intGraphBarCodeMaskingWidth, Valuation.intGraphBarCodeMaskingHeight)
                        ' The stream is disposed after the bitmap, because a GDI+ Bitmap built
                        ' from a stream needs that stream to stay open for the bitmap's whole life.
                        Dim dataStream As New MemoryStream()
                        ' Column 1 is cast to a byte array. A DBNull there throws, and the inner
                        ' Catch logs it, while the link for this row is still added below.
                        Dim tmpImage As Byte() = Reader(1)
                        dataStream.Write(tmpImage, 0, tmpImage.Length)
                        bmpImage = New Bitmap(dataStream)
                        Dim cls As New clsStripBlocking()
                        cls.ProcessImage(bmpImage, GraphPath, Color.Red, rctSource)
                        bmpImage.Dispose()
                        dataStream.Dispose()
                    Catch ex As Exception
                        _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt834Length40() & ex.Message)
                    End Try
                    lnkGraphs = New LinkLabel
                    ' Tag, Text and Name all hold the graph name; GraphLinkClick uses Text to find
                    ' both the image file and the GraphTable row.
                    lnkGraphs.Tag = Reader.GetValue(0)
                    lnkGraphs.Text = Reader.GetValue(0)
                    lnkGraphs.TextAlign = ContentAlignment.MiddleCenter
                    lnkGraphs.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                    lnkGraphs.Name = Reader.GetValue(0)
                    AddHandler lnkGraphs.Click, AddressOf GraphLinkClick
                    Dim drCourse As DataRow
                    drCourse = GraphTable.NewRow
                    drCourse(StringTable.ReadTextAt73860Len20()) = Reader.GetValue(0)
                    ' The new row's flag column starts at one fixed value, and GraphLinkClick
                    ' overwrites it when the link is opened, so the column separates opened graphs
                    ' from unopened ones.
                    drCourse(StringTable.ReadTextAt30590Len14()) = StringTable.ReadTextAt10Len2()
                    GraphTable.Rows.Add(drCourse)
                    Me.flpGraphs.Controls.Add(lnkGraphs)
                End While
                Reader.Close()
            Else
                ' Offline, the cached table must already hold rows; the Select filter is built by
                ' placing strcourseid between two fixed fragments.
                If _dataSet.Tables(StringTable.DecodeStringAt842Length24()).Rows.Count > 0 Then
                    Dim drCheckScored() As DataRow
                    drCheckScored = _dataSet.Tables(StringTable.DecodeStringAt842Length24()).Select(StringTable.DecodeStringAt45784Length20() + strcourseid + StringTable.ReadTextAt784Len2())
                    If Not drCheckScored.Length = 0 Then
                        For intCount = 0 To drCheckScored.Length - 1
                            lnkGraphs = New LinkLabel
                            lnkGraphs.Tag = drCheckScored(intCount).Item(StringTable.DecodeStringAt72194Length20()).ToString()
                            lnkGraphs.Text = drCheckScored(intCount).Item(StringTable.DecodeStringAt72194Length20()).ToString()
                            lnkGraphs.TextAlign = ContentAlignment.MiddleCenter
                            lnkGraphs.Font = New Font(StringTable.ReadTextAt59916Len14(), 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                            lnkGraphs.Name = drCheckScored(intCount).Item(StringTable.DecodeStringAt72194Length20()).ToString()
                            AddHandler lnkGraphs.Click, AddressOf GraphLinkClick
                            Dim drCourse As DataRow
                            drCourse = GraphTable.NewRow
                            drCourse(StringTable.ReadTextAt73860Len20()) = drCheckScored(intCount).Item(StringTable.DecodeStringAt72194Length20()).ToString()
                            drCourse(StringTable.ReadTextAt30590Len14()) = StringTable.ReadTextAt10Len2()
                            Me.flpGraphs.Controls.Add(lnkGraphs)
                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt834Length40() & ex.Message)
        Finally
            If Database.sqlcon.State = ConnectionState.Open Then
                Database.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shared Click handler for every graph link. It builds the image path from strcourseid and the
    ''' link's text, flags the matching GraphTable rows, commits the change and shows the image
    ''' modally with GraphDetailsTable.
    ''' </summary>
    Protected Sub GraphLinkClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Img_path As String
        Dim lngCount As Integer
        Try
            ' The path uses strcourseid where BuildGraphLinks used column 2, so the file is found
            ' only when that folder value equals strcourseid.
            Img_path = getfolderpathforvaluation() + StringTable.DecodeStringAt72506Length16() + strcourseid + StringTable.ReadTextAt5074Len2() + sender.Text.ToString() + StringTable.ReadTextAt5680Len8()
            Dim drCheckScored() As DataRow
            ' If the same name was added more than once, Select returns several rows, and each one
            ' is flagged.
            drCheckScored = GraphTable.Select(StringTable.DecodeStringAt73860Length24() + sender.Text.ToString + StringTable.ReadTextAt784Len2())
            If Not drCheckScored.Length = 0 Then
                For lngCount = 0 To drCheckScored.Length - 1
                    drCheckScored(lngCount).Item(StringTable.ReadTextAt30590Len14()) = StringTable.ReadTextAt1378Len2()
                Next
            End If
            ' AcceptChanges commits the edits, so the rows are no longer marked as Modified.
            GraphTable.AcceptChanges()
            Dim graphViewer As New frmGraphViewer(Img_path, "", Me.GraphDetailsTable)
            graphViewer.ShowDialog()
            ' Dispose is needed after ShowDialog returns, because a closed modal form is hidden,
            ' not disposed.
            graphViewer.Dispose()
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt87396Length38() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Passes this form and aslid to the helper and returns its Boolean result.
    ''' </summary>
    Public Function LoadStoredMarks(ByVal aslid As String) As Boolean
        Return FrmValuationScreenThread.ValuationHelper.LoadObtainedMarks(Me, aslid)
    End Function
    Private Sub TabValuationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only the second tab (index 1) triggers work: it rebuilds the valuation rows, then
            ' refreshes the tree index and course name. Selecting the first tab does nothing.
            If Me.TBValaution.SelectedIndex = 1 Then
                BuildValuationRows()
                ShowCourseName()
            ElseIf Me.TBValaution.SelectedIndex = 0 Then
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt88566Length66() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets strflag before fetching, then shows AnswerFile in the PDF control without its toolbar.
    ''' With no answer file, or on error, the viewer is hidden.
    ''' </summary>
    Private Sub LoadAnswerFile()
        strflag = StringTable.ReadTextAt90Len2()
        Try
            getAnswerFile()
            If Not AnswerFile Is Nothing Then
                ' src is assigned only while it is Nothing, so a later call keeps the first
                ' document loaded.
                If Me.AxAcroPDF1.src Is Nothing Then
                    Me.AxAcroPDF1.src = AnswerFile
                End If
                Me.AxAcroPDF1.setShowToolbar(False)
            Else
                lblcoursename.Text = ""
                Me.AxAcroPDF1.Visible = False
            End If
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt26108Length32() & ex.Message)
            lblcoursename.Visible = False
            Me.AxAcroPDF1.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' An untyped Function, so it returns Object; the work happens in ValuationHelper with this
    ''' form passed as Object.
    ''' </summary>
    Public Function getQuestionFile()
        Return FrmValuationScreenThread.ValuationHelper.CacheQuestionFile(CObj(Me))
    End Function
    Public Function getQuestionpaper()
        Return FrmValuationScreenThread.ValuationHelper.PrepareValuationPdf(CObj(Me))
    End Function
    ''' <summary>
    ''' Process.Start opens the link with its associated program; a failure, such as no associated
    ''' program, is logged rather than shown.
    ''' </summary>
    Private Sub OpenFile(link As String)
        Try
            Process.Start(link)
        Catch ex As Exception
            _logger.Error(Frmlogin.authorid & StringTable.DecodeStringAt53316Length50() & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' LoadTreeIndex runs first, then lblcname shows strcoursename. The alignment is set on
    ''' lblcoursename, which is a different label.
    ''' </summary>
    Private Sub ShowCourseName()
        LoadTreeIndex()
        lblcname.Text = strcoursename
        lblcoursename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    End Sub
End Class
