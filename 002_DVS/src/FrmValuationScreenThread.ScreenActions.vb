' Three shared helpers act on a FrmValuationScreenThread passed in as an untyped owner, which each
' casts back to reach the form's logger, picture boxes, annotation view and file helpers. One
' checks a mark text box character by character and, on the first rejected input, clears and
' refocuses it. One compares the form's pending pages with the pages that carry annotations and
' shows what is missing. One writes the annotation graphics to XML, encrypts that file and removes
' the plain copy. Each method catches and logs its own exceptions with the author id.
Imports System.IO
Imports App.Resources


Partial Public Class FrmValuationScreenThread
    Inherits Form
    Implements IMessageFilter
    Partial Friend Class ScreenActions
        ''' <summary>
        ''' Each rejection follows the same steps: show the message, clear the text, refocus the box
        ''' and leave. An empty text skips the loop and reaches the CDbl at 55, which throws, so the
        ''' exception is logged instead of shown.
        ''' </summary>
        Friend Shared Sub ValidateFractionInput(ByVal owner As Object, ByVal markTextBox As TextBox)
            Try
                ' A match here only shows a message. Validation still continues into the loop.
                If (UCase(markTextBox.Text) = CStr(StringTable.ReadTextAt810Len4())) Then
                    MessageBox.Show(CStr(StringTable.ReadTextAt59586Len36()), CStr(StringTable.ReadTextAt25814Len18()))
                End If
                For z As Integer = 0 To markTextBox.Text.Length - 1
                    ' The character is forbidden only when the fraction setting equals this value.
                    If (Valuation.strisMarksInFraction = CStr(StringTable.ReadTextAt10Len2())) Then
                        If (markTextBox.Text(z) = CStr(StringTable.ReadTextAt82Len2())) Then
                            MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                            markTextBox.Text = ""
                            markTextBox.Focus()
                            Exit Sub
                        End If
                    End If
                    ' For example, "5" is numeric and below 63, so it passes. "." is not numeric
                    ' but has code 46, so it is allowed. "a" is rejected.
                    If (Not IsNumeric(markTextBox.Text(z)) Or Asc(markTextBox.Text(z)) >= 63) Then
                        If Asc(markTextBox.Text(z)) = 32 Or Asc(markTextBox.Text(z)) = 46 Then

                        Else
                            MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                            markTextBox.Text = ""
                            markTextBox.Focus()
                            Exit Sub
                        End If
                    End If
                    ' The bound check keeps Text(z + 1) in range. The first condition ignores the
                    ' next character, so a match in the last position is left to the check at 48.
                    If (z + 1 < markTextBox.Text.Length) Then
                        If markTextBox.Text(z) = CStr(StringTable.ReadTextAt8Len2()) Or (markTextBox.Text(z) = CStr(StringTable.ReadTextAt82Len2()) And markTextBox.Text(z + 1) = CStr(StringTable.ReadTextAt82Len2())) Then
                            MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                            markTextBox.Text = ""
                            markTextBox.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Each of these six characters is rejected at any position.
                    If (markTextBox.Text(z) = CStr(StringTable.ReadTextAt1436Len2()) Or markTextBox.Text(z) = CStr(StringTable.ReadTextAt23608Len2()) Or markTextBox.Text(z) = CStr(StringTable.ReadTextAt23592Len2()) Or markTextBox.Text(z) = CStr(StringTable.ReadTextAt156Len2()) Or markTextBox.Text(z) = CStr(StringTable.ReadTextAt23406Len2()) Or markTextBox.Text(z) = CStr(StringTable.ReadTextAt77026Len2())) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                        markTextBox.Text = ""
                        markTextBox.Focus()
                        Exit Sub
                    End If
                    ' This tests the first and last characters of the whole text, not Text(z), so
                    ' it gives the same result on every pass.
                    If (markTextBox.Text(0) = CStr(StringTable.ReadTextAt8Len2())) Or (markTextBox.Text.Substring(markTextBox.Text.Length - 1, 1) = CStr(StringTable.ReadTextAt8Len2())) Then
                        MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                        markTextBox.Text = ""
                        markTextBox.Focus()
                        Exit Sub
                    End If
                Next
                ' The text box Name holds the maximum mark. With Name "10", the text "10.5" is
                ' rejected and "10" is accepted. A Name that is not numeric throws and is logged.
                If (CDbl(markTextBox.Text.Trim) > CDbl(markTextBox.Name.Trim)) Then
                    MessageBox.Show(CStr(StringTable.ReadTextAt58710Len40()), CStr(StringTable.ReadTextAt25814Len18()))
                    markTextBox.Text = ""
                    markTextBox.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt57534Len38()) & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The result is True unless the missing-page message is shown or an exception occurs. When
        ''' either setting does not match, no check runs and True is returned.
        ''' </summary>
        Friend Shared Function CollectAnnotatedPages(ByVal owner As Object) As Boolean
            CollectAnnotatedPages = True
            Try
                If (UCase(Valuation.strAnnotationinAllPages) = CStr(StringTable.ReadTextAt1378Len2())) And UCase(Valuation.strISAnnotationAllowed) = CStr(StringTable.ReadTextAt1378Len2()) Then
                    Dim pagenumber As String
                    Dim numbers As String()
                    Dim dtNumbers As DataTable, dtnumbers1 As DataTable
                    Dim dc As DataColumn
                    CType(owner, FrmValuationScreenThread).PBPage.AutoScroll = True
                    ' The two page lists are joined with a separator when both are set. If only
                    ' the mandatory list is set, it is used alone. If only the masked list is set,
                    ' it stays as it is.
                    pagenumber = Valuation.intmaskedpagedetails
                    If (pagenumber <> "") And (Valuation.strAllowPagesForMandatoryAnnotation <> "") Then
                        pagenumber = pagenumber & CStr(StringTable.ReadTextAt232Len2()) & Valuation.strAllowPagesForMandatoryAnnotation
                    ElseIf (pagenumber = "") And (Valuation.strAllowPagesForMandatoryAnnotation <> "") Then
                        pagenumber = Valuation.strAllowPagesForMandatoryAnnotation
                    End If
                    ' Entries are not trimmed, so " 3" does not equal the name "3".
                    numbers = pagenumber.Split(New Char() {","c})
                    'Create DataTable.
                    dtNumbers = New Data.DataTable(CStr(StringTable.ReadTextAt11910Len20()))
                    dtnumbers1 = New Data.DataTable(CStr(StringTable.ReadTextAt11910Len20()))

                    ' ''Create Columns
                    dc = New DataColumn
                    ' This single column holds picture box names.
                    dc.ColumnName = CStr(StringTable.ReadTextAt29056Len24())

                    dtNumbers.Columns.Add(dc)
                    Dim pictureindex As Integer = 0
                    ' Pictures named in the combined list are left out, and every other pending
                    ' picture becomes a row.
                    For Each pict As PictureBox In CType(owner, FrmValuationScreenThread)._pendingItems
                        ' Find returns Nothing when no entry equals the name, and Nothing = ""
                        ' is True in VB. Matching is exact, so entry "1" does not match the
                        ' name "10". If pagenumber is empty, numbers is {""}, the found entry is
                        ' "", and so every picture is added.
                        If Array.Find(numbers, AddressOf pict.Name.Equals) = "" Then

                            Dim dr As DataRow = dtNumbers.NewRow()
                            dr(CStr(StringTable.ReadTextAt29056Len24())) = pict.Name
                            dtNumbers.Rows.Add(dr)


                        End If

                        pictureindex += 1
                    Next

                    dtnumbers1 = CType(owner, FrmValuationScreenThread).AnnotationView.GetPictureBoxID()
                    ' BuildMissingQuestionList compares the pending names with the annotated
                    ' picture IDs. A non-empty string means there are pages to report, and it is
                    ' appended to the message.
                    Dim values As Object = CType(owner, FrmValuationScreenThread).BuildMissingQuestionList(dtNumbers, dtnumbers1).ToString
                    If values <> "" Then

                        MessageBox.Show(CStr(StringTable.ReadTextAt25470Len92() & values), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        CollectAnnotatedPages = False
                    End If
                End If
            Catch ex As Exception
                ' A failure counts as not ready, so the caller gets False.
                CollectAnnotatedPages = False
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt83420Len68()) & ex.Message)
            End Try
        End Function


        Friend Shared Sub SaveEncryptedValuation(ByVal owner As Object)
            Try
                ' When this calibration value is set, the temporary page files are deleted and the
                ' mode is switched before anything is saved.
                If (CType(owner, FrmValuationScreenThread).CalibrationMode = CStr(StringTable.ReadTextAt10Len2())) Then
                    CType(owner, FrmValuationScreenThread).DeleteTemporaryPageFiles()
                    CType(owner, FrmValuationScreenThread).CalibrationMode = CStr(StringTable.ReadTextAt1378Len2())
                End If
                ' The path has no extension yet. The two suffixes below pick the plain XML file
                ' and the encrypted file.
                Dim annotationpath As String = AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt86784Len44()) & CType(owner, FrmValuationScreenThread).QuestionId
                Dim prevEncrypted As Byte() = Nothing
                Try
                    ' The plain XML must exist on disk before it can be encrypted.
                    CType(owner, FrmValuationScreenThread).AnnotationView.Graphics_WriteXML(annotationpath & CStr(StringTable.ReadTextAt26684Len8()))

                    ' The old encrypted file is removed first and written back if encryption
                    ' fails.
                    If File.Exists(annotationpath & CStr(StringTable.ReadTextAt62092Len8())) Then
                        ' The old encrypted bytes are kept in memory so the catch block can
                        ' restore them.
                        prevEncrypted = File.ReadAllBytes(annotationpath & CStr(StringTable.ReadTextAt62092Len8()))
                        File.Delete(annotationpath & CStr(StringTable.ReadTextAt62092Len8()))
                    End If

                    If File.Exists(annotationpath & CStr(StringTable.ReadTextAt26684Len8())) Then


                        ' The encrypted file gets the second suffix, and the key comes from the
                        ' string table.
                        EncDecFIles.CryptoHelp.EncryptFile(annotationpath & CStr(StringTable.ReadTextAt26684Len8()), annotationpath & CStr(StringTable.ReadTextAt62092Len8()), CStr(StringTable.ReadTextAt202Len6()))
                        ' Clearing the backup once encryption succeeds stops the catch from
                        ' overwriting the new encrypted file.
                        prevEncrypted = Nothing


                        ' The plain XML is deleted only after encryption, so no unencrypted copy
                        ' stays behind.
                        If File.Exists(annotationpath & CStr(StringTable.ReadTextAt26684Len8())) Then
                            File.Delete(annotationpath & CStr(StringTable.ReadTextAt26684Len8()))
                        End If
                    End If

                Catch ex As Exception
                    ' A failed encryption restores the previous encrypted copy.
                    If prevEncrypted IsNot Nothing Then
                        File.WriteAllBytes(annotationpath & CStr(StringTable.ReadTextAt62092Len8()), prevEncrypted)
                    End If
                    ' File.Delete does not throw when the file is missing, so this runs even if
                    ' the XML write itself failed.
                    File.Delete(annotationpath & CStr(StringTable.ReadTextAt26684Len8()))
                    CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt34960Len98()) & ex.Message)
                End Try
            Catch ex As Exception
                ' The outer catch covers failures in the calibration cleanup and in building the
                ' path.
                CType(owner, FrmValuationScreenThread)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt34960Len98()) & ex.Message)
            End Try
        End Sub
    End Class
End Class
