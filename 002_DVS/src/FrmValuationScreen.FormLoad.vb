' Prepares the valuation screen when the form loads. It pulls the allocation status, page rows,
' question details and start time from the database, or from the local clock when offline.
' Depending on flags in Valuation, it then starts page downloads behind a modal progress dialog,
' restores earlier marks and annotations from encrypted local files or the database, and reveals
' the timing and marking controls. All database helpers share the form's _command, _dataAdapter,
' _dataSet and _valuation2 connection, so each clears parameters and resets the command type and
' text before running, and closes the connection afterwards. The form registers itself as a
' message filter on load and removes itself on close.
Imports System.Data.SqlClient
Imports System.IO
Imports App.Resources

Partial Public Class FrmValuationScreen
	Inherits System.Windows.Forms.Form
	Implements IMessageFilter

#Region " Variables "

	''' <summary>
	''' Shared, so every instance of the form sees one value. HandleFormLoad resets it to False
	''' first, so its later tests pass unless the background worker or the modal progress dialog
	''' changes it in between.
	''' </summary>
	Dim Shared _isInitialized As Boolean
#End Region

#Region "Page Load"
	''' <summary>
	''' The setup calls before the first Try run unguarded, so an exception there leaves the
	''' handler. After that, each group of steps has its own Try, so a failure in one group is
	''' logged and loading goes on with the next.
	''' </summary>
	Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim l As Integer
		_isInitialized = False
		cbLinWidth.SelectedIndex = 0
		RejectButton.Visible = True
		' Lets this form's PreFilterMessage see application messages.
		' FrmValuationScreen_FormClosed removes it again.
		Application.AddMessageFilter(Me)
		LoadAllocationStatus()
		gettotalpagecount()
		LoadNonSmeFlag(strcourseid)
		CreatePageImageTable()
		FillPageTable(ValuationKey)
		Try
			lblcname.Text = strcoursename
			txtcoursename.Text = CStr(StringTable.DecodeStringAt13272Length18()) & strcoursename
			TValuationtime.Enabled = True

			TBValaution.SelectedIndex = 0
			' The result is split on '&'. Part 0 becomes strQPID, part 1 strTemplateID and part 2
			' the maximum mark; for example "Q1&T7&50" shows 50. Index 2 is read before the length
			' test, so fewer than three parts throws and the outer Catch skips everything up to
			' the drawing-sheet step.
			_questionIds = _valuation.getQuestionid(strcourseid, strasid).ToString.Split(CChar("&"))
			lblMaxmark.Text = _questionIds(2).Trim
			ProgressBar1.Visible = False


			' ShowDialog blocks, so the rest of the load waits until the progress dialog is closed
			' while bgProgress runs.
			If Valuation.strAWSDownload.ToUpper = CStr(StringTable.ReadTextAt1378Len2()) Then
				If _isInitialized = False Then
					bgProgress.RunWorkerAsync()
					ShowProgress()
				End If
			End If

			lblTotalPgs.Text = TotalPageCount.ToString()

			If _questionIds.Length <> 0 Then
				strQPID = _questionIds(0).Trim
				strTemplateID = _questionIds(1).Trim


				' The start time and ValuationDate come from two separate scalar queries on the
				' server. Each query opens and closes the connection on its own.
				If strflag = CStr(StringTable.ReadTextAt78Len2()) Then
					LoadStartTime()
					BuildMarksGrid()
					If Frmlogin.isOffline <> True Then
						_valuation2.OpenConnection()
						_command.CommandType = CommandType.Text
						_command.CommandText = CStr(StringTable.DecodeStringAt53532Length556())
						_command.Connection = _valuation2.sqlcon
						lblst.Text = _command.ExecuteScalar().ToString
						_valuation2.CloseConnection()
						_valuation2.OpenConnection()
						_command.CommandType = CommandType.Text
						_command.CommandText = CStr(StringTable.DecodeStringAt474Length32())
						_command.Connection = _valuation2.sqlcon
						ValuationDate = CDate(_command.ExecuteScalar().ToString)
						_valuation2.CloseConnection()
					Else
						' Offline, the start time is built from the local clock without zero
						' padding. For example, 9:05:03 gives "9", separator, "5", separator, "3".
						lblst.Text = DateTime.Now.Hour.ToString & CStr(StringTable.ReadTextAt3140Len2()) & DateTime.Now.Minute.ToString & CStr(StringTable.ReadTextAt3140Len2()) & DateTime.Now.Second.ToString
						ValuationDate = DateTime.Now
					End If
				End If
			End If

			If TBValaution.SelectedIndex = 0 Then
				Initialize()
				ProgressBar1.Minimum = 0

				' The range is 0 to TotalPageCount with a start value of 1. If the count is 0,
				' setting Value throws and the outer Catch takes over.
				ProgressBar1.Maximum = TotalPageCount
				ProgressBar1.Value = 1
				If (Valuation.strAWSDownload.ToUpper = CStr(StringTable.ReadTextAt10Len2()) And Frmlogin.isOffline = False) Then
					ProgressBar1.Visible = True
				End If

				If _isInitialized = False Or Valuation.strAWSDownload.ToUpper = CStr(StringTable.ReadTextAt10Len2()) Then
					If Frmlogin.isOffline = False Then
						LoadAnnotationData()
						Try
							' Appends "(rows-1)", separator, "(rows)" to intTempmaskedpagedetails,
							' with a leading separator when intmaskedpagedetails is already
							' non-empty. For example, with 12 rows and a temp value of "3", the
							' result is "3", separator, "11", separator, "12". The existing value
							' is replaced, not extended.
							If Valuation.strMaskLastPage.ToUpper = CStr(StringTable.ReadTextAt1378Len2()) Then
								If _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count > 0 Then
									If Valuation.intmaskedpagedetails.Length > 0 Then
										Valuation.intmaskedpagedetails = Valuation.intTempmaskedpagedetails + CStr(StringTable.ReadTextAt232Len2()) + (_dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count - 1).ToString + CStr(StringTable.ReadTextAt232Len2()) + _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count.ToString
									Else
										Valuation.intmaskedpagedetails = Valuation.intTempmaskedpagedetails + (_dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count - 1).ToString + CStr(StringTable.ReadTextAt232Len2()) + _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count.ToString
									End If
								End If
							End If

							If Valuation.strDisableAutoRejection = CStr(StringTable.ReadTextAt10Len2()) Then
								' The sequence check only runs when the number of fetched page
								' rows equals TotalPageCount, the total page count shown in
								' lblTotalPgs. With any other count, no scan is made and no page
								' fetch starts here.
								If _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count = TotalPageCount Then
									' Compares the numeric suffix of each row's first column with
									' its 1-based position. A 22-character id gives 2 digits from
									' index 20; a 23-character id gives 3 digits. Ids of any other
									' length are skipped. For example, if row 3 ends in "04",
									' _layoutMode becomes "3" and the scan stops. A non-numeric
									' suffix throws into the inner Catch.
									For i As Integer = 1 To _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count
										If _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Length = 22 Then
											If Convert.ToInt32(_dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Substring(20, 2)) <> i Then
												_layoutMode = i.ToString
												Exit For
											End If
										ElseIf _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Length = 23 Then
											If Convert.ToInt32(_dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Substring(20, 3)) <> i Then
												_layoutMode = i.ToString
												Exit For
											End If
										End If
									Next
									' The page fetch timer and progress dialog start only when
									' mismatched page ids are allowed or the scan found no gap,
									' which leaves _layoutMode empty.
									If UCase(Valuation.strAllowMissMatchPageIDForValuation) = CStr(StringTable.ReadTextAt1378Len2()) Or _layoutMode = "" Then
										TFetchingASPages.Enabled = True
										ShowProgress()
									End If
								End If
							ElseIf Valuation.strDisableAutoRejection = CStr(StringTable.ReadTextAt1378Len2()) Then
								' Same scan as above, but here the fetch timer always starts; the
								' first gap found is only recorded in _layoutMode.
								For i As Integer = 1 To _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows.Count
									If _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Length = 22 Then
										If Convert.ToInt32(_dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Substring(20, 2)) <> i Then
											_layoutMode = i.ToString
											Exit For
										End If
									ElseIf _dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Length = 23 Then
										If Convert.ToInt32(_dataSet.Tables(CStr(StringTable.ReadTextAt33076Len36())).Rows(i - 1)(0).ToString().Substring(20, 3)) <> i Then
											_layoutMode = i.ToString
											Exit For
										End If
									End If
								Next
								TFetchingASPages.Enabled = True
								ShowProgress()
							End If
						Catch ex As Exception
							_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt13348Length50()) & ex.Message)
						End Try
					End If
				End If
			End If
			' Reviewers with first-level marks enabled load answers from the encrypted per-author,
			' per-course cache when it exists. The file is decrypted to a plain copy, read as XML,
			' copied into AnswerTable, and the plain copy is deleted. Without the cache, marks
			' come from LoadMarkDetails. CollectMarks runs in both cases.
			If UCase(Valuation.strroleid) = Valuation.strReviwerlogin And UCase(Valuation.strFirstLevelEvalMarks) = CStr(StringTable.ReadTextAt1378Len2()) Then
				Dim dsA As New DataSet
				Dim strpath As String
				strpath = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt52556Len36()) & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
				If (File.Exists(strpath & CStr(StringTable.ReadTextAt62092Len8()))) Then
					_cipher.DecryptFile(strpath & CStr(StringTable.ReadTextAt62092Len8()), strpath & CStr(StringTable.ReadTextAt26684Len8()), CStr(StringTable.ReadTextAt202Len6()))
					dsA.ReadXml(strpath & CStr(StringTable.ReadTextAt26684Len8()))
					AnswerTable = dsA.Tables(CStr(StringTable.ReadTextAt2650Len10())).Copy()
					System.IO.File.Delete(strpath & CStr(StringTable.ReadTextAt26684Len8()))
				Else
					LoadMarkDetails(ValuationKey)
				End If


				CollectMarks()

			ElseIf UCase(Valuation.strEnableRecheckingQuestions) = CStr(StringTable.ReadTextAt1378Len2()) And _
			Array.IndexOf(Valuation.strEditLevelofRecheckingQuestionMarks.Split(","c), ValuationKey.Substring(20, 2)) >= 0 Then
				' Reached when rechecking is on and characters 20–21 of ValuationKey appear in the
				' comma-separated edit-level list; for example, a key ending "02" with list
				' "01,02" matches. A key shorter than 22 characters throws into the outer Catch.
				Dim dsA As New DataSet
				Dim strpath As String
				strpath = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt52556Len36()) & Frmlogin.authorid & CStr(StringTable.ReadTextAt1512Len2()) & strcourseid
				If (File.Exists(strpath & CStr(StringTable.ReadTextAt62092Len8()))) Then
					_cipher.DecryptFile(strpath & CStr(StringTable.ReadTextAt62092Len8()), strpath & CStr(StringTable.ReadTextAt26684Len8()), CStr(StringTable.ReadTextAt202Len6()))
					dsA.ReadXml(strpath & CStr(StringTable.ReadTextAt26684Len8()))
					AnswerTable = dsA.Tables(CStr(StringTable.ReadTextAt2650Len10())).Copy()
					System.IO.File.Delete(strpath & CStr(StringTable.ReadTextAt26684Len8()))
				Else
					LoadMarkDetails(ValuationKey)
				End If

				CollectMarks()
			End If
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt12230Length50()) & ex.Message)
		End Try
		' Neither tab action runs when the flag matches neither compared value.
		If (UCase(Valuation.strDrawingsheetsAllowed) = CStr(StringTable.ReadTextAt1378Len2())) Then
			ShowDrawingSheetsTab()
			LoadGraphLinks()
		ElseIf (UCase(Valuation.strDrawingsheetsAllowed) = CStr(StringTable.ReadTextAt10Len2())) Then
			TBQuesAns.SelectedIndex = 0
		End If

		If (UCase(Valuation.strisSignatureMasked) = CStr(StringTable.ReadTextAt1378Len2())) Then
			_signatureHandler.LoadXMLGraphics(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt88204Len40()))
		End If

		' Creates the working folder if needed before later steps write under the base directory.
		If Not (System.IO.Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt3798Length22()))) Then
			System.IO.Directory.CreateDirectory(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt3798Length22()))
		End If
		' ZipPath is built from ValuationKey and is assigned the same value again at the end of
		' the load.
		Me.ZipPath = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt19026Len24()) & ValuationKey & CStr(StringTable.ReadTextAt26684Len8())
		cbLinWidth.Focus()
		' These steps need _progressForm to refer to a form. They close and dispose it and then
		' show the timer, page count and accept controls.
		If Valuation.strAWSDownload.ToUpper = CStr(StringTable.ReadTextAt1378Len2()) Or Frmlogin.isOffline = True Then
			closeProgress()
			_progressForm.Close()
			_progressForm.Dispose()
			lblLoaded.Visible = False
			Btnaccept.Visible = True
			PBmarkdetails.Enabled = True
			lblLoaded.Visible = False
			lblstarttime.Visible = True
			lblst.Visible = True
			TimeLabel.Visible = True
			lblhours.Visible = True
			lblseperator2.Visible = True
			lblminutes.Visible = True
			lblseconds.Visible = True
			lblseperator1.Visible = True
			lblTotPages.Visible = True
			lblTotalPgs.Visible = True
		End If

		Try
			' Builds a one-column table with one row per comma-separated entry of
			' intmaskedpagedetails. An empty string still yields one empty row, because Split
			' returns a single element.
			_annotationTable.Columns.Add(CStr(StringTable.DecodeStringAt87186Length24()), GetType(System.String))
			_annotationTable.TableName = CStr(StringTable.DecodeStringAt87186Length24())
			Dim pgs() As String = Valuation.intmaskedpagedetails.Split(","c)

			For l = 0 To pgs.Length - 1
				_annotationTable.Rows.Add(pgs(l).ToString())
			Next
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt71284Length50()) & ex.Message)
		End Try

		Try
			' An encrypted annotation file for this ValuationKey is decrypted, loaded into
			' AnnotationControl, and its plain copy is deleted before the picture boxes repaint.
			' Without that file, moderator-view reviewers get annotations from the downloaded
			' archive instead.
			Dim strDirpath As String = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt86784Len44()) & ValuationKey

			If (File.Exists(strDirpath & CStr(StringTable.ReadTextAt62092Len8()))) Then
				_cipher.DecryptFile(strDirpath & CStr(StringTable.ReadTextAt62092Len8()), strDirpath & CStr(StringTable.ReadTextAt26684Len8()), CStr(StringTable.ReadTextAt202Len6()))
				AnnotationControl.LoadXMLGraphics(strDirpath & CStr(StringTable.ReadTextAt26684Len8()))
				If File.Exists(strDirpath & CStr(StringTable.ReadTextAt26684Len8())) Then
					System.IO.File.Delete(strDirpath & CStr(StringTable.ReadTextAt26684Len8()))
				End If

				LoadPictureBoxPartialAnnotation()
			Else
				If (UCase(Valuation.strViewAnnotationAsModerator) = CStr(StringTable.ReadTextAt1378Len2())) And (UCase(Valuation.strroleid) = Valuation.strReviwerlogin) Then
					ExtractAnnotationArchive(ValuationKey)
					LoadGraphs()
					LoadPictureBoxPartialAnnotation()
				End If
			End If

			' Without a saved encrypted annotation file, every file in the working folder that
			' matches the pattern and whose path contains the given text is deleted.
			If File.Exists(strDirpath & CStr(StringTable.ReadTextAt62092Len8())) = False Then
				Dim strdirectorypath As String = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt63192Len10())
				Dim filespath() As String = Directory.GetFiles(strdirectorypath, CStr(StringTable.ReadTextAt62916Len10()))

				For Each filePath As String In filespath
					If (filePath.Contains(CStr(StringTable.ReadTextAt35020Len34()))) Then
						File.Delete(filePath)
					End If
				Next
			End If

		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt85914Length64()) & ex.Message)
		End Try

		' Sets AnnotationControl's user colour to green for reviewer logins and red for everyone
		' else.
		If UCase(Valuation.strroleid) = Valuation.strReviwerlogin Then
			AnnotationControl.UserColor(Color.Green)
		Else
			AnnotationControl.UserColor(Color.Red)
		End If

		If Valuation.strISAnnotationAllowed.ToUpper() = CStr(StringTable.ReadTextAt10Len2()) Then
			pnlAnnotation.Visible = False
			pnlAnnotation.Enabled = False
		End If

		If Valuation.strAnnotationColorPicker.ToUpper() = CStr(StringTable.ReadTextAt1378Len2()) Then
			ColorPicker.Enabled = True
		End If

		PBPage.Focus()
		Me.ZipPath = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt19026Len24()) & ValuationKey & CStr(StringTable.ReadTextAt26684Len8())
	End Sub
#End Region

#Region "Misc Functions"
	''' <summary>
	''' Fill appends rows, so the existing table is cleared first; otherwise repeated loads would
	''' pile up rows. CommandTimeout is in seconds. The Finally closes the connection only when it
	''' is still open.
	''' </summary>
	Private Sub FillPageTable(ByVal asid As String)
		Try
			_valuation2.OpenWriterConnection()
			_command.Parameters.Clear()
			_command.CommandTimeout = 1000000
			_command.CommandType = CommandType.StoredProcedure
			_command.CommandText = CStr(StringTable.DecodeStringAt10080Length60())
			_command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt36394Len14()), asid)
			_dataAdapter.SelectCommand = _command
			_command.Connection = _valuation2.sqlcon
			If _dataSet.Tables.Contains(CStr(StringTable.ReadTextAt8400Len50())) Then
				_dataSet.Tables(CStr(StringTable.ReadTextAt8400Len50())).Clear()
			End If
			_dataAdapter.Fill(_dataSet, CStr(StringTable.ReadTextAt8400Len50()))
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt36906Length62()) & ex.Message)
		Finally
			If _valuation2.sqlcon.State = ConnectionState.Open Then
				_valuation2.CloseConnection()
			End If
		End Try
	End Sub

	''' <summary>
	''' Uses the first 20 characters of source plus a fixed suffix as the archive name. A shorter
	''' source throws and is logged. LoadAnnotatedImages must run first so the archive exists at
	''' _annotationFilePath. Unzipping is skipped when the target folder already exists.
	''' </summary>
	Private Sub ExtractAnnotationArchive(ByVal source As String)
		Try
			If (Not System.IO.Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt19010Length38()))) Then
				System.IO.Directory.CreateDirectory(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt19010Length38()))
			End If
			Dim strpadded As String = source.Substring(0, 20) + CStr(StringTable.ReadTextAt35566Len4())
			_annotationFilePath = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt19010Length40()) & strpadded & CStr(StringTable.ReadTextAt18284Len8())
			LoadAnnotatedImages(strpadded)
			If File.Exists(_annotationFilePath) Then
				If Not System.IO.Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt19010Length40()) & strpadded & CStr(StringTable.ReadTextAt26684Len8())) Then
					Annotation.Annotation_V_7.UnZip(_annotationFilePath, System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.DecodeStringAt19010Length40()) & strpadded & CStr(StringTable.ReadTextAt26684Len8()), strpadded)
				End If
			End If

		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt6094Length46()) & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Writes the blob in column 0 of the stored procedure's result to _annotationFilePath, but
	''' only when that file does not already exist.
	''' </summary>
	Protected Sub LoadAnnotatedImages(ByVal source As String)
		Dim retval As Long
		Dim bandBuff As Byte()
		Dim startPos As Long = 0
		Dim bandSize As Integer = 0
		Try
			NetworkStatus.intEventcount = 0
			If (Not System.IO.File.Exists(_annotationFilePath)) Then
				_valuation2.OpenWriterConnection()
				_command.Parameters.Clear()
				_command.CommandType = CommandType.StoredProcedure
				_command.CommandText = CStr(StringTable.DecodeStringAt16332Length50())
				_command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt36394Len14()), source)
				_dataAdapter.SelectCommand = _command
				_command.Connection = _valuation2.sqlcon
				_dataReader = _command.ExecuteReader()
				While _dataReader.Read()

					' After the first row is written the file exists, so any later row ends the
					' method here; the Finally still closes the connection.
					If System.IO.File.Exists(_annotationFilePath) Then
						Exit Sub
					End If
					_fileStream = New FileStream(_annotationFilePath, FileMode.OpenOrCreate, FileAccess.Write)
					_binaryWriter = New BinaryWriter(_fileStream)
					retval = 0
					startPos = 0
					' GetBytes with a Nothing buffer returns the full blob length. The buffer
					' holds bandSize+1 bytes because VB array bounds are inclusive.
					bandSize = CInt(_dataReader.GetBytes(0, 0, Nothing, 0, Integer.MaxValue))
					bandBuff = New Byte(bandSize) {}
					retval = _dataReader.GetBytes(0, startPos, bandBuff, 0, bandSize)

					' The first read usually returns the whole blob. For example, with 5000 bytes,
					' 5000 are written, the next read at offset 5000 returns 0, and the final
					' write adds nothing. An empty blob skips the loop and leaves an empty file.
					While retval = bandSize AndAlso bandSize > 0
						_binaryWriter.Write(bandBuff, 0, bandSize)
						_binaryWriter.Flush()

						startPos += bandSize
						retval = _dataReader.GetBytes(0, startPos, bandBuff, 0, bandSize)
					End While
					_binaryWriter.Write(bandBuff, 0, CInt(retval))
					_binaryWriter.Flush()
					_binaryWriter.Close()
				End While
				_dataReader.Close()
				_valuation2.CloseConnection()
			Else
				Return
			End If
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt11732Length22()) & ex.Message)
		Finally
			If _valuation2.sqlcon.State = ConnectionState.Open Then
				_valuation2.CloseConnection()
			End If
		End Try
	End Sub

	Public Sub LoadPictureBoxPartialAnnotation()
		ValuationHelper.RepaintPictureBoxes(Me)
	End Sub

	''' <summary>
	''' When the network is down and the user is online, the connection-failure dialog is shown
	''' modally, and the update is still attempted afterwards. Offline, no update is sent.
	''' </summary>
	Private Sub MarkPageStatus(ByVal pageno As String)
		If (NetworkStatus.IsConnected() = False) And (Frmlogin.isOffline <> True) Then
			frmConnectionFailure.ShowDialog()
		End If
		Try
			If (Frmlogin.isOffline <> True) Then
				_valuation2.OpenWriterConnection()
				_command.Parameters.Clear()
				_command.CommandType = CommandType.StoredProcedure
				_command.CommandText = CStr(StringTable.DecodeStringAt5078Length92())
				_command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt30024Length14()), ValuationKey)
				_command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45066Len16()), pageno)
				_dataAdapter.SelectCommand = _command
				_command.Connection = _valuation2.sqlcon
				_command.ExecuteNonQuery()
				_connection.Close()
			End If
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt22356Length32()) & ex.Message)
		Finally
			If _connection.State = ConnectionState.Open Then
				_connection.Close()
			End If
		End Try
	End Sub

#End Region

#Region "Valuation Change"

	''' <summary>
	''' Records the status for this answer sheet, re-enables the parent's navigation buttons, hides
	''' this form, and opens either the automatic-allocation or the valuation form maximized inside
	''' the parent's PBfrm. Offline, only the connection check runs.
	''' </summary>
	Private Sub ShowNextScreen(ByVal valuestatus As String, ByVal valuationtype As String)
		If (NetworkStatus.IsConnected() = False) And (Frmlogin.isOffline <> True) Then
			frmConnectionFailure.ShowDialog()
		End If
		Try

			If (Frmlogin.isOffline <> True) Then
				_valuation2.OpenWriterConnection()
				_command.Parameters.Clear()
				_command.CommandType = CommandType.StoredProcedure
				_command.CommandText = CStr(StringTable.DecodeStringAt32288Length102())
				_command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), strasid)
				_command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt28264Length10()), Frmlogin.authorid)
				_command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt30260Length8()), valuestatus)
				_command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt30024Length14()), ValuationKey)
				_command.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt29572Length46()), valuationtype)
				_dataAdapter.SelectCommand = _command
				_command.Connection = _valuation2.sqlcon
				_command.ExecuteNonQuery()
				_connection.Close()

				FrmDVSParentPage.Show()
				FrmDVSParentPage.BtnAllocation.Enabled = True
				FrmDVSParentPage.BtnProfile.Enabled = True
				FrmDVSParentPage.BtnStartValuation.Enabled = True
				FrmDVSParentPage.BtnSummary.Enabled = True
				FrmDVSParentPage.PBHome.Enabled = True
				Me.Hide()

				If Valuation.strAutomaticAllocation = CStr(StringTable.ReadTextAt1378Len2()) Then
					Dim FA As New FrmAutomaticAllocation
					FA.MdiParent = FrmDVSParentPage
					FA.WindowState = FormWindowState.Maximized
					FrmDVSParentPage.PBfrm.Controls.Add(FA)
					FA.Show()
				Else
					Dim FA As New FrmValuation
					FA.MdiParent = FrmDVSParentPage
					FA.WindowState = FormWindowState.Maximized
					FrmDVSParentPage.PBfrm.Controls.Add(FA)
					FA.Show()
				End If
			End If
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt22356Length32()) & ex.Message)
		Finally
			If _connection.State = ConnectionState.Open Then
				_connection.Close()
			End If
		End Try
	End Sub
#End Region

#Region " Time Display Section "

	''' <summary>
	''' The scalar result is stored in _allocationStatus. A DBNull result makes CStr throw, which is
	''' logged and leaves the field unchanged.
	''' </summary>
	Private Sub LoadAllocationStatus()
		Try
			_valuation2.OpenWriterConnection()
			_command.Parameters.Clear()
			_command.CommandType = CommandType.StoredProcedure
			_command.CommandText = CStr(StringTable.DecodeStringAt31650Length34())
			_command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), strasid)
			_dataAdapter.SelectCommand = _command
			_command.Connection = _valuation2.sqlcon
			_allocationStatus = CStr(_command.ExecuteScalar)                    'Executes an SQL command which returns a single object
		Catch ex As Exception
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt73088Length38()) & ex.Message)
		Finally
			If _connection.State = ConnectionState.Open Then                'Code to check if connection state is open
				_valuation2.CloseConnection()
			End If
		End Try
	End Sub

	''' <summary>
	''' Creates a new dialog on each call and blocks until it closes. _progressForm always refers to
	''' the most recent dialog, so later Close and Dispose calls only reach that one.
	''' </summary>
	Private Sub ShowProgress()
		Try
			_progressForm = New frmProgress()
			_progressForm.ShowDialog()
		Catch ex As Exception
			_progressForm.Close()
			_progressForm.Dispose()
			_logger.[Error](Frmlogin.authorid & CStr(StringTable.DecodeStringAt2378Length34()) & ex.Message)
		End Try
	End Sub
#End Region

	''' <summary>
	''' Undoes the AddMessageFilter done in HandleFormLoad, so the application stops routing
	''' messages to this form after it closes.
	''' </summary>
	Private Sub FrmValuationScreen_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Application.RemoveMessageFilter(Me)
	End Sub

End Class
