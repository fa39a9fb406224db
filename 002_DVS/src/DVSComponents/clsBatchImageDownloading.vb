Imports System.Data.SqlClient
Imports System.IO
Imports App.Resources
Imports DVS
Imports SignatureMasking

Namespace Global.DVSComponents
    '*****************************************************************************************************/
    'clsBatchImageDownloading.vb
    'Self-download for offline marking: saves every answer-script page image allotted to the examiner
    'where the offline valuation reads them (the query, folders and names of clsOfflineEvaluation's
    'valuation-image loader, over Valuation's writer connection), strip-masked as the marking screens
    'mask a page when masking is on. The two Shared counters are polled by frmBatchImageDownload's timer.
    '*****************************************************************************************************/
    Public Class clsBatchImageDownloading
        Public Shared totalImageTobeDownloaded As Integer
        Public Shared ImagesDownloaded As Integer
        Private ReadOnly _logger As log4net.ILog = log4net.LogManager.GetLogger(GetType(clsBatchImageDownloading))

        ''' <summary>
        ''' Downloads the author's page images; bitonal (Valuation.intBitonal) 0 keeps colour, any other
        ''' value writes masked pages black and white. A page that fails is logged and leaves the total,
        ''' so the counters still meet at the end.
        ''' </summary>
        Public Sub btnDownload_Click(ByVal authorId As String, ByVal bitonal As Integer)
            ' Unequal until the query has returned, so frmBatchImageDownload's timer keeps waiting.
            ImagesDownloaded = -1
            totalImageTobeDownloaded = 0
            Dim database As New Valuation()
            Dim images As New DataTable()
            Try
                database.OpenWriterConnection()
                Using command As New SqlCommand(), adapter As New SqlDataAdapter(command)
                    command.CommandTimeout = 300
                    command.CommandType = CommandType.StoredProcedure
                    command.CommandText = CStr(StringTable.DecodeText282())
                    command.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), authorId)
                    command.Connection = database.sqlcon
                    adapter.Fill(images)
                End Using
            Catch ex As Exception
                _logger.Error(authorId & ": clsBatchImageDownloading.btnDownload_Click: " & ex.Message)
                ImagesDownloaded = 0
                Exit Sub
            Finally
                If database.sqlcon.State = ConnectionState.Open Then database.CloseConnection()
            End Try

            totalImageTobeDownloaded = images.Rows.Count
            ImagesDownloaded = 0
            Dim valuationFolder As String = CStr(New clsOfflineEvaluation().getfolderpathforvaluation())
            For Each page As DataRow In images.Rows
                Try
                    Dim folder As String = valuationFolder & StringTable.DecodeStringAt72506Length16() & page(CStr(StringTable.DecodeText283())).ToString()
                    Dim imagePath As String = folder & CStr(StringTable.ReadTextAt5074Len2()) & page(CStr(StringTable.DecodeStringAt72194Length20())).ToString() & CStr(StringTable.ReadTextAt5680Len8())
                    Directory.CreateDirectory(folder)
                    Dim bytes As Byte() = DirectCast(page(CStr(StringTable.DecodeText284())), Byte())
                    If Valuation.strisStripMasking.ToUpper() = StringTable.ReadTextAt1378Len2() Then
                        ' Colour and area as the marking screens take them; all-zero RGB means gray.
                        Dim maskColor As Color = Color.Gray
                        If Not (Valuation.intStripMaskingR = 0 And Valuation.intStripMaskingG = 0 And Valuation.intStripMaskingB = 0) Then
                            maskColor = Color.FromArgb(Valuation.intStripMaskingR, Valuation.intStripMaskingG, Valuation.intStripMaskingB)
                        End If
                        Dim area As New Rectangle(Valuation.intStripMaskingX, Valuation.intStripMaskingY, Valuation.intStripMaskingWidth, Valuation.intStripMaskingHeight)
                        Dim masking As New clsStripBlocking()
                        Using stream As New MemoryStream(bytes), bmp As New Bitmap(stream)
                            If bitonal = 0 Then
                                masking.ProcessImage(bmp, imagePath, maskColor, area)
                            Else
                                masking.ProcessBlackNWhiteImage(bmp, imagePath, maskColor, area)
                            End If
                        End Using
                    Else
                        File.WriteAllBytes(imagePath, bytes)
                    End If
                    ImagesDownloaded += 1
                Catch ex As Exception
                    totalImageTobeDownloaded -= 1
                    _logger.Error(authorId & ": clsBatchImageDownloading.btnDownload_Click: " & ex.Message)
                End Try
            Next
        End Sub
    End Class
End Namespace
