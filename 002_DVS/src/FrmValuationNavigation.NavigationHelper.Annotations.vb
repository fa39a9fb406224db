Imports System.IO ' For Saving the file
Imports System.Math
Imports System.Xml
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports sharpPDF.Enumerators
Imports System.Drawing
Imports sharpPDF
Imports iTextSharp.text.html
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Windows
Imports CrystalDecisions.ReportSource
Imports System.Windows.Forms.Form
Imports Patagames.Pdf

Imports iTextSharp.text.xml
Imports HtmlAgilityPack
Imports System.Web
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.ListView
Imports System.Windows.Forms.LinkLabel
Imports System.Web.UI
Imports System.Windows.Media
Imports Brushes = System.Drawing.Brushes
Imports System.Runtime.InteropServices
Imports log4net
Imports App.Resources

Partial Public Class FrmValuationNavigation
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

    Partial Friend Class NavigationHelper

        ''' <summary>
        ''' Returns False when unmarked pages were reported or any exception occurred. When the
        ''' conditions below do not hold, no check runs and True is returned.
        ''' </summary>
        Friend Shared Function ShowUnmarkedPages(ByVal owner As Object) As Boolean
            Dim b As Boolean = True
            Try
                ' Check that annotation is allowed and applies to all pages
                If UCase(Valuation.strAnnotationinAllPages) = CStr(StringTable.ReadTextAt1378Len2()) And UCase(Valuation.strISAnnotationAllowed) = CStr(StringTable.ReadTextAt1378Len2()) Then

                    DirectCast(owner, FrmValuationNavigation).PBPage.AutoScroll = True

                    Dim strPageSelected As String
                    ' Get the masked page details and append the pages that need mandatory annotation
                    strPageSelected = Valuation.intmaskedpagedetails

                    ' If both lists are empty, the string stays empty and Split yields one empty
                    ' entry, so only a picture box with an empty name could match.
                    If strPageSelected <> "" And Valuation.strAllowPagesForMandatoryAnnotation <> "" Then
                        strPageSelected = strPageSelected & CStr(StringTable.ReadTextAt232Len2()) & Valuation.strAllowPagesForMandatoryAnnotation
                    ElseIf strPageSelected = "" And Valuation.strAllowPagesForMandatoryAnnotation <> "" Then
                        strPageSelected = Valuation.strAllowPagesForMandatoryAnnotation
                    End If
                    ' Split the page details into an array
                    Dim arrPageDetail() As String = (strPageSelected).Split(",")

                    ' DataTable to hold the page numbers
                    Dim dt1 As New DataTable(CStr(StringTable.ReadTextAt11910Len20()))
                    ' DataTable to hold the annotator ids
                    Dim dt2 As New DataTable(CStr(StringTable.ReadTextAt11910Len20()))
                    Dim dc As New DataColumn
                    ' Column for the page number
                    dc.ColumnName = CStr(StringTable.ReadTextAt29056Len24())
                    dt1.Columns.Add(dc)
                    Dim i As Integer = 0
                    ' Add every page that is not in the page details to dt1
                    For Each pb As PictureBox In DirectCast(owner, FrmValuationNavigation).ItemList
                        Dim flg As Boolean = False
                        Dim PageNumberMatch As String
                        For Each PageNumberMatch In arrPageDetail
                            ' One- and two-character entries get a prefix so short page numbers
                            ' can equal picture box names. Entries are not trimmed, so a space
                            ' after a comma counts toward the length.
                            If PageNumberMatch.Length = 1 Then
                                PageNumberMatch = CStr(StringTable.ReadTextAt2000Len4()) & PageNumberMatch
                            ElseIf PageNumberMatch.Length = 2 Then
                                PageNumberMatch = CStr(StringTable.ReadTextAt2000Len2()) & PageNumberMatch
                            End If
                            ' The loop does not stop at the first match. Duplicate entries in the
                            ' list change nothing.
                            If pb.Name = PageNumberMatch Then
                                flg = True
                            End If
                        Next

                        ' Only pages not in either list are added to dt1 for the annotation check.
                        If flg = False Then
                            Dim dr As DataRow = dt1.NewRow()
                            dr(CStr(StringTable.ReadTextAt29056Len24())) = pb.Name
                            dt1.Rows.Add(dr)
                        End If

                        i += 1
                    Next
                    ' Get the picture box ids from the annotation engine
                    dt2 = DirectCast(owner, FrmValuationNavigation).AnnotationEngine.GetPictureBoxID()
                    Dim Message = DirectCast(owner, FrmValuationNavigation).JoinUnmatchedRows(dt1, dt2).ToString()
                    ' Any non-empty join result blocks submission: the message is shown and False
                    ' is returned.
                    If Message <> "" Then
                        System.Windows.Forms.MessageBox.Show(CStr(StringTable.ReadTextAt25470Len92() & Message), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        b = False
                    End If

                End If
            Catch ex As Exception
                ' A failed cast of owner also lands here, so it blocks submission instead of
                ' propagating.
                b = False

                DirectCast(owner, FrmValuationNavigation)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt83420Len68()) & ex.Message)
            End Try
            Return b
        End Function

        ' Save the annotations to an xml file and encrypt it
        Friend Shared Sub SaveAndEncryptReport(ByVal owner As Object)


            ' The outer handler logs every exception; the only caller (a MouseUp handler) has
            ' no handler of its own.
            Try
                ' Check whether the file is empty; if so remove the old files
                If DirectCast(owner, FrmValuationNavigation).FilterExpression = CStr(StringTable.ReadTextAt10Len2()) Then
                    DirectCast(owner, FrmValuationNavigation).DeleteOldFiles()
                    ' Resetting FilterExpression makes the old-file cleanup run only once until it
                    ' is set back.
                    DirectCast(owner, FrmValuationNavigation).FilterExpression = CStr(StringTable.ReadTextAt1378Len2())
                End If
                ' svpath has no extension. The plain and encrypted files share this base and
                ' differ only by suffix.
                Dim svpath As String = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt86784Len44()) & DirectCast(owner, FrmValuationNavigation).SaveFileName
                Dim prevEncrypted As Byte() = Nothing


                Try

                    DirectCast(owner, FrmValuationNavigation).AnnotationEngine.Graphics_WriteXML(svpath + CStr(StringTable.ReadTextAt26684Len8()))


                    ' If the encrypted file is present, delete it first
                    If File.Exists(svpath + CStr(StringTable.ReadTextAt62092Len8())) Then

                        ' The old encrypted copy is removed before encrypting and written back
                        ' if encryption fails.
                        prevEncrypted = File.ReadAllBytes(svpath + CStr(StringTable.ReadTextAt62092Len8()))
                        File.Delete(svpath + CStr(StringTable.ReadTextAt62092Len8()))

                    End If

                    ' If the xml file exists, encrypt it
                    If (File.Exists(svpath + CStr(StringTable.ReadTextAt26684Len8()))) Then
                        EncDecFIles.CryptoHelp.EncryptFile(svpath + CStr(StringTable.ReadTextAt26684Len8()), svpath + CStr(StringTable.ReadTextAt62092Len8()), CStr(StringTable.ReadTextAt202Len6()))
                        prevEncrypted = Nothing

                        ' The plain file is deleted only after EncryptFile returns without
                        ' throwing.
                        If File.Exists(svpath + CStr(StringTable.ReadTextAt26684Len8())) Then

                            File.Delete(svpath + CStr(StringTable.ReadTextAt26684Len8()))
                        End If
                    End If


                Catch ex As Exception
                    ' A failed encryption restores the previous encrypted copy.
                    If prevEncrypted IsNot Nothing Then
                        File.WriteAllBytes(svpath + CStr(StringTable.ReadTextAt62092Len8()), prevEncrypted)
                    End If
                    ' Any failure in writing or encrypting removes the plain file.
                    File.Delete(svpath + CStr(StringTable.ReadTextAt26684Len8()))
                    DirectCast(owner, FrmValuationNavigation)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt34960Len98()) & ex.Message)
                End Try


            Catch ex As Exception
                DirectCast(owner, FrmValuationNavigation)._logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt34960Len98()) & ex.Message)
            End Try
        End Sub

    End Class

End Class
