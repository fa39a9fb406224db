Imports System.Data.SqlClient
Imports AxAcroPDFLib
Imports System.Web
Imports EncDecFIles.CryptoHelp
Imports System
Imports System.Drawing
Imports System.IO
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports App.Resources

Partial Public Class FrmValuationScreen
    Inherits System.Windows.Forms.Form

#Region "Enum Variables"
#End Region

#Region "Constants"

#End Region

#Region "Member Variables"
    Partial Friend Class AnnotationExportHelper

        ''' <summary>
        ''' Writes the screen's annotations to a plain XML file, encrypts it into a second file and
        ''' removes the plain copy. Errors are logged and never rethrown. a must be a
        ''' FrmValuationScreen.
        ''' </summary>
        Friend Shared Sub ExportEncryptedXml(ByVal a As Object)
            Dim absolutepath As String
            Try
                ' When the selected key matches this value, cgz runs and the key is replaced
                ' before the path is built.
                If CType(a, FrmValuationScreen)._selectedKey = DirectCast(StringTable.ReadTextAt10Len2(), String) Then
                    CType(a, FrmValuationScreen).cgz()
                    CType(a, FrmValuationScreen)._selectedKey = DirectCast(StringTable.ReadTextAt1378Len2(), String)
                End If

                absolutepath = System.AppDomain.CurrentDomain.BaseDirectory & DirectCast(StringTable.ReadTextAt86784Len44(), String) & CType(a, FrmValuationScreen).ValuationKey

                Try
                    CType(a, FrmValuationScreen).AnnotationControl.Graphics_WriteXML(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String))
                    ' Any earlier encrypted copy is deleted first so the new output replaces it.
                    If System.IO.File.Exists(absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String)) Then
                        System.IO.File.Delete(absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String))
                    End If
                    ' Encryption runs only if the write produced the plain file.
                    If System.IO.File.Exists(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String)) Then
                        EncDecFIles.CryptoHelp.EncryptFile(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String), absolutepath & DirectCast(StringTable.ReadTextAt62092Len8(), String), DirectCast(StringTable.ReadTextAt202Len6(), String))
                        If System.IO.File.Exists(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String)) Then
                            System.IO.File.Delete(absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String))
                        End If
                    End If
                Catch ex As Exception
                    ' A failed export removes the plain file. If that delete throws, the outer
                    ' handler logs the error instead.
                    Dim href As String = absolutepath & DirectCast(StringTable.ReadTextAt26684Len8(), String)
                    IO.File.Delete(href)
                    CType(a, FrmValuationScreen)._logger.Error(Frmlogin.authorid & DirectCast(StringTable.ReadTextAt34960Len98(), String) & ex.Message)
                End Try

            Catch ex As Exception
                CType(a, FrmValuationScreen)._logger.Error(Frmlogin.authorid & DirectCast(StringTable.ReadTextAt34960Len98(), String) & ex.Message)
            End Try
        End Sub
    End Class
#End Region

#Region "Delegates and Events"
#End Region

#Region "Constructors"
#End Region

#Region "Interface Implementation"
#End Region

#Region "Public Members"
#End Region

#Region "Protected Members"
#End Region

#Region "Private Members"
#End Region

#Region "Fields"
#End Region
End Class
