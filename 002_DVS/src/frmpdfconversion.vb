' Pulls stored page and attachment images out of SQL Server when the form loads and writes each
' one to disk as a JPEG file. The Load handler runs a fixed sequence. First it looks up the
' evaluatee name, then it builds two in-memory image tables. Next it fills two lookup tables in
' `ds`, and finally it reads and writes the image bytes for every lookup row. All queries share
' one `SqlCommand` and one adapter, which are reconfigured on each call. `S_EvaluateeName` must be
' set before any query that opens the image connection.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports log4net

Public Class frmpdfconversion

    ''' <summary>
    ''' Supplies `sqlcon` and the open and close calls; each query method opens a connection, uses
    ''' it and closes it in its `Finally` block.
    ''' </summary>
    Private objValuation As Valuation = New Valuation()
    Dim sqlconOpen As SqlConnection = New SqlConnection
    ''' <summary>
    ''' Shared by every query method. Each one clears the parameters and resets the type and text,
    ''' so the calls must run one after another, never overlapping.
    ''' </summary>
    Dim sqlcmd As SqlCommand = New SqlCommand
    Dim sqldtadapter As SqlDataAdapter = New SqlDataAdapter
    ''' <summary>
    ''' Used in turn by `ReadImageRows` and `ReadPageRows`, and closed by each before its connection
    ''' is closed.
    ''' </summary>
    Private sdrcontentimage As SqlDataReader
    ''' <summary>
    ''' Correspondence images as (`CorrespondenceId`, `Image` bytes) rows, rebuilt by
    ''' `CreateImageTable`.
    ''' </summary>
    Private dt As DataTable = New DataTable
    Private dc As DataColumn = New DataColumn
    ''' <summary>
    ''' Attachment images in the same two-column layout, rebuilt by `CreatePageTable`.
    ''' </summary>
    Private dt_Valbottom As DataTable = New DataTable
    Private dc_Valbottom As DataColumn = New DataColumn
    ''' <summary>
    ''' Holds the query results under the names `Str_tblnamePageCntPdf` and
    ''' `StrTbleNmeReportMapSubRp`.
    ''' </summary>
    Private ds As DataSet = New DataSet
    Dim str_CorrespondenceID As String
    ''' <summary>
    ''' Row cursor shared by the three loops in Load, starting at 0 as a field default.
    ''' </summary>
    Dim rowIndex As Integer
    ''' <summary>
    ''' Shared across all instances of the form. Set by `LoadEvaluateeName` and used to choose the
    ''' image connection.
    ''' </summary>
    Shared Private S_EvaluateeName As String
    Private ReadOnly Log As ILog = LogManager.GetLogger("frmpdfconversion")
    Private Const Str_tblnamePageCntPdf As String = "tblPageCntPdf"
    Private Const StrTbleNmeReportMapSubRp As String = "tblReportMapSubRp"
    'Ids of 1 and 2 characters are padded to 3 with these
    Private Const S_DefaultTextPg As String = "0"
    Private Const S_TextZero As String = "00"

Private Sub frmpdfconversion_Load(sender As Object, e As EventArgs) Handles Me.Load
Dim StEvallevelName, strSubject, strsubjectreportname As String
StEvallevelName = Frmlogin.evaluationlevel
strSubject = "Subject"
strsubjectreportname = "subjectrn"
' Must run first, because `FillConversionTable` and `ReadImageRows` open the image connection
' using `S_EvaluateeName`.
LoadEvaluateeName(StEvallevelName)
' Both tables must exist before the reads below add rows to them.
CreateImageTable()
CreatePageTable()
FillConversionTable(StEvallevelName, strsubjectreportname)

LoadPdfPages(strSubject)

' Every step below depends on this count, so if the page table is empty, not even attachment
' images are written.
If ds.Tables(Str_tblnamePageCntPdf).Rows.Count > 0 Then
            For integerCounterPages As Integer = 1 To ds.Tables(Str_tblnamePageCntPdf).Rows.Count
                ' Rows are indexed by rowIndex, not the loop variable, so rowIndex must be
                ' 0 entering this loop and is reset before each later loop.
                str_CorrespondenceID = ds.Tables(Str_tblnamePageCntPdf).Rows(rowIndex).Item(0)
                ReadImageRows(str_CorrespondenceID, strsubjectreportname)
                rowIndex = rowIndex + 1
            Next
            ' Attachments are read only when the mapping query returned rows.
            If ds.Tables(StrTbleNmeReportMapSubRp).Rows.Count > 0 Then
                rowIndex = 0
                For integerCounterReports As Integer = 1 To ds.Tables(StrTbleNmeReportMapSubRp).Rows.Count
                    ReadPageRows(strSubject, ds.Tables(StrTbleNmeReportMapSubRp).Rows(rowIndex).Item(0).ToString) ''correspond type table
                    rowIndex = rowIndex + 1
                Next
                If dt_Valbottom.Rows.Count > 0 Then
                    rowIndex = 0
                    For integerCounterValImages As Integer = 1 To dt_Valbottom.Rows.Count
                        ' Column 1 holds the bytes and column 0 holds the id, which matches the
                        ' argument order of `writeimage`.
                        writeimage(dt_Valbottom.Rows(rowIndex).Item(1), dt_Valbottom.Rows(rowIndex).Item(0))
                        rowIndex = rowIndex + 1
                    Next
                End If
            End If
            ' Correspondence images are written only after all attachment images.
            If dt.Rows.Count > 0 Then
                rowIndex = 0
                For integerCounterImgAttached As Integer = 0 To dt.Rows.Count - 1
                    writeimage(dt.Rows(rowIndex).Item(1), dt.Rows(rowIndex).Item(0))
                    rowIndex = rowIndex + 1
                Next


            End If
        End If
    End Sub
    ''' <summary>
    ''' In this method, the report mapping table of the dataset is cleared and filled for the given subject
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub LoadPdfPages(ByVal strSubject As String)
        ' Errors are logged and not rethrown, so Load carries on after a failed query.
        Try
            objValuation.OpenWriterConnection()
            ' Because the command object is shared, this 300-second timeout stays in effect for
            ' every later query on it.
            sqlcmd.CommandTimeout = 300
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "FgRt_StPr_ClaImgAS"
            sqlcmd.Parameters.AddWithValue("@SubjectRN", strSubject)
            sqldtadapter.SelectCommand = sqlcmd
            sqlcmd.Connection = objValuation.sqlcon
            ' `Fill` adds rows to an existing table, so clearing it first makes a repeat call
            ' replace the contents rather than append to them.
            If ds.Tables.Contains(StrTbleNmeReportMapSubRp) Then
                ds.Tables(StrTbleNmeReportMapSubRp).Clear()
            End If
            sqldtadapter.Fill(ds, StrTbleNmeReportMapSubRp)
        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Error in Fetchdatafromsp_imgas:" + ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' In this method, the page table of the dataset is cleared and filled with the pages of the evaluation level
    ''' </summary>
    ''' <param name="StEvallevelName"></param>
    ''' <param name="PgnoClaimAS"></param>
    ''' <remarks></remarks>
    Protected Sub FillConversionTable(ByVal StEvallevelName As String, ByVal PgnoClaimAS As String)
        Try
            ' The image database connection depends on the evaluatee name fetched earlier, so it
            ' fails or differs if that lookup failed.
            objValuation.OpenImageConnection(S_EvaluateeName)
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "FgRt_StPr_ClmFtImgF"
            sqlcmd.Parameters.AddWithValue("@EvalLevel", StEvallevelName)
            sqlcmd.Parameters.AddWithValue("@PgnoClaimAS", PgnoClaimAS)
            sqldtadapter.SelectCommand = sqlcmd
            sqlcmd.Connection = objValuation.sqlcon
            If ds.Tables.Contains(Str_tblnamePageCntPdf) Then
                ds.Tables(Str_tblnamePageCntPdf).Clear()
            End If
            sqldtadapter.Fill(ds, Str_tblnamePageCntPdf)
        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Error in FetchingImageFromDB:" + ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' In this function the evaluatee name of the evaluation level is fetched from the global table
    ''' </summary>
    ''' <param name="getevalLevel"></param>
    ''' <remarks></remarks>
    Private Sub LoadEvaluateeName(ByVal getevalLevel As String)
        Try

            objValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "FgRt_StPr_ClmFtEvluName"
            sqlcmd.Parameters.AddWithValue("@EvalLevel", getevalLevel)
            sqldtadapter.SelectCommand = sqlcmd
            sqlcmd.Connection = objValuation.sqlcon
            ' `ExecuteScalar` returns the first column of the first row, which is converted to
            ' `String` here.
            S_EvaluateeName = sqlcmd.ExecuteScalar()

        Catch ex As Exception

            Log.Error(Frmlogin.authorid + "Error in LoadEvaluateeName:" + ex.Message)


        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Initialize datatable of image storage
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub CreateImageTable()

        Try
            'creating object of DataTable and DataColumn
            dt = New DataTable("tblcorrespondenceimg")
            dc = New DataColumn
            dc.ColumnName = "CorrespondenceId"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "Image"
            dc.DataType = System.Type.GetType("System.Byte[]")
            dt.Columns.Add(dc)


        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Error in ImageLoad is" + ex.Message)


        End Try
    End Sub
    ''' <summary>
    ''' Initialize datatable of attachment image storage
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub CreatePageTable()

        Try
            'creating object of DataTable and DataColumn
            dt_Valbottom = New DataTable("tblcorrespondenceimg")
            dc_Valbottom = New DataColumn
            dc_Valbottom.ColumnName = "CorrespondenceId"
            dc_Valbottom.DataType = System.Type.GetType("System.String")
            dt_Valbottom.Columns.Add(dc_Valbottom)
            dc_Valbottom = New DataColumn
            dc_Valbottom.ColumnName = "Image"
            dc_Valbottom.DataType = System.Type.GetType("System.Byte[]")
            dt_Valbottom.Columns.Add(dc_Valbottom)


        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Error in ImageLoad is" + ex.Message)


        End Try
    End Sub
    ''' <summary>
    ''' Reads the images of a correspondence into the image datatable
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ReadImageRows(ByVal V_strCorrspondncId As String, ByVal SubjectReportName As String)
        Try
            objValuation.OpenImageConnection(S_EvaluateeName)
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "FgRt_StPr_PgClmAsImg"
            sqlcmd.Parameters.AddWithValue("@CorrespondenceID", V_strCorrspondncId)
            sqlcmd.Parameters.AddWithValue("@PgnoClaimAS", SubjectReportName)
            sqlcmd.Parameters.AddWithValue("@SearchItgr", S_DefaultTextPg)
            sqldtadapter.SelectCommand = sqlcmd
            sqlcmd.Connection = objValuation.sqlcon
            sdrcontentimage = sqlcmd.ExecuteReader

            While sdrcontentimage.Read
                Dim bytes As Long = 0
                Dim startindex As Long = 0
                Dim retvalue As Long
                Dim buffersize As Integer
                Dim outbyte() As Byte
                ' Called with a `Nothing` buffer, `GetBytes` returns the total length of column 0
                ' instead of copying any data.
                buffersize = sdrcontentimage.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)

                ' `ReDim` takes an upper bound, so the array holds `buffersize` + 1 bytes and the
                ' last byte stays zero.
                ReDim outbyte(buffersize)
                retvalue = sdrcontentimage.GetBytes(0, startindex, outbyte, 0, buffersize)
                ' Each result row becomes one `dt` row, all tagged with the same correspondence
                ' id.
                Dim row As DataRow = dt.NewRow()
                row.Item("CorrespondenceId") = V_strCorrspondncId
                row.Item("Image") = outbyte
                dt.Rows.Add(row)

            End While
            ' The reader must be closed before the `Finally` block closes its connection.
            sdrcontentimage.Close()
        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Error in dt_LoadImage_Bind is" + ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' In this method,convert byte to image from image table stored in memory,and
    ''' save it as .jpeg file named after the given id
    ''' </summary>
    ''' <param name="outbyte"></param>
    ''' <remarks></remarks>

    Public Sub writeimage(ByVal outbyte() As Byte, ByVal imageId As String)
        ' `writeimage` has no `Try` block, so a failed decode or save throws out of the Load
        ' handler and stops the remaining writes.
        Dim ms As New MemoryStream(outbyte)

        ' GDI+ needs the stream to stay open for as long as the image is used, which is why `ms`
        ' is closed only after `Save`.
        Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(ms)
        ' The file name is built only from the id, so rows that share an id overwrite the same
        ' file and the last one written remains. The folder must already exist.
        img.Save("C:\ImagesDesktop\AttachmentFormat" + imageId.ToString + ".jpeg")
        ms.Close()
    End Sub
    ''' <summary>
    ''' Reads the attachment images of a correspondence type into the attachment image datatable
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ReadPageRows(ByVal V_StrSubRn As String, ByVal R_str_Correnspn As String)
        Try
            objValuation.OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "mDVS_StPr_FetchValAttach"
            sqlcmd.Parameters.AddWithValue("@CrrspTbleSbRn", V_StrSubRn)
            sqlcmd.Parameters.AddWithValue("@CorrespondenceTypeID", R_str_Correnspn)
            sqldtadapter.SelectCommand = sqlcmd
            sqlcmd.Connection = objValuation.sqlcon
            sdrcontentimage = sqlcmd.ExecuteReader
            While sdrcontentimage.Read
                Dim bytes As Long = 0
                Dim startindex As Long = 0
                Dim retvalue As Long
                Dim buffersize As Integer
                Dim outbyte() As Byte
                ' Reads the length of column 0 in the same way as `ReadImageRows`.
                buffersize = sdrcontentimage.GetBytes(0, 0, Nothing, 0, Integer.MaxValue)
                ReDim outbyte(buffersize)

                retvalue = sdrcontentimage.GetBytes(0, startindex, outbyte, 0, buffersize)
                ' Pads ids to three digits after the subject name, for example "Subject" with "7"
                ' becomes "Subject007", "42" becomes "Subject042" and "123" becomes "Subject123".
                ' Ids of any other length pass through unchanged. Because the parameter is
                ' overwritten, later rows have a longer id, skip all three branches and keep the
                ' first result.
                If R_str_Correnspn.Length = 1 Then
                    R_str_Correnspn = V_StrSubRn & S_TextZero & R_str_Correnspn
                ElseIf R_str_Correnspn.Length = 2 Then
                    R_str_Correnspn = V_StrSubRn & S_DefaultTextPg & R_str_Correnspn
                ElseIf R_str_Correnspn.Length = 3 Then
                    R_str_Correnspn = V_StrSubRn & R_str_Correnspn
                End If
                ' Each row is stored under the padded id, which `writeimage` later uses as the
                ' file name.
                Dim row1 As DataRow = dt_Valbottom.NewRow()
                row1.Item("CorrespondenceId") = R_str_Correnspn
                row1.Item("Image") = outbyte
                dt_Valbottom.Rows.Add(row1)
            End While
            sdrcontentimage.Close()
        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Error in dt_LoadImage_Bind is" + ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then
                objValuation.CloseConnection()
            End If
        End Try
    End Sub

End Class
