Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.SignatureMasking
    '*****************************************************************************************************/
    'clsStripBlocking.vb
    'Masks a strip of a scanned answer page (the candidate's signature or bar code) by filling the
    'rectangle with the mask colour. The page is drawn on a new 32-bit canvas, so indexed and bitonal
    'scans can be painted too; the result is encoded in the page's own format (PNG when that format has
    'no encoder).
    '*****************************************************************************************************/
    Public Class clsStripBlocking

        ''' <summary>
        ''' Writes the page, with the area filled in maskColor, to outPath. The folder must exist.
        ''' </summary>
        Public Sub ProcessImage(ByVal image As Bitmap, ByVal outPath As String, ByVal maskColor As Color, ByVal area As Rectangle)
            Using masked As Bitmap = MaskArea(image, maskColor, area)
                masked.Save(outPath, EncodingFormat(image))
            End Using
        End Sub

        ''' <summary>
        ''' As ProcessImage, for bitonal pages: after masking every pixel becomes black or white
        ''' (luminance threshold at half), so the mask too turns black or white.
        ''' </summary>
        Public Sub ProcessBlackNWhiteImage(ByVal image As Bitmap, ByVal outPath As String, ByVal maskColor As Color, ByVal area As Rectangle)
            Using masked As Bitmap = MaskArea(image, maskColor, area)
                Dim bounds As New Rectangle(0, 0, masked.Width, masked.Height)
                Dim data As BitmapData = masked.LockBits(bounds, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
                Dim pixels(data.Stride * data.Height - 1) As Byte
                Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
                ' Bytes are B, G, R, A; alpha stays as drawn.
                For i As Integer = 0 To pixels.Length - 4 Step 4
                    Dim level As Byte = If(pixels(i) * 114 + pixels(i + 1) * 587 + pixels(i + 2) * 299 >= 128000, CByte(255), CByte(0))
                    pixels(i) = level
                    pixels(i + 1) = level
                    pixels(i + 2) = level
                Next
                Marshal.Copy(pixels, 0, data.Scan0, pixels.Length)
                masked.UnlockBits(data)
                masked.Save(outPath, EncodingFormat(image))
            End Using
        End Sub

        ''' <summary>
        ''' Returns the masked page as encoded image bytes (for a DataRow's image column). Nothing is
        ''' written: the callers pass a path left over from other work.
        ''' </summary>
        Public Function ProcessByteArray(ByVal image As Bitmap, ByVal path As String, ByVal maskColor As Color, ByVal area As Rectangle) As Byte()
            Using masked As Bitmap = MaskArea(image, maskColor, area), encoded As New MemoryStream()
                masked.Save(encoded, EncodingFormat(image))
                Return encoded.ToArray()
            End Using
        End Function

        Private Shared Function MaskArea(ByVal image As Bitmap, ByVal maskColor As Color, ByVal area As Rectangle) As Bitmap
            Dim masked As New Bitmap(image.Width, image.Height, PixelFormat.Format32bppArgb)
            ' A page read without a resolution (Mono reports 0 for JPEG, TIFF and BMP) keeps the default.
            If image.HorizontalResolution > 0 AndAlso image.VerticalResolution > 0 Then masked.SetResolution(image.HorizontalResolution, image.VerticalResolution)
            Using g As Graphics = Graphics.FromImage(masked), brush As New SolidBrush(maskColor)
                g.DrawImage(image, New Rectangle(0, 0, image.Width, image.Height))
                g.FillRectangle(brush, area)
            End Using
            Return masked
        End Function

        Private Shared Function EncodingFormat(ByVal image As Bitmap) As ImageFormat
            For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
                If codec.FormatID = image.RawFormat.Guid Then Return image.RawFormat
            Next
            Return ImageFormat.Png
        End Function
    End Class
End Namespace
