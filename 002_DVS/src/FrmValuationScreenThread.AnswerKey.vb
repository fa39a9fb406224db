' Builds the answer-key display for the valuation screen out of nested WinForms TableLayoutPanels
' and stores the result in ItemPanel. BuildQuestionPanel and BuildSectionPanel each run a header
' stored procedure and then Sp_DVSAnswerKeySub for the same excelid. Both reuse the shared
' _command and _dataAdapter fields and size each text box from its character count. On any
' exception the error is logged through _logger, ItemPanel is left as it was, and the shared
' connection is closed in Finally. The last three members pass mark lookups and page loading on to
' ScreenHelper.
Imports DVSComponents
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports log4net

Partial Public Class FrmValuationScreenThread
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

#Region "Declarations & Page Load"

#End Region

#Region "Dynamic Instantiation of Answer Key"

    ''' <summary>
    ''' Fills ItemPanel with one answer key: a header box with the marks and the key text, then a
    ''' two-column table of lettered sub-answers. When Sp_DVSAnswerKey returns more than one result
    ''' set, the header drops the marks prefix and adds an image read from the second result set.
    ''' </summary>
    Protected Sub BuildQuestionPanel(ByVal excelid As String, ByVal marks As String) 'dynamic table for answer key
        ' l1 walks the sub-answer rows and i1 is the table row where the next item goes. Both are
        ' locals, so i1 starts at 0 on every call.
        Dim l1, i1 As Integer
        Try


            Dim dsstoremodule As DataSet = Nothing
            Dim tadle As TableLayoutPanel


            ' The connection is opened and closed again before Fill. A DataAdapter opens a closed
            ' connection itself during Fill and closes it afterwards, so the procedure actually
            ' runs inside Fill.
            Database.OpenConnection()

            ' _command is shared by every query in this file, so its parameters must be cleared
            ' first; otherwise a second @excelid would be added beside the old one.
            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = "Sp_DVSAnswerKey"
            _command.Parameters.AddWithValue("@excelid", excelid)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            Database.CloseConnection()
            dsstoremodule = New DataSet
            If dsstoremodule.Tables.Contains("CheckAnskey") Then
                dsstoremodule.Tables("CheckAnskey").Clear()
            End If
            ' Fill names the first result set "CheckAnskey" and adds any further result sets after
            ' it, which the Else branch reaches by index.
            _dataAdapter.Fill(dsstoremodule, "CheckAnskey")

            ' Exactly one result set gives a text-only header. Any other count takes the Else
            ' branch, which also reads an image name from Tables(1).
            If dsstoremodule.Tables.Count = 1 Then
                Dim rtxt As New RichTextBox
                ' Column 2 of the first row is the key text. If that result set has no rows,
                ' Rows(0) throws and control goes to the Catch.
                rtxt.Text = marks & "   " & dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(2).ToString.Trim
                rtxt.BorderStyle = BorderStyle.None
                rtxt.Font = New Drawing.Font("Microsoft Sans Serif", 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                ' Text of up to 70 characters gets a fixed height of 50 pixels. Longer text gets
                ' 60 pixels per 70 characters, with the ratio rounded to two decimals. For 140
                ' characters that is 2.00 * 60 = 120. For 100 characters it is 1.43 * 60 = 85.8,
                ' which becomes 86 when assigned to the Integer Height.
                If dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    rtxt.Height = 50
                Else
                    rtxt.Height = Math.Round((dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(2).ToString.Trim.Length / 70), 2) * 60
                End If

                rtxt.Width = 360
                rtxt.ReadOnly = True
                rtxt.IsAccessible = False
                rtxt.BackColor = Color.White

                Database.OpenConnection()

                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                ' The second query fetches the sub-answer rows for the same excelid, using the
                ' same clear-then-add parameter order as the first.
                _command.CommandText = "Sp_DVSAnswerKeySub"
                _command.Parameters.AddWithValue("@excelid", excelid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                Database.CloseConnection()
                Dim dssub As New DataSet
                If dssub.Tables.Contains("CheckAnskeySub") Then
                    dssub.Tables("CheckAnskeySub").Clear()
                End If
                _dataAdapter.Fill(dssub, "CheckAnskeySub")
                Dim pnl1 As New Panel
                pnl1.Width = 360
                ' With no sub rows, pnl1 stays an empty 360-pixel-wide panel but is still placed
                ' under the header.
                If dssub.Tables("CheckAnskeySub").Rows.Count > 0 Then
                    tadle = New TableLayoutPanel
                    tadle.Width = 360
                    tadle.RowCount = dssub.Tables("CheckAnskeySub").Rows.Count
                    tadle.ColumnCount = 2

                    For l1 = 0 To dssub.Tables("CheckAnskeySub").Rows.Count - 1

                        Dim lblchar As New Label
                        ' Each sub-answer gets a label whose text comes from
                        ' _questionLabeler.getcharacter for its zero-based index l1.
                        lblchar.Text = _questionLabeler.getcharacter(l1)
                        lblchar.Font = New Drawing.Font("Microsoft Sans Serif", 13, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                        lblchar.TextAlign = ContentAlignment.MiddleCenter
                        lblchar.Width = 50
                        Dim rtanswerkey As New RichTextBox
                        rtanswerkey.Text = dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(2).ToString.Trim
                        rtanswerkey.BorderStyle = BorderStyle.None
                        rtanswerkey.Font = New Drawing.Font("Microsoft Sans Serif", 13, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                        ' This uses the same height rule as the header, but with steps of 65
                        ' characters. A 130-character answer gives 2.00 * 60 = 120 pixels.
                        If dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(2).ToString.Trim.Length <= 65 Then
                            rtanswerkey.Height = 50
                        Else
                            rtanswerkey.Height = Math.Round((dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(2).ToString.Trim.Length / 65), 2) * 60
                        End If

                        rtanswerkey.Width = 340
                        rtanswerkey.ReadOnly = True
                        rtanswerkey.IsAccessible = False
                        rtanswerkey.BackColor = Color.White

                        Dim pbanswerkey As New PictureBox
                        ' Column 3 holds an image name that getQuestionImage resolves to a file to
                        ' load. When it is blank, the PictureBox keeps its default size and is
                        ' never added to the table.
                        If dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim <> "" Then
                            Dim answerkeyimage As Image = Drawing.Bitmap.FromFile(getQuestionImage(dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim))
                            pbanswerkey.Width = answerkeyimage.Width
                            pbanswerkey.Height = answerkeyimage.Height
                            pbanswerkey.Image = answerkeyimage
                        End If


                        ' For the first item i1 stays where it is; for every later item, odd or
                        ' even, it advances by one. Each item therefore starts on the row after
                        ' the previous item's last row. Trace: item 0 with text and image fills
                        ' rows 0 and 1, leaving i1 at 1, so item 1 moves to row 2.
                        If l1 Mod 2 <> 0 Or l1 = 0 Then
                            If l1 = 0 Then
                                i1 = i1
                            Else
                                i1 = i1 + 1
                            End If

                        Else
                            i1 = i1 + 1
                        End If


                        ' The layout depends on what the row holds. With both text and image, the
                        ' letter and text share row i1 and the image goes on the next row, which
                        ' bumps i1 one extra time. Image-only and text-only rows use a single row.
                        ' A row with neither adds nothing, but i1 has already advanced, so that
                        ' table row stays empty.
                        If rtanswerkey.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim <> "" Then
                            tadle.Controls.Add(lblchar, 0, i1)
                            tadle.Controls.Add(rtanswerkey, 1, i1)
                            i1 = i1 + 1
                            tadle.Controls.Add(pbanswerkey, 1, i1)
                            ' The table height is summed from the controls placed in it so that
                            ' pnl1 can later be sized to match.
                            tadle.Height = tadle.Height + rtanswerkey.Height + pbanswerkey.Height + lblchar.Height
                        ElseIf rtanswerkey.Text = "" And dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim <> "" Then
                            tadle.Controls.Add(lblchar, 0, i1)
                            tadle.Controls.Add(pbanswerkey, 1, i1)
                            tadle.Height = tadle.Height + pbanswerkey.Height + lblchar.Height
                        ElseIf rtanswerkey.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim = "" Then
                            tadle.Controls.Add(lblchar, 0, i1)
                            tadle.Controls.Add(rtanswerkey, 1, i1)
                            tadle.Height = tadle.Height + rtanswerkey.Height + lblchar.Height

                        End If

                    Next
                    ' Fifty pixels of slack are added after the loop, and pnl1 then takes the
                    ' table's final height.
                    tadle.Height = tadle.Height + 50
                    pnl1.Height = tadle.Height
                    pnl1.Controls.Add(tadle)
                End If
                ' The outer container holds the header in row 0 and the sub-answer panel in row 1,
                ' at a fixed 450 by 370 pixels.
                Dim tb As New TableLayoutPanel
                tb.ColumnCount = 1
                tb.RowCount = 2
                tb.Height = 450
                tb.Width = 370
                tb.Controls.Add(rtxt, 0, 0)
                tb.Controls.Add(pnl1, 0, 1)
                ItemPanel = tb
            Else
                ' In the multi-result-set case the header shows only the key text, without the
                ' marks prefix. It uses the same 70-character height rule.
                Dim rtxt As New RichTextBox
                rtxt.Text = dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(2).ToString.Trim
                rtxt.BorderStyle = BorderStyle.None
                rtxt.Font = New Drawing.Font("Microsoft Sans Serif", 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                If dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(2).ToString.Trim.Length <= 70 Then
                    rtxt.Height = 50
                Else
                    rtxt.Height = Math.Round((dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(2).ToString.Trim.Length / 70), 2) * 60
                End If

                rtxt.Width = 360
                rtxt.ReadOnly = True
                rtxt.IsAccessible = False
                rtxt.BackColor = Color.White

                Dim ans As New PictureBox
                ' The header image name comes from the first column of the first row of the second
                ' result set. A missing row or file throws into the Catch, leaving ItemPanel
                ' unchanged.
                Dim bmp As Image = Drawing.Bitmap.FromFile(getQuestionImage(dsstoremodule.Tables(1).Rows(0).ItemArray(0).ToString.Trim))
                ans.Width = bmp.Width
                ans.Height = bmp.Height
                ans.Image = bmp

                Database.OpenConnection()

                _command.Parameters.Clear()
                _command.CommandTimeout = 300
                _command.CommandType = CommandType.StoredProcedure
                _command.CommandText = "Sp_DVSAnswerKeySub"
                _command.Parameters.AddWithValue("@excelid", excelid)
                _dataAdapter.SelectCommand = _command
                _command.Connection = Database.sqlcon
                Database.CloseConnection()
                Dim dssub As New DataSet
                If dssub.Tables.Contains("CheckAnskeySub") Then
                    dssub.Tables("CheckAnskeySub").Clear()
                End If
                _dataAdapter.Fill(dssub, "CheckAnskeySub")
                ' The sub-answer layout matches the branch above, except the panel is 350 wide,
                ' the table 370 and each text box 350.
                Dim pnl1 As New Panel
                pnl1.Width = 350
                If dssub.Tables("CheckAnskeySub").Rows.Count > 0 Then
                    tadle = New TableLayoutPanel
                    tadle.Width = 370
                    tadle.RowCount = dssub.Tables("CheckAnskeySub").Rows.Count
                    tadle.ColumnCount = 2

                    For l1 = 0 To dssub.Tables("CheckAnskeySub").Rows.Count - 1

                        Dim lblchar As New Label
                        lblchar.Text = _questionLabeler.getcharacter(l1)
                        lblchar.Font = New Drawing.Font("Microsoft Sans Serif", 13, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                        lblchar.TextAlign = ContentAlignment.MiddleCenter
                        lblchar.Width = 50
                        Dim rtanswerkey As New RichTextBox
                        rtanswerkey.Text = dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(2).ToString.Trim
                        rtanswerkey.BorderStyle = BorderStyle.None
                        rtanswerkey.Font = New Drawing.Font("Microsoft Sans Serif", 13, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                        If dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(2).ToString.Trim.Length <= 65 Then
                            rtanswerkey.Height = 50
                        Else
                            rtanswerkey.Height = Math.Round((dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(2).ToString.Trim.Length / 65), 2) * 60
                        End If

                        rtanswerkey.Width = 350
                        rtanswerkey.ReadOnly = True
                        rtanswerkey.IsAccessible = False
                        rtanswerkey.BackColor = Color.White

                        Dim pbanswerkey As New PictureBox
                        If dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim <> "" Then
                            Dim answerkeyimage As Image = Drawing.Bitmap.FromFile(getQuestionImage(dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim))
                            pbanswerkey.Width = answerkeyimage.Width
                            pbanswerkey.Height = answerkeyimage.Height
                            pbanswerkey.Image = answerkeyimage
                        End If


                        ' The same row-advance rule as above applies: i1 holds for item 0 and
                        ' grows by one for each later item.
                        If l1 Mod 2 <> 0 Or l1 = 0 Then
                            If l1 = 0 Then
                                i1 = i1
                            Else
                                i1 = i1 + 1
                            End If

                        Else
                            i1 = i1 + 1
                        End If


                        If rtanswerkey.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim <> "" Then
                            tadle.Controls.Add(lblchar, 0, i1)
                            tadle.Controls.Add(rtanswerkey, 1, i1)
                            i1 = i1 + 1
                            tadle.Controls.Add(pbanswerkey, 1, i1)
                            tadle.Height = tadle.Height + rtanswerkey.Height + pbanswerkey.Height + lblchar.Height
                        ElseIf rtanswerkey.Text = "" And dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim <> "" Then
                            tadle.Controls.Add(lblchar, 0, i1)
                            tadle.Controls.Add(pbanswerkey, 1, i1)
                            tadle.Height = tadle.Height + pbanswerkey.Height + lblchar.Height
                        ElseIf rtanswerkey.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l1).ItemArray(3).ToString.Trim = "" Then
                            tadle.Controls.Add(lblchar, 0, i1)
                            tadle.Controls.Add(rtanswerkey, 1, i1)
                            tadle.Height = tadle.Height + rtanswerkey.Height + lblchar.Height

                        End If

                    Next
                    tadle.Height = tadle.Height + 50
                    pnl1.Height = tadle.Height
                    pnl1.Controls.Add(tadle)
                End If
                ' This container scrolls and has three rows: header text, header image and
                ' sub-answers. When the header text is empty, the image and panel move up to rows
                ' 0 and 1 so no blank row is left at the top.
                Dim tb As New TableLayoutPanel
                tb.AutoScroll = True
                tb.HorizontalScroll.Enabled = True
                tb.VerticalScroll.Enabled = True
                tb.ColumnCount = 1
                tb.RowCount = 3
                tb.Height = 450
                tb.Width = 370
                If rtxt.Text <> "" Then
                    tb.Controls.Add(rtxt, 0, 0)
                    tb.Controls.Add(ans, 0, 1)
                    tb.Controls.Add(pnl1, 0, 2)
                Else
                    tb.Controls.Add(ans, 0, 0)
                    tb.Controls.Add(pnl1, 0, 1)
                End If

                ItemPanel = tb
            End If


        Catch ex As Exception
            ' The log entry carries the logged-in author id, a fixed tag for this routine and the
            ' exception message only.
            _logger.Error(Frmlogin.authorid & " ~ Valuation _ DynamicInstantiation ~ " & ex.Message)
        Finally
            ' The connection is closed only if it is still open. This covers exceptions raised
            ' between an OpenConnection and its matching CloseConnection.
            If (Database.sqlcon.State = ConnectionState.Open) Then
                Database.CloseConnection()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Fills ItemPanel with a tabular answer key. It shows a header with the marks and the key text
    ''' from Sp_DVSAnswerKeyTub, then a three-column table pairing a left item and a right item for
    ''' each sub row, where each side may be text, an image or both. Unlike BuildQuestionPanel, it
    ''' always uses a single header box and never reads a second result set.
    ''' </summary>
    Protected Sub BuildSectionPanel(ByVal excelid As String, ByVal marks As String) ' dynamic table for tubular answer key
        Dim l As Integer
        Dim i As Integer
        Try


            Dim dsstoremodule As DataSet = Nothing
            Dim tadle As TableLayoutPanel


            Database.OpenConnection()

            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = "Sp_DVSAnswerKeyTub"
            _command.Parameters.AddWithValue("@excelid", excelid)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            Database.CloseConnection()
            dsstoremodule = New DataSet
            If dsstoremodule.Tables.Contains("CheckAnskey") Then
                dsstoremodule.Tables("CheckAnskey").Clear()
            End If
            _dataAdapter.Fill(dsstoremodule, "CheckAnskey")

            Dim rtxt As New RichTextBox
            ' Here the header text comes from column 1 of the first row rather than column 2. The
            ' 70-character height rule is unchanged.
            rtxt.Text = marks & "   " & dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(1).ToString.Trim
            rtxt.BorderStyle = BorderStyle.None
            rtxt.Font = New Drawing.Font("Microsoft Sans Serif", 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
            If dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(1).ToString.Trim.Length <= 70 Then
                rtxt.Height = 50
            Else
                rtxt.Height = Math.Round((dsstoremodule.Tables("CheckAnskey").Rows(0).ItemArray(1).ToString.Trim.Length / 70), 2) * 60
            End If

            rtxt.Width = 360
            rtxt.ReadOnly = True
            rtxt.IsAccessible = False
            rtxt.BackColor = Color.White

            Database.OpenConnection()

            _command.Parameters.Clear()
            _command.CommandTimeout = 300
            _command.CommandType = CommandType.StoredProcedure
            _command.CommandText = "Sp_DVSAnswerKeySub"
            _command.Parameters.AddWithValue("@excelid", excelid)
            _dataAdapter.SelectCommand = _command
            _command.Connection = Database.sqlcon
            Database.CloseConnection()
            Dim dssub As New DataSet
            If dssub.Tables.Contains("CheckAnskeySub") Then
                dssub.Tables("CheckAnskeySub").Clear()
            End If
            _dataAdapter.Fill(dssub, "CheckAnskeySub")

            Dim pnl1 As New Panel
            pnl1.Width = 360
            If dssub.Tables("CheckAnskeySub").Rows.Count > 0 Then
                tadle = New TableLayoutPanel
                tadle.Width = 360
                tadle.RowCount = dssub.Tables("CheckAnskeySub").Rows.Count
                ' Column 0 holds the row label, column 1 the left item and column 2 the right
                ' item.
                tadle.ColumnCount = 3

                For l = 0 To dssub.Tables("CheckAnskeySub").Rows.Count - 1

                    Dim lblchar As New Label
                    ' The row label is column 1 of the sub row with a fixed resource string
                    ' appended.
                    lblchar.Text = dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(1).ToString.Trim & App.Resources.StringTable.ReadTextAt18294Len4()
                    lblchar.Font = New Drawing.Font("Microsoft Sans Serif", 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                    lblchar.TextAlign = ContentAlignment.MiddleCenter
                    lblchar.Width = 50

                    ' The left side uses column 2 for text and column 3 for an image name. The
                    ' right side uses columns 4 and 5 the same way.
                    Dim lblleft As New Label
                    lblleft.Text = dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(2).ToString.Trim
                    lblleft.Font = New Drawing.Font("Microsoft Sans Serif", 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                    lblleft.TextAlign = ContentAlignment.MiddleCenter

                    Dim lblright As New Label
                    lblright.Text = dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(4).ToString.Trim
                    lblright.Font = New Drawing.Font("Microsoft Sans Serif", 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(255, Byte))
                    lblright.TextAlign = ContentAlignment.MiddleCenter

                    Dim pbleft As New PictureBox
                    If dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim <> "" Then
                        Dim leftimage As Image = Drawing.Bitmap.FromFile(getQuestionImage(dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim))
                        pbleft.Width = leftimage.Width
                        pbleft.Height = leftimage.Height
                        pbleft.Image = leftimage
                    End If

                    Dim pbright As New PictureBox
                    If dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim <> "" Then
                        Dim rightimage As Image = Drawing.Bitmap.FromFile(getQuestionImage(dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim))
                        pbright.Width = rightimage.Width
                        pbright.Height = rightimage.Height
                        pbright.Image = rightimage
                    End If


                    ' The same row-advance rule as BuildQuestionPanel applies: i stays at 0 for
                    ' the first sub row and grows by one for each later one.
                    If l Mod 2 <> 0 Or l = 0 Then
                        If l = 0 Then
                            i = i
                        Else
                            i = i + 1
                        End If

                    Else
                        i = i + 1
                    End If


                    ' Only five of the sixteen text/image combinations are placed. Any other mix,
                    ' such as a left side with text and image beside a text-only right side,
                    ' matches no branch and adds nothing, although i has already advanced. When
                    ' all four parts are present, the texts go on row i and both images on row i +
                    ' 1.
                    If lblleft.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim <> "" And lblright.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim <> "" Then
                        tadle.Controls.Add(lblchar, 0, i)
                        tadle.Controls.Add(lblleft, 1, i)
                        tadle.Controls.Add(lblright, 2, i)
                        i = i + 1
                        tadle.Controls.Add(pbleft, 1, i)
                        tadle.Controls.Add(pbright, 2, i)
                        ' In this case the height grows by the left text label, the right image
                        ' and the row label.
                        tadle.Height = tadle.Height + lblleft.Height + pbright.Height + lblchar.Height
                    ElseIf lblleft.Text = "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim <> "" And lblright.Text = "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim <> "" Then
                        tadle.Controls.Add(lblchar, 0, i)
                        tadle.Controls.Add(pbleft, 1, i)
                        tadle.Controls.Add(pbright, 2, i)
                        ' For rows with images only, the height adds the left image and the row
                        ' label.
                        tadle.Height = tadle.Height + pbleft.Height + lblchar.Height
                    ElseIf lblleft.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim = "" And lblright.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim = "" Then
                        tadle.Controls.Add(lblchar, 0, i)
                        tadle.Controls.Add(lblleft, 1, i)
                        tadle.Controls.Add(lblright, 2, i)
                        tadle.Height = tadle.Height + lblleft.Height + lblchar.Height
                    ElseIf lblleft.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim = "" And lblright.Text = "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim <> "" Then
                        tadle.Controls.Add(lblchar, 0, i)
                        tadle.Controls.Add(lblleft, 1, i)
                        tadle.Controls.Add(pbright, 2, i)
                        tadle.Height = tadle.Height + pbright.Height + lblchar.Height
                    ElseIf lblleft.Text = "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(3).ToString.Trim <> "" And lblright.Text <> "" And dssub.Tables("CheckAnskeySub").Rows(l).ItemArray(5).ToString.Trim = "" Then
                        tadle.Controls.Add(lblchar, 0, i)
                        tadle.Controls.Add(pbleft, 1, i)
                        tadle.Controls.Add(lblright, 2, i)
                        tadle.Height = tadle.Height + pbleft.Height + lblchar.Height

                    End If

                Next
                tadle.Height = tadle.Height + 50
                pnl1.Height = tadle.Height
                pnl1.Controls.Add(tadle)
            End If
            ' The container has two rows at 450 by 360 pixels and no scrolling, unlike the Else
            ' branch of BuildQuestionPanel.
            Dim tb As New TableLayoutPanel
            tb.ColumnCount = 1
            tb.RowCount = 2
            tb.Height = 450
            tb.Width = 360
            tb.Controls.Add(rtxt, 0, 0)
            tb.Controls.Add(pnl1, 0, 1)
            ItemPanel = tb
        Catch ex As Exception
            ' The log tag differs from BuildQuestionPanel's, so entries from the two builders can
            ' be told apart.
            _logger.Error(Frmlogin.authorid & " ~ Valuation _ DynamicInstantiation_Tubular ~ " & ex.Message)
        Finally
            If (Database.sqlcon.State = ConnectionState.Open) Then
                Database.CloseConnection()
            End If
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Mark lookups and page loading are handed to ScreenHelper with this form passed in. Results come
    ''' back as Object, so callers must convert them.
    ''' </summary>
    Public Function getmark(ByVal strQuestionsectionid As String, ByVal strQuestionid As String) As Object
        Return FrmValuationScreenThread.ScreenHelper.LookupValueByIds(Me, strQuestionsectionid, strQuestionid)
    End Function

    ''' <summary>
    ''' This looks up by question number alone, whereas getmark takes both a section id and a
    ''' question id.
    ''' </summary>
    Public Function getevaluatedmark(ByVal StrQuestionNum As String) As Object
        Return FrmValuationScreenThread.ScreenHelper.LookupItemValue(Me, StrQuestionNum)
    End Function

    ''' <summary>
    ''' The page display count is passed on as received, still typed as Object, with no conversion
    ''' here.
    ''' </summary>
    Public Sub loadAll(ByVal intPageDisplayCount As Object)
        FrmValuationScreenThread.ScreenHelper.LoadAllPages(Me, intPageDisplayCount)
    End Sub

End Class
