' Downloads one evaluator's offline-evaluation data from SQL Server into a single DataSet, and
' writes related binary content to disk below the application's base directory.
' getOfflineEvaluationDataset runs a fixed sequence of fetch routines. Each routine resets one
' shared SqlCommand to a stored procedure, usually with Frmlogin.authorid as its parameter, and
' fills a named table in dsoffevaluation through one shared adapter. The image routines turn
' stored image bytes into bitmap files. The file routines stream a binary column to files, and
' question files are then decrypted with keys that getQuestionPaperKeys loaded earlier. Errors are
' caught inside each routine, so the sequence keeps going past a failing step.
Imports System.Data.SqlClient
Imports System.IO.Path
Imports System.IO
Imports System.Data
Imports log4net
Imports App.Resources

''' <summary>
''' All routines share one command, one adapter, one reader and one DataSet through the fields
''' below. Routines must therefore run one after another, and each one rebuilds the command before
''' using it.
''' </summary>
Public Class clsOfflineEvaluation

    ''' <summary>
    ''' Each fetch routine clears Parameters and sets timeout, type, text and connection again. No
    ''' setting from an earlier routine is left on the command when the next one runs.
    ''' </summary>
    Private sqlcmd As New SqlCommand()
    ''' <summary>
    ''' Its SelectCommand is always the shared sqlcmd, assigned again before each Fill.
    ''' </summary>
    Private sqlado As New SqlDataAdapter()
    ''' <summary>
    ''' getOfflineEvaluationDataset returns this same instance, not a copy. Tables build up here
    ''' across calls, and each one is cleared before it is refilled.
    ''' </summary>
    Private dsoffevaluation As New DataSet '----for all datset
    ''' <summary>
    ''' Supplies sqlcon and the open and close calls. Each routine opens at its start and, in
    ''' Finally, closes only when sqlcon.State is Open.
    ''' </summary>
    Private ObjValuation As New Valuation
    ''' <summary>
    ''' Each logged error message starts with Frmlogin.authorid, followed by a fixed text for the
    ''' routine and the exception message.
    ''' </summary>
    Private ReadOnly appLogger As ILog = LogManager.GetLogger(CStr(StringTable.ReadBlobText_41322_40()))
    ''' <summary>
    ''' Output folder for the current file routine. getAnswerFile and getQuestionFile each overwrite
    ''' it at their start, and getQuestionFile also builds the decrypted output path from it.
    ''' </summary>
    Dim filename As String
    ''' <summary>
    ''' Forward-only reader used by the file routines. It is closed after the row loop and before
    ''' the connection is closed.
    ''' </summary>
    Dim reader As SqlDataReader
    Private _sqlParam As New SqlParameter
    Dim bulkCopy As SqlBulkCopy
    '\\created a table for giving this to Bulkcopy method.
    Dim tbl As New DataTable

    ''' <summary>
    ''' Writes one file at a time over fs. Closing bw also closes the FileStream beneath it.
    ''' </summary>
    Private bw As BinaryWriter
    Private fs As FileStream
    Private fss As FileStream()
    ''' <summary>
    ''' Buffer for one whole binary value, allocated again for each row from the length GetBytes
    ''' reports.
    ''' </summary>
    Private bufr As Byte()
    ''' <summary>
    ''' Path of the file being written for the current row. It is set to Nothing when that row
    ''' fails.
    ''' </summary>
    Private filepath As String
    ''' <summary>
    ''' Fills one table with the stored-procedure result for the logged-in author, opening through
    ''' OpenWriterConnection.
    ''' </summary>
    Private Sub getgetValuationFieldValues()
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.ReadBlobText_40908_56())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ' Fill adds rows to an existing table. Clearing it first means a repeat call replaces
            ' the earlier rows instead of duplicating them.
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeStringAt38914Length32())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt38914Length32())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeStringAt38914Length32()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_38746_42()) + ex.Message)
        Finally
            ' The state check means CloseConnection is not called when the open failed or the
            ' connection is already closed.
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the routine above, but it opens through OpenConnection and uses its own
    ''' procedure, parameter name and target table.
    ''' </summary>
    Private Sub getEvaluatorDetails()
        Try
            ObjValuation.OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeString274())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt35682Length10()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeString275())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeString275())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeString275()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_33384_56()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same OpenConnection pattern, and it shares its parameter name with getEvaluatorDetails. It
    ''' fills a separate table.
    ''' </summary>
    Private Sub getEvaluatorCourses()
        Try
            ObjValuation.OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeStringAt33494Length82())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt35682Length10()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeStringAt31526Length20())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt31526Length20())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeStringAt31526Length20()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_31208_42()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern through OpenWriterConnection. This routine and GetQuestionPapercount use one
    ''' parameter name that the earlier routines do not.
    ''' </summary>
    Private Sub Getoffvaluationtemplates()
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.ReadBlobText_30358_90())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt28264Length10()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeStringAt27970Length26())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt27970Length26())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeStringAt27970Length26()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_27168_18()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The procedure runs with no parameters at all. Parameters.Clear still matters, because it
    ''' removes the author id left by the previous routine.
    ''' </summary>
    Private Sub GetQuestionPapercountInstitution()
        Try
            ObjValuation.OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText017())
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeText018())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeText018())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeText018()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_24220_42()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Author-scoped fetch into its own table, opened through OpenWriterConnection like
    ''' Getoffvaluationtemplates.
    ''' </summary>
    Private Sub GetQuestionPapercount()
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.ReadBlobText_21930_40())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt28264Length10()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt22224Len30())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt22224Len30())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt22224Len30()))
        Catch ex As Exception
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills one table per author through OpenWriterConnection. The connection is bound and then
    ''' closed before Fill.
    ''' </summary>
    Public Sub getQuestionid()
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.ReadBlobText_21186_126())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ' sqlcon is closed here on purpose before Fill. SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again when done, so the Finally check usually finds
            ' it already closed.
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt11634Len8())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt11634Len8())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt11634Len8()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText228()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same close-then-Fill pattern as getQuestionid, with the same parameter name, into its own
    ''' table.
    ''' </summary>
    Public Sub getQuestionCategory()

        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.ReadBlobText_17160_84())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt14154Len26())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt14154Len26())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt14154Len26()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_13302_46()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same close-then-Fill pattern as getQuestionid, into its own table.
    ''' </summary>
    Public Sub getSubjectiveQuestion()

        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText304())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt12570Len38())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt12570Len38())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt12570Len38()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadBlobText_10466_50()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Root folder for question images: the application base directory plus a fixed relative
    ''' string, worked out again on every call.
    ''' </summary>
    Public Function getfolderpathforquestion()
        Dim Folderpath As String
        Folderpath = AppDomain.CurrentDomain.BaseDirectory
        Folderpath += CStr(StringTable.ReadTextAt10718Len28())
        Return Folderpath
    End Function
    ''' <summary>
    ''' Fetches question image rows into the local mds rather than dsoffevaluation, so only the
    ''' image files are produced. Each row's bytes are then saved as a bitmap.
    ''' </summary>
    Public Sub getQuestionImages()
        Try
            Dim mds As New DataSet
            Dim folderpath As String = String.Empty
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText300())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeText301())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeText301())).Clear()
            End If
            sqlado.Fill(mds, CStr(StringTable.DecodeText301()))
            ' With zero rows, no folder is created and nothing is written.
            If mds.Tables(CStr(StringTable.DecodeText301())).Rows.Count > 0 Then
                For l As Integer = 0 To mds.Tables(CStr(StringTable.DecodeText301())).Rows.Count - 1
                    ' Each row gets its own folder: the root, a separator and one column's value.
                    ' The file path then adds the separator, a second column's value and a fixed
                    ' suffix. For example, values A and B give root + sep + A as the folder and
                    ' root + sep + A + sep + B + suffix as the file.
                    Dim temppath As String = getfolderpathforquestion() + StringTable.ReadTextAt5074Len2() + mds.Tables(CStr(StringTable.DecodeText301())).Rows(l)(CStr(StringTable.DecodeText283())).ToString()
                    folderpath = temppath & CStr(StringTable.ReadTextAt5074Len2()) & mds.Tables(CStr(StringTable.DecodeText301())).Rows(l)(CStr(StringTable.DecodeText302())).ToString() & CStr(StringTable.ReadTextAt5680Len8())
                    ' Directory.CreateDirectory also creates any missing parent folders, including
                    ' the root.
                    If Not Directory.Exists(temppath) Then
                        Directory.CreateDirectory(temppath)
                    End If
                    Dim MyMemoryStream As New MemoryStream
                    ' The cast expects this column to hold a byte array.
                    Dim Pic() As Byte = mds.Tables(CStr(StringTable.DecodeText301())).Rows(l)(CStr(StringTable.DecodeText303()))
                    MyMemoryStream.Write(Pic, 0, Pic.Length)
                    ' Bitmap decodes the image from the stream when it is constructed. Bytes that
                    ' are not a readable image throw here, the outer Catch logs the error, and the
                    ' rows after this one are not processed.
                    Dim Myimage As Bitmap = New Bitmap(MyMemoryStream)
                    Myimage.Save(folderpath)
                Next
            End If

        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText291()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Same close-then-Fill pattern as getQuestionid, but it uses the parameter name from
    ''' getgetValuationFieldValues.
    ''' </summary>
    Public Sub getQOfflinetemplatedetails()

        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText299())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt4512Len28())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt4512Len28())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt4512Len28()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText298()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern and parameter as getQOfflinetemplatedetails, and it logs with the same fixed
    ''' message. Failures from the two routines can only be told apart by the exception text.
    ''' </summary>
    Public Sub GetOfflineQpDetails()

        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText297())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt1272Len18())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt1272Len18())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt1272Len18()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText298()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same close-then-Fill pattern as getQOfflinetemplatedetails, into its own table, with its own
    ''' log message.
    ''' </summary>
    Public Sub getOfflinemarkforquestions()

        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText295())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            ObjValuation.sqlcon.Close()
            If dsoffevaluation.Tables.Contains(CStr(StringTable.ReadTextAt87358Len12())) Then
                dsoffevaluation.Tables(CStr(StringTable.ReadTextAt87358Len12())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.ReadTextAt87358Len12()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText296()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens through OpenConnection and uses a parameter name that no other routine here uses.
    ''' </summary>
    Private Sub GetValuationqpDetails()
        Try
            ObjValuation.OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText87522Len64())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.StringAt38754Len26())) Then
                dsoffevaluation.Tables(CStr(StringTable.StringAt38754Len26())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.StringAt38754Len26()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText85670Len36()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the key table that decryptQuestionFile searches by QPID. It has to run before
    ''' getQuestionFile, or every decryption lookup fails.
    ''' </summary>
    Private Sub getQuestionPaperKeys()
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText293())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeText286())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeText286())).Clear()
            End If
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeText286()))
        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText294()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Streams each row of the procedure's result to a file. Column 0 gives the file name stem and
    ''' column 1 gives the bytes. The connection stays open for the reader until reader.Close.
    ''' </summary>
    Public Function getAnswerFile()
        ' Base directory plus a fixed folder string. Path pieces after this point are joined by
        ' plain string concatenation.
        filename = AppDomain.CurrentDomain.BaseDirectory
        filename = filename + CStr(StringTable.ReadTextAt79086Len6())
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText292())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            reader = sqlcmd.ExecuteReader()
            While reader.Read()
                ' File path is the folder, the separator, column 0 and a fixed suffix.
                filepath = filename & CStr(StringTable.ReadTextAt5074Len2()) & reader.GetString(0) + CStr(StringTable.ReadTextAt79560Len8())
                fs = New FileStream(filepath, FileMode.OpenOrCreate, FileAccess.Write)
                bw = New BinaryWriter(fs)
                Dim retval As Long = 0
                Dim startindex As Long = 0
                Try
                    Dim buffer As Integer
                    ' Passing Nothing as the buffer makes GetBytes return the field's total length
                    ' in bytes without copying any data.
                    buffer = reader.GetBytes(1, 0, Nothing, 0, Int32.MaxValue)
                    bufr = New [Byte](buffer) {}
                    ' The whole value is read in one call. For a 1000-byte value: buffer is 1000
                    ' and this read returns 1000. The loop writes those bytes and reads again from
                    ' offset 1000, which returns 0, so the loop ends.
                    retval = reader.GetBytes(1, startindex, bufr, 0, buffer)
                    Do While retval = buffer
                        bw.Write(bufr, 0, buffer)
                        bw.Flush()
                        startindex += buffer
                        retval = reader.GetBytes(1, startindex, bufr, 0, buffer)
                    Loop
                    ' Writes whatever remains after the last short read. After the single full
                    ' read traced above, this writes 0 bytes.
                    bw.Write(bufr, 0, CInt(retval))
                    bw.Flush()
                    bw.Close()
                Catch ex As Exception
                    ' A failing row is logged, its writer is closed and filepath is cleared. Exit
                    ' While then skips all remaining rows, and control continues at reader.Close.
                    appLogger.Error(Frmlogin.authorid + CStr(StringTable.ReadTextAt66220Len34()) + ex.Message)
                    bw.Close()
                    filepath = Nothing
                    Exit While
                End Try

            End While
            ' The reader is closed before the connection. Finally calls CloseConnection again only
            ' if sqlcon is still Open.
            reader.Close()
            ObjValuation.CloseConnection()

        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText291()) + ex.Message)

        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Streams files the same way as getAnswerFile, but into a different folder and with a
    ''' different suffix. After each file is written, it is decrypted with the key stored for that
    ''' row's column 0.
    ''' </summary>
    Public Function getQuestionFile()
        filename = AppDomain.CurrentDomain.BaseDirectory
        filename = filename + CStr(StringTable.DecodeStringAt10718Length18())
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText287())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeText288()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            reader = sqlcmd.ExecuteReader()
            While reader.Read()
                filepath = filename & CStr(StringTable.ReadTextAt5074Len2()) & reader.GetString(0) + CStr(StringTable.DecodeStringAt74698Length8())
                fs = New FileStream(filepath, FileMode.OpenOrCreate, FileAccess.Write)
                bw = New BinaryWriter(fs)
                Dim retval As Long = 0
                Dim startindex As Long = 0
                Try
                    Dim buffer As Integer
                    buffer = reader.GetBytes(1, 0, Nothing, 0, Int32.MaxValue)
                    bufr = New [Byte](buffer) {}
                    retval = reader.GetBytes(1, startindex, bufr, 0, buffer)
                    Do While retval = buffer
                        bw.Write(bufr, 0, buffer)
                        bw.Flush()
                        startindex += buffer
                        retval = reader.GetBytes(1, startindex, bufr, 0, buffer)
                    Loop
                    bw.Write(bufr, 0, CInt(retval))
                    bw.Flush()
                    bw.Close()
                    Try
                        ' Decryption has its own Try, so a decrypt failure is logged and the loop
                        ' goes on to the next row. A write failure, by contrast, ends the loop.
                        ' The output base is the folder plus column 0 with no suffix, and
                        ' decryptQuestionFile adds the suffix.
                        decryptQuestionFile(filepath, filename + CStr(StringTable.ReadTextAt5074Len2()) + reader.GetString(0), reader.GetString(0))

                    Catch ex As Exception
                        appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText289()) + ex.Message)

                    End Try
                Catch ex As Exception
                    appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText290()) + ex.Message)
                    bw.Close()
                    filepath = Nothing
                    Exit While
                End Try

            End While
            reader.Close()
            ObjValuation.CloseConnection()

        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText291()) + ex.Message)

        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Finds the key row for QPID in the table filled by getQuestionPaperKeys. The DataTable.Select
    ''' filter is built by placing QPID between two fixed strings. Only the first matching row is
    ''' used. With no match, or a stored name that matches neither suffix, nothing is written and no
    ''' error is raised. If the key table was never filled, the table lookup yields Nothing, and the
    ''' error reaches the caller's inner Try.
    ''' </summary>
    Sub decryptQuestionFile(ByVal path As String, ByVal outFile As String, ByVal QPID As String)
        Dim dr As DataRow() = dsoffevaluation.Tables(CStr(StringTable.DecodeText286())).Select(CStr(StringTable.ReadTextAt24674Len12()) + QPID + CStr(StringTable.ReadTextAt784Len2()))
        If dr.Length <> 0 Then
            ' Columns are read by position. Column 1 is the trimmed key given to
            ' CryptoHelp.DecryptFile, and column 2 is the stored name whose lower-cased value
            ' selects the output suffix. The procedure's column order must therefore stay the
            ' same.
            Dim hash As String = dr(0)(1).ToString().Trim()
            Dim savedFileName As String = dr(0).Item(2).ToString().Trim()
            If savedFileName.ToLower() = CStr(StringTable.ReadTextAt72302Len8()) Then
                EncDecFIles.CryptoHelp.DecryptFile(path, outFile + CStr(StringTable.DecodeStringAt74370Length8()), hash)
            ElseIf savedFileName.ToLower() = CStr(StringTable.ReadTextAt79560Len8()) Then
                EncDecFIles.CryptoHelp.DecryptFile(path, outFile + CStr(StringTable.ReadTextAt79560Len8()), hash)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like getQuestionImages, but keeps the image rows in dsoffevaluation and saves under
    ''' the valuation folder. A bad row here also ends the loop for all later rows.
    ''' </summary>
    Private Sub getValuationImages()
        Try
            ObjValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText282())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
            sqlado.SelectCommand = sqlcmd
            sqlcmd.Connection = ObjValuation.sqlcon
            If dsoffevaluation.Tables.Contains(CStr(StringTable.DecodeStringAt842Length24())) Then
                dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt842Length24())).Clear()
            End If
            ' Unlike getQuestionImages, the rows are filled into dsoffevaluation itself, under
            ' their own table name.
            sqlado.Fill(dsoffevaluation, CStr(StringTable.DecodeStringAt842Length24()))
            If dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt842Length24())).Rows.Count > 0 Then
                For l As Integer = 0 To dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt842Length24())).Rows.Count - 1
                    ' The separator between the root and the row folder is a different fixed
                    ' string from the one used in getQuestionImages. The file name comes from a
                    ' different column than there, but uses the same image suffix.
                    Dim temppath As String = getfolderpathforvaluation() + StringTable.DecodeStringAt72506Length16() + dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt842Length24())).Rows(l)(CStr(StringTable.DecodeText283())).ToString()
                    Dim imagepath As String = temppath & CStr(StringTable.ReadTextAt5074Len2()) & dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt842Length24())).Rows(l)(CStr(StringTable.DecodeStringAt72194Length20())).ToString() & CStr(StringTable.ReadTextAt5680Len8())
                    If Not Directory.Exists(temppath) Then
                        Directory.CreateDirectory(temppath)
                    End If
                    Dim MyMemoryStream As New MemoryStream
                    ' The bytes are read from a different column than in getQuestionImages, and
                    ' the cast expects a byte array.
                    Dim Pic() As Byte = dsoffevaluation.Tables(CStr(StringTable.DecodeStringAt842Length24())).Rows(l)(CStr(StringTable.DecodeText284()))
                    MyMemoryStream.Write(Pic, 0, Pic.Length)
                    Dim Myimage As Bitmap = New Bitmap(MyMemoryStream)
                    Myimage.Save(imagepath)
                Next
            End If

        Catch ex As Exception
            appLogger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText285()) + ex.Message)
        Finally
            If ObjValuation.sqlcon.State = ConnectionState.Open Then
                ObjValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Root folder for valuation images: the base directory plus a fixed relative string, worked
    ''' out again on every call.
    ''' </summary>
    Public Function getfolderpathforvaluation()
        Dim Folderpath As String
        Folderpath = AppDomain.CurrentDomain.BaseDirectory
        Folderpath += CStr(StringTable.DecodeStringAt24462Length22())
        Return Folderpath
    End Function

    ''' <summary>
    ''' Runs every fetch in a fixed order and returns the shared DataSet. Because each routine
    ''' catches its own errors, a failed step leaves its table missing, empty or holding rows from
    ''' an earlier call, and the remaining steps still run.
    ''' </summary>
    Public Function getOfflineEvaluationDataset() As DataSet
        getgetValuationFieldValues()
        ' Image files are written early. Each image routine only needs the author id, not the
        ' tables from other steps.
        getValuationImages()
        getEvaluatorDetails()
        getEvaluatorCourses()
        Getoffvaluationtemplates()
        GetQuestionPapercountInstitution()
        GetQuestionPapercount()
        getQuestionid()
        getQuestionCategory()
        getSubjectiveQuestion()
        ' Its rows go to a local DataSet, so this step adds image files but no table to the
        ' returned DataSet.
        getQuestionImages()
        GetOfflineQpDetails()
        getQOfflinetemplatedetails()
        getOfflinemarkforquestions()
        GetValuationqpDetails()
        ' Has to come before getQuestionFile, because decryptQuestionFile reads the key table this
        ' step fills.
        getQuestionPaperKeys()
        ' The two file routines run last. They write to disk and add no tables to the returned
        ' DataSet.
        getAnswerFile()
        getQuestionFile()
        Return dsoffevaluation
    End Function
End Class
