' The form's status, timer and navigation handlers: they load a filter value, show hint text,
' handle keyboard shortcuts, run the exit-and-export sequence, show answer or question documents,
' fetch answer-sheet pages, keep the on-screen clock and check a script before it is submitted.
' _command, _adapter and _valuation are shared, so each database method clears parameters and sets
' CommandType before use and closes its connection afterwards. FetchAnswerPages runs on each tick
' until the number of page files reaches ScoreStep. It then records the elapsed time through
' SaveValuationRecord, turns off TFetchingASPages, shows the clock labels and calls loadAll.
' Keyboard paging and page loading both go through generateDocumentevent, which only moves
' QuestionSpacing and re-enables picBoxScroll.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports Annotation
Imports System.Management
Imports System.Threading
Imports log4net
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form

#Region "Variable and object declaration"
    ''' <summary>
    ''' Shared across all instances of the form; set when the last page has been fetched and
    ''' subtracted from _startTime to get Elapsed.
    ''' </summary>
    Private Shared EndTime As DateTime
    Private Shared Elapsed As TimeSpan
    ''' <summary>
    ''' Sent as the first parameter value of the stored procedure in SaveValuationRecord.
    ''' </summary>
    Private _assignId As String
    ''' <summary>
    ''' Holds the total fetch time in seconds as a formatted string, typed as Object so it can go
    ''' straight into AddWithValue.
    ''' </summary>
    Private Shared _elapsedSeconds As Object
#End Region

    ''' <summary>
    ''' Runs one text query and keeps the first column of the first row in CurrentFilter;
    ''' ExecuteScalar yields Nothing when the query returns no rows. The Finally block closes the
    ''' connection even when the query throws.
    ''' </summary>
    Private Sub LoadValuationStatus()
        Me._valuation.OpenConnection()
        Try
            ' The shared command may still hold parameters from SaveValuationRecord, so they are
            ' removed before a parameterless query.
            Me._command.Parameters.Clear()
            Me._command.CommandType = CommandType.Text
            Me._command.CommandText = CStr(StringTable.ReadTextAt88432Len134())
            Me._adapter.SelectCommand = Me._command
            Me._command.Connection = Me._valuation.sqlcon
            CurrentFilter = Me._command.ExecuteScalar
        Finally
            Me._valuation.CloseConnection()
        End Try
    End Sub


    ''' <summary>
    ''' Each Show handler puts a fixed hint into lbliconmessage, and the matching Clear handler
    ''' empties it, so the three pairs share the one label.
    ''' </summary>
    Private Sub ShowFirstIconMessage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lbliconmessage.Text = CStr(StringTable.ReadTextAt27540Len54())
    End Sub
    Private Sub ClearFirstIconMessage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lbliconmessage.Text = ""
    End Sub
    Private Sub ShowSecondIconMessage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lbliconmessage.Text = CStr(StringTable.ReadTextAt58416Len66())
    End Sub

    Private Sub ClearSecondIconMessage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lbliconmessage.Text = ""
    End Sub

    Private Sub ShowThirdIconMessage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lbliconmessage.Text = CStr(StringTable.ReadTextAt83518Len52())
    End Sub

    Private Sub ClearThirdIconMessage(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lbliconmessage.Text = ""
    End Sub
    ''' <summary>
    ''' Shortcuts act only while the first tab of TBValaution is selected. The Alt checks come
    ''' before the arrow and page keys, and the arrow branches do not test Alt, so Alt with Down or
    ''' Up still pages. Alt+R matches but does nothing.
    ''' </summary>
    Private Sub TBValaution_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.TBValaution.SelectedIndex = 0) Then
            If e.Alt And e.KeyCode = Keys.R Then

            ElseIf e.Alt And e.KeyCode = Keys.T Then
                ShowGraph()
            ElseIf e.Alt And e.KeyCode = Keys.Z Then
                ShowPageGraph()
            ElseIf e.Alt And e.KeyCode = Keys.Q Then
                ' Alt+Q and Alt+A switch TBQuesAns to its first or second tab and give it focus.
                Me.TBQuesAns.SelectedIndex = 0
                Me.TBQuesAns.Focus()
            ElseIf e.Alt And e.KeyCode = Keys.A Then
                Me.TBQuesAns.SelectedIndex = 1
                Me.TBQuesAns.Focus()
            ElseIf e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageDown Then
                ' Paging is skipped while PBPage has no child controls, that is, before any page
                ' has been placed on it.
                If PBPage.Controls.Count <> 0 Then
                    ' This direction string is the one generateDocumentevent treats as forward;
                    ' the string in the Up branch is its backward value.
                    generateDocumentevent(CStr(StringTable.ReadTextAt78Len2()))
                End If

            ElseIf e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Then
                If PBPage.Controls.Count <> 0 Then
                    generateDocumentevent(CStr(StringTable.ReadTextAt74Len2()))
                End If
            ElseIf e.Alt And e.KeyCode = Keys.S Then
                ' Focus moves to Btnaccept first, so the control being edited loses focus before
                ' SaveMarks runs.
                Btnaccept.Focus()
                SaveMarks()
            ElseIf e.KeyCode = Keys.PrintScreen Then
                My.Computer.Clipboard.Clear()
            End If
            ' Runs after every key pressed on the first tab, whichever branch was taken, so the
            ' clipboard is emptied each time.
            My.Computer.Clipboard.Clear()
        End If
    End Sub

    'This method is used to clear the board
    Public Sub ClearBoard()
        NavigationHelper.ClearClipboard(Me)
    End Sub


#Region "Question Load back Close"

    Private Sub ConfirmAndExportAnswers()

        ' SelectedIndex receives the DialogResult, and 1 is DialogResult.OK, so Cancel leaves
        ' everything untouched.
        SelectedIndex = MessageBox.Show(CStr(StringTable.ReadTextAt82156Len118()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If SelectedIndex = 1 Then
            Me.PBPage.Controls.Clear()
            Try
                ' Online, the author's lock entry and files are removed and the connections and
                ' login form are closed. Offline, Application.Exit is requested. Both calls return
                ' here, so the export below still runs in either mode.
                If Frmlogin.isOffline = False Then
                    Me._valuation.DeleteEntryFromLockingTable(Frmlogin.authorid)
                    Me._valuation.deletefiles("")
                    Me._valuation.CloseConnection()
                    Me.Connection.Dispose()
                    Me.CloseLoginForm()
                Else
                    Application.Exit()
                End If

                ' Marks are exported only when MarksTable has rows: they are written as plain XML,
                ' then encrypted to a second file with the same base path.
                If MarksTable.Rows.Count > 0 Then
                    Dim direname As String
                    ' Base path: application folder, a fixed subfolder segment, author id, a
                    ' separator and course id. The plain and encrypted extensions are added at
                    ' each use.
                    direname = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt52556Len36()) & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
                    MarksTable.WriteXml(direname & CStr(StringTable.ReadTextAt26684Len8()))
                    ' Stays Nothing when no earlier encrypted file exists; if encryption then
                    ' fails, no encrypted file is left at all.
                    Dim prevEncrypted As Byte() = Nothing
                    Try
                        ' Any earlier encrypted file is removed first so the new one replaces it,
                        ' and written back if encryption fails. A failed delete is ignored and
                        ' encryption is still attempted.
                        If IO.File.Exists(direname & CStr(StringTable.ReadTextAt62092Len8())) Then
                            prevEncrypted = IO.File.ReadAllBytes(direname & CStr(StringTable.ReadTextAt62092Len8()))
                            IO.File.Delete(direname & CStr(StringTable.ReadTextAt62092Len8()))
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        ' Encrypts the plain XML into the encrypted path with a fixed key string.
                        ' The plain XML is deleted only after encryption succeeds, so only the
                        ' encrypted copy remains.
                        EncDecFIles.CryptoHelp.EncryptFile(direname & CStr(StringTable.ReadTextAt26684Len8()), direname & CStr(StringTable.ReadTextAt62092Len8()), CStr(StringTable.ReadTextAt202Len6()))
                        IO.File.Delete(direname & CStr(StringTable.ReadTextAt26684Len8()))
                    Catch ex As Exception
                        ' On failure the earlier encrypted bytes, if any, are written back and the
                        ' plain XML is removed, so no unencrypted marks stay on disk.
                        _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt27348Len98()) & ex.Message)
                        Try
                            If prevEncrypted IsNot Nothing Then IO.File.WriteAllBytes(direname & CStr(StringTable.ReadTextAt62092Len8()), prevEncrypted)
                            IO.File.Delete(direname & CStr(StringTable.ReadTextAt26684Len8()))
                        Catch ex1 As Exception
                            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt27348Len98()) & ex.Message)
                        End Try

                    End Try
                End If
                ' Removes an encrypted file for the same author and course under a different
                ' folder segment. This runs whether or not marks were exported, and its errors are
                ' ignored.
                Try
                    Dim direname As String
                    direname = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt86784Len44()) & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
                    If IO.File.Exists(direname & CStr(StringTable.ReadTextAt62092Len8())) Then
                        IO.File.Delete(direname & CStr(StringTable.ReadTextAt62092Len8()))
                    End If
                Catch ex As Exception
                End Try

            Catch ex As Exception
                ' Catches any failure in the logout steps or the export and only logs it, so the
                ' method never throws to the caller.
                _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt65716Len34()) & ex.Message)
            End Try
        End If
    End Sub

    Private Sub OnConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ConfirmAndExportAnswers()
    End Sub
    Private Sub CloseLoginForm()
        Frmlogin.Close()
    End Sub

    Private Sub FocusPageBox(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.PBPage.Focus()
    End Sub


    'Handle the click event of Total Answer Key
    Private Sub OpenTotalAnswerKey(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The form is built before the check but shown only when no open window already has the
        ' expected caption.
        Dim objfrm As New FrmTotalAnswerKey(strQPID, strcoursename)

        Dim blnloaded As Boolean = False
        ' Open forms are matched by caption. The first match is brought forward and restored if
        ' minimized, and the loop stops there, so blnloaded ends True only when a match was found.
        For Each frm As Form In My.Application.OpenForms  'Checking Whether The Form Is Already Loaded
            If frm.Text = CStr(StringTable.ReadTextAt88076Len20()) Then
                frm.Activate()
                If frm.WindowState = FormWindowState.Minimized Then
                    frm.WindowState = FormWindowState.Normal
                End If
                blnloaded = True
                Exit For
            Else
                blnloaded = False
            End If
        Next
        If blnloaded = False Then
            objfrm.Show()
        End If



    End Sub

    Private Sub ShowSelectedDocument(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim filelength As Long
        Dim fileinfo As IO.FileInfo
        ' Second tab: the answer file. Online, getAnswerFile runs before EncryptedText is checked.
        ' Offline, the path is built from the application folder, SignatureText and strQPID.
        If TBQuesAns.SelectedIndex = 1 Then
            strflag = CStr(StringTable.ReadTextAt90Len2())
            Try
                If Frmlogin.isOffline = False Then
                    getAnswerFile()
                Else
                    Me.EncryptedText = System.AppDomain.CurrentDomain.BaseDirectory & SignatureText & CStr(StringTable.ReadTextAt79318Len8()) & strQPID & CStr(StringTable.ReadTextAt79092Len8())
                End If
                If IO.File.Exists(EncryptedText) Then
                    fileinfo = New IO.FileInfo(EncryptedText)
                    filelength = fileinfo.Length
                    ' Files of zero or one byte are passed over without a message, leaving the
                    ' viewer and label as they were.
                    If filelength > 1 Then
                        lblcoursename.Text = CStr(StringTable.ReadTextAt33116Len14())
                        Me.AxAcroPDF1.Visible = True
                        ' src is set only when the viewer has none, so later visits to this tab
                        ' keep the first document loaded.
                        If Me.AxAcroPDF1.src Is Nothing Then
                            Me.AxAcroPDF1.src = EncryptedText
                        End If
                        Me.AxAcroPDF1.setShowToolbar(False)
                    End If
                Else
                    lblcoursename.Text = ""
                    MessageBox.Show(CStr(StringTable.ReadTextAt87620Len46()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Me.AxAcroPDF1.Visible = False
                End If
            Catch ex As Exception
                ' On an exception the label is hidden rather than cleared, unlike the missing-file
                ' path above.
                lblcoursename.Visible = False
                MessageBox.Show(CStr(StringTable.ReadTextAt87620Len46()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.AxAcroPDF1.Visible = False
            End Try
        ElseIf TBQuesAns.SelectedIndex = 2 Then
            If Frmlogin.isOffline = False Then
                PrepareValuationFiles()
            Else
                outfile = System.AppDomain.CurrentDomain.BaseDirectory & SignatureText & CStr(StringTable.ReadTextAt78788Len20()) & strQPID
            End If
            ' Dir with FileAttribute.Hidden finds both normal and hidden files and returns an
            ' empty string when nothing matches.
            If Dir(outfile & CStr(StringTable.ReadTextAt79560Len8()), FileAttribute.Hidden) <> "" Then
                If outfile IsNot Nothing Then
                    lblcoursename.Text = CStr(StringTable.ReadTextAt33116Len14())
                    AxAcroPDF2.Visible = True
                    AxAcroPDF2.src = outfile & CStr(StringTable.ReadTextAt79560Len8())
                    AxAcroPDF2.setShowToolbar(False)
                Else
                    lblcoursename.Text = ""
                    MessageBox.Show(CStr(StringTable.ReadTextAt82692Len54()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    AxAcroPDF2.Visible = False
                End If
            Else
                ' With no PDF, an image of the question paper is shown in PBDisplay instead, and
                ' the tab switches back to the first one, where that panel is.
                If Dir(outfile & CStr(StringTable.ReadTextAt72302Len8()), FileAttribute.Hidden) <> "" Then
                    Me.AxAcroPDF1.Visible = False
                    DisplayQuestionImage(outfile & CStr(StringTable.ReadTextAt72302Len8()))
                    TBQuesAns.SelectedIndex = 0
                Else
                    Me.AxAcroPDF1.Visible = False
                    MessageBox.Show(CStr(StringTable.ReadTextAt82692Len54()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            End If
        ElseIf TBQuesAns.SelectedIndex = 3 And UCase(Valuation.strDrawingsheetsAllowed) = CStr(StringTable.ReadTextAt10Len2()) Then
            TBQuesAns.SelectedIndex = 0
            MsgBox(StringTable.ReadTextAt78472Len82(), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
        End If
    End Sub
#End Region

#Region "Timer and Progress bar"

    'Show the progress bar based on the total page count fetched from database and files from local folder
    'Once all the aspages are loaded assign the aspages in particular question id 
    Private Sub FetchAnswerPages(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mainpage As Integer
        Dim ismaskedpage As Boolean
        ' The bar wraps back to zero once it reaches 100, so its value reflects ticks, not pages.
        If Me.ProgressBar1.Value >= 100 Then
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Visible = False
        End If

        Dim filesnames As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim filelist As System.Collections.ArrayList
        'Assign the file names to readonlycollection
        filesnames = My.Computer.FileSystem.GetFiles(getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid)
        filelist = New System.Collections.ArrayList
        Dim filecounter As Integer = 0       'Importing the files and sort
        For filecounter = 0 To filesnames.Count - 1
            filelist.Add(filesnames(filecounter).ToString().Trim())
        Next
        filelist.Sort()
        ' When the file count already equals ScoreStep, nothing is fetched and the finishing block
        ' below runs.
        If ScoreStep = filelist.Count Then
        Else
            ' Takes the part of the last path after its final separator, that is, the bare file
            ' name.
            Dim filenamesplit As String = filelist(filelist.Count - 1).ToString.Substring(filelist(filelist.Count - 1).ToString.LastIndexOf(CStr(StringTable.ReadTextAt5074Len2())) + 1, filelist(filelist.Count - 1).ToString.Length - filelist(filelist.Count - 1).ToString.LastIndexOf(CStr(StringTable.ReadTextAt5074Len2())) - 1)
            ' A file with exactly the compared name is deleted instead of processed; see the Else
            ' branch.
            If filenamesplit <> CStr(StringTable.DecodeStringAt10978Length18()) Then    'If the merged ASID is not found
                Dim aspagename As String = IO.Path.GetFileNameWithoutExtension(filenamesplit)
                If IsBusy = False Then       'For question based solving
                    ' The page number comes from characters 20 to 22 of the file name, and both
                    ' IsBusy branches read it the same way. Example: if those characters are "004"
                    ' and ScoreStep is 10, mainpage is 4 and becomes 5, the next page to fetch.
                    mainpage = CType(filenamesplit.Substring(20, 3), Integer)
                End If

                If IsBusy = True Then        'If mark contributors
                    mainpage = CType(filenamesplit.Substring(20, 3), Integer)
                End If
                If mainpage < ScoreStep Then
                    mainpage += 1
                End If

                If mainpage <= ScoreStep Then
                    If IsBusy = False Then
                        If mainpage.ToString.Length = 1 Then
                            LastSavedBy = strasid & mainpage.ToString   'For Single Page
                        Else
                            LastSavedBy = strasid & mainpage.ToString 'For Question Based Solving
                        End If
                    End If

                    ' This block sets LastSavedBy in every case and so decides its value. A
                    ' one-digit page number gets the longer prefix string, a two-digit one the
                    ' shorter, and three digits none.
                    If IsBusy = False Then
                        If mainpage.ToString.Length = 1 Then
                            LastSavedBy = strasid & CStr(StringTable.ReadTextAt2000Len4()) & mainpage.ToString   'For Single Page
                        ElseIf mainpage.ToString.Length = 2 Then
                            LastSavedBy = strasid & CStr(StringTable.ReadTextAt2000Len2()) & mainpage.ToString 'For Question Based Solving
                        Else
                            LastSavedBy = strasid & mainpage.ToString
                        End If
                    ElseIf IsBusy = True Then    'For question based solving
                        If mainpage.ToString.Length = 1 Then
                            LastSavedBy = strasid & CStr(StringTable.ReadTextAt2000Len4()) & mainpage.ToString   'For Single Page
                        ElseIf mainpage.ToString.Length = 2 Then
                            LastSavedBy = strasid & CStr(StringTable.ReadTextAt2000Len2()) & mainpage.ToString 'For Question Based Solving
                        Else
                            LastSavedBy = strasid & mainpage.ToString
                        End If
                    End If

                    Try
                        Dim maskedpagedetails As String = Valuation.intmaskedpagedetails
                        ' Valuation.intmaskedpagedetails is a comma-separated list of page
                        ' numbers. A listed page gets a copy of a fixed image from the application
                        ' folder, overwriting any file at that name, instead of going through
                        ' PrepareImageFile.
                        Dim maskedpages() As String = maskedpagedetails.Split(","c)
                        For pagecounter As Integer = 0 To maskedpages.Length - 1
                            If maskedpages(pagecounter) = mainpage.ToString Then
                                ismaskedpage = True
                            End If
                        Next
                        If ismaskedpage = True Then
                            Dim sourcepath As String = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt56840Len30())
                            Dim destinationpath As String = getfolderpathforvaluation() + StringTable.ReadTextAt5074Len2() + strasid + StringTable.ReadTextAt5074Len2() + LastSavedBy + StringTable.ReadTextAt23826Len8()
                            IO.File.Copy(sourcepath, destinationpath, True)
                        ElseIf ismaskedpage = False Then
                            PrepareImageFile(LastSavedBy)
                        End If
                        Dim imagesrc As Image
                        Try
                            ' Opening the file proves it is a readable image, and it is disposed
                            ' at once to release the file. An unreadable file is deleted, and
                            ' LastSavedBy falls back to the number in characters 15 and 16 minus
                            ' one; for example "07" gives 6.
                            imagesrc = Image.FromFile(SelectedSection)
                            imagesrc.Dispose()
                        Catch ex As Exception
                            ''Deleting the ASID if it not opened by the valuator 
                            IO.File.Delete(SelectedSection)
                            Dim tempnewasid As Integer = CType(filenamesplit.Substring(15, 2), Integer)
                            tempnewasid -= 1
                            If tempnewasid.ToString.Length = 1 Then
                                LastSavedBy = strasid & CStr(StringTable.ReadTextAt2000Len2()) & tempnewasid.ToString
                            Else
                                LastSavedBy = strasid & tempnewasid.ToString
                            End If
                        End Try
                        ' Advances once per processed page; the check at the top of the handler
                        ' resets it once it reaches 100.
                        ProgressBar1.Value += 1
                    Catch ex As Exception
                        _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt76718Len48()) & ex.Message)
                    End Try

                End If

            Else     'if the merged asid not found delete the asid with page number 000
                Try
                    IO.File.Delete(filelist(filelist.Count - 1).ToString)
                Catch ex As Exception
                    _logger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt76718Len48()) & ex.Message)
                End Try
            End If
        End If

        ' Forces the finish condition when every page file is present. Otherwise it is met only
        ' when the page just computed equals ScoreStep.
        If ScoreStep = filelist.Count Then
            mainpage = ScoreStep
        End If
        If mainpage = ScoreStep Then
            'If all asids are present in current working directory disable the timer

            _progressForm.Close()
            _progressForm.Dispose()
            EndTime = Now

            ' Fetch time runs from _startTime to now. TotalSeconds includes fractions and is
            ' formatted with a fixed format string before being stored.
            Elapsed = EndTime.Subtract(_startTime)
            Dim Shared_valtime_str As Double
            Shared_valtime_str = Elapsed.TotalSeconds         'It will Holds Total Seconds
            _elapsedSeconds = Shared_valtime_str.ToString(CStr(StringTable.ReadTextAt75586Len16()))
            ' The time is saved before the clock labels appear and loadAll initialises the form.
            ' Disabling TFetchingASPages stops further page fetching.
            SaveValuationRecord()
            Me.ProgressBar1.Visible = False
            Me.TFetchingASPages.Enabled = False
            Me.lblLoaded.Visible = False
            Me.lblstarttime.Visible = True
            Me.lblst.Visible = True
            Me.TimeLabel.Visible = True
            Me.lblhours.Visible = True
            Me.lblseperator2.Visible = True
            Me.lblminutes.Visible = True
            Me.lblseconds.Visible = True
            Me.lblseperator1.Visible = True
            Me.lblTotPages.Visible = True
            Me.lblTotalPgs.Visible = True

            loadAll()       'Init function for the form
            ' IsExporting decides whether the accept button and mark panel become usable, or the
            ' finish and reject buttons are hidden and the mark panel disabled.
            If IsExporting Then
                Me.Btnaccept.Visible = True
                Me.PBmarkdetails.Enabled = True
            Else
                Me.BtnFinish.Enabled = False
                Me.BtnFinish.Visible = False
                Me.RejectButton.Visible = False
                Me.PBmarkdetails.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' The image connection is opened only to read its DataSource server name. It is closed, then
    ''' the writer connection runs a stored procedure with seven values: assignment, author, elapsed
    ''' seconds, processed image count, image server, IP address and version. Errors close the
    ''' connection and are logged, not rethrown.
    ''' </summary>
    Private Sub SaveValuationRecord()
        'To save Total Time to Application
        Try
            _valuation.OpenImageConnection(_imageConnectionString)
            Dim sqldastr As String = _valuation.sqlcon.DataSource
            _valuation.CloseConnection()
            _valuation.OpenWriterConnection()
            Me._command.Parameters.Clear()
            Me._command.CommandType = CommandType.StoredProcedure
            Me._command.CommandText = CStr(StringTable.ReadTextAt75374Len86())
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt36394Len14()), _assignId)
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt7948Len14()), Frmlogin.authorid)
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt14180Len30()), _elapsedSeconds)
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt73046Len42()), _processedImageCount)
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt72052Len18()), sqldastr)
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt71822Len28()), NetworkStatus.strIPAdress)
            Me._command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt71164Len20()), VersionInfo.VersionNo)
            Me._adapter.SelectCommand = Me._command
            Me._command.Connection = _valuation.sqlcon
            Me._command.ExecuteNonQuery()
            _valuation.CloseConnection()
        Catch ex As Exception
            _valuation.CloseConnection()
            _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt70470Len68()) & ex.Message)
        End Try
    End Sub

    'Show time lapsed for solving the script
    Private Sub IncrementElapsedTime(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim valuesec As Integer
        valuesec = CType((Me.lblseconds.Text.Trim), Integer) + 1
        ' A one-digit result is written after the prefix string so the label keeps two characters.
        If valuesec.ToString.Length = 1 Then
            Me.lblseconds.Text = CStr(StringTable.ReadTextAt2000Len2()) + (CType((Me.lblseconds.Text.Trim), Integer) + 1).ToString
        Else
            ' When seconds hold the rollover value, minutes advance the same way and seconds
            ' restart. Minutes roll into hours by the same test, and hours have no upper limit.
            If Me.lblseconds.Text = CStr(StringTable.ReadTextAt14516Len4()) Then
                Dim valueminutes As Integer
                valueminutes = CType((Me.lblminutes.Text.Trim), Integer) + 1
                If valueminutes.ToString.Length = 1 Then
                    Me.lblminutes.Text = CStr(StringTable.ReadTextAt2000Len2()) + (CType((Me.lblminutes.Text.Trim), Integer) + 1).ToString
                Else
                    If Me.lblminutes.Text = CStr(StringTable.ReadTextAt14516Len4()) Then
                        Dim valuehours As Integer
                        valuehours = CType((Me.lblhours.Text.Trim), Integer) + 1
                        If valuehours.ToString.Length = 1 Then
                            Me.lblhours.Text = CStr(StringTable.ReadTextAt2000Len2()) + (CType((Me.lblhours.Text.Trim), Integer) + 1).ToString
                        Else
                            Me.lblhours.Text = (CType((Me.lblhours.Text.Trim), Integer) + 1).ToString
                        End If
                        Me.lblminutes.Text = CStr(StringTable.ReadTextAt2000Len2())
                        ' Resets are written as the prefix string, then re-parsed and formatted
                        ' with "00" so the label always shows two digits.
                        Me.lblminutes.Text = CType((Me.lblminutes.Text.Trim), Integer).ToString("00")
                    Else
                        Me.lblminutes.Text = (CType((Me.lblminutes.Text.Trim), Integer) + 1).ToString
                    End If
                End If
                Me.lblseconds.Text = CStr(StringTable.ReadTextAt2000Len2())
                Me.lblseconds.Text = CType((Me.lblseconds.Text.Trim), Integer).ToString("00")
            Else
                Me.lblseconds.Text = (CType((Me.lblseconds.Text.Trim), Integer) + 1).ToString
            End If
        End If

    End Sub

#End Region
    Private Sub ValidateAndSubmit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Checking Aboveanswer Is Enabled or Disabled
        If MaxScore >= 75 Then
            If IsRefreshing = False Then
                MsgBox(CStr(StringTable.ReadTextAt68818Len68()) & MaxScore.ToString & CStr(StringTable.ReadTextAt67276Len44()), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                Exit Sub
            End If
        End If
        If (ExportTable.Rows.Count > 0) Then
            Dim blockingValues As String = String.Empty
            Dim blockingRows() As DataRow
            ' Rows matching the filter block submission. One column of each is joined with a
            ' separator string, and the final character of the joined text is dropped before it is
            ' shown.
            blockingRows = ExportTable.Select(CStr(StringTable.ReadTextAt66196Len24()))
            If blockingRows.Length <> 0 Then
                For cntsub As Integer = 0 To blockingRows.Length - 1
                    blockingValues += blockingRows(cntsub).Item(CStr(StringTable.ReadTextAt73860Len20())) + StringTable.ReadTextAt230Len4()
                Next
                MsgBox(CStr(StringTable.ReadTextAt65458Len68()) + blockingValues.Substring(0, blockingValues.Length - 1), MsgBoxStyle.OkOnly, StringTable.ReadTextAt25814Len18())
                Exit Sub
            End If
        End If
        ' Mark boxes are validated first; the rest runs only when isAnnotationRequiredinAllPages
        ' returns True.
        ValidateMarkTextBoxes()
        'Checking any pages have annotation or not
        If isAnnotationRequiredinAllPages() = True Then
            ' Online with no network, the connection dialog is shown modally, and processing
            ' continues once it closes.
            If Not NetworkStatus.IsConnected() And Not Frmlogin.isOffline Then
                frmConnectionFailure.ShowDialog()
            End If
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim questioncount As Integer = 0
                questioncount = MarksTable.Rows.Count
                ' Marks are saved and the next tab of TBValaution selected only when MarksTable
                ' has one row per question in the count label. Otherwise the valuation timer
                ' restarts and a warning is shown.
                If CType(Lbtntotalquestioncount.Text.Trim, Integer) = questioncount Then
                    SaveMarks()
                    'Forwarding to Reviewer 
                    Me.TBValaution.SelectedIndex = 1

                Else
                    TValuationtime.Enabled = True
                    MessageBox.Show(CStr(StringTable.ReadTextAt44834Len200()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Catch ex As Exception

                _logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt68772Len46()) & ex.Message)
            End Try
            ' Runs after either outcome, including a logged exception, so the tree is reloaded and
            ' the cursor restored.
            LoadIndexTree()
            Me.PBmarkdetails.Focus()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds AnswersTable with eleven columns, reusing the SectionColumn field for each. All are
    ''' untyped except the last, whose type is resolved from a type name. The second column is the
    ''' primary key, so adding a row with a duplicate or empty value there fails.
    ''' </summary>
    Protected Sub CreateDetailsTable()
        'create datatable and column 
        AnswersTable = New DataTable(CStr(StringTable.ReadTextAt2650Len10()))
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt27176Len8())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt8464Len6())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt47274Len14())
        AnswersTable.Columns.Add(SectionColumn)

        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt47152Len24())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt19266Len20())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt1352Len22())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt30532Len16())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt18750Len30())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt18184Len20())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt7150Len12())
        AnswersTable.Columns.Add(SectionColumn)
        SectionColumn = New DataColumn
        SectionColumn.ColumnName = CStr(StringTable.ReadTextAt43668Len22())
        SectionColumn.DataType = System.Type.GetType(CStr(StringTable.ReadTextAt19424Len30()))
        AnswersTable.Columns.Add(SectionColumn)
        Dim dtcol(0) As DataColumn
        dtcol(0) = AnswersTable.Columns(CStr(StringTable.ReadTextAt8464Len6()))
        AnswersTable.PrimaryKey = dtcol

    End Sub

    ''' <summary>
    ''' Page navigation from the keyboard and after loading: the first direction shows the next
    ''' page, the second the previous one, and any other value the current page again. Like the
    ''' page buttons it only sets QuestionSpacing and lets picBoxScroll show the page.
    ''' </summary>
    Friend Sub generateDocumentevent(ByVal direction As String)
        ' With no nodes there is no page to show, so nothing changes. Example: with 3 nodes and
        ' QuestionSpacing at 2, forward leaves it at 2 and the last page is shown again.
        If SelectedNodes.Count = 0 Then Exit Sub
        If direction = CStr(StringTable.ReadTextAt78Len2()) And QuestionSpacing < SelectedNodes.Count - 1 Then
            QuestionSpacing += 1
        ElseIf direction = CStr(StringTable.ReadTextAt74Len2()) And QuestionSpacing > 0 Then
            QuestionSpacing -= 1
        End If
        picBoxScroll.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows a question paper kept as an image in the question tab's display panel.
    ''' </summary>
    Private Sub DisplayQuestionImage(ByVal imagePath As String)
        Dim questionPicture As New PictureBox()
        ' Image.FromFile keeps the file open while the image exists, so the file cannot be
        ' replaced or deleted while it is shown.
        questionPicture.Image = Image.FromFile(imagePath)
        questionPicture.SizeMode = PictureBoxSizeMode.AutoSize
        ' Earlier content is removed first so the panel holds only this picture, which AutoSize
        ' sizes to the image.
        PBDisplay.Controls.Clear()
        PBDisplay.Controls.Add(questionPicture)
    End Sub

End Class
