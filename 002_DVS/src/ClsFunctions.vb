' Loads question and answer rows from a DataTable into a per-course upload table on SQL Server. It
' does this either in one SqlBulkCopy pass or row by row through a stored procedure, and it also
' runs USP_IsBulkInsertionEnabled for a course. Every method shares the same Valuation connection,
' SqlCommand and adapter held in fields, so each one clears the command's parameters and opens and
' closes the connection itself. Calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports log4net


Public Class ClsFunctions

    ''' <summary>
    ''' Valuation owns sqlcon, and its open methods must run before a command or bulk copy uses that
    ''' connection.
    ''' </summary>
    Dim database As New Valuation
    Dim bulkcopy As SqlBulkCopy
    Dim sqlcmd As New SqlCommand
    Dim adapter As New SqlDataAdapter
    Dim ds As New DataSet
    Dim CQuery As String
    Dim errorquery As String
    Private ReadOnly log As ILog = LogManager.GetLogger("ClsFunctions")

    ''This method used to Bulk Inserting the Answer XML 
    Public Sub BulkInsert(ByVal dttable As DataTable, ByVal strcourseid As String, ByVal intbatchsize As Integer)
        ' The writer connection must be open before SqlBulkCopy is built on database.sqlcon, and it is
        ' closed only after the copy finishes.
        database.OpenWriterConnection()

        bulkcopy = New SqlBulkCopy(database.sqlcon)
        bulkcopy.BatchSize = intbatchsize
        ' The table name is built from the course id, so course C101 writes to UploadTemp_C101,
        ' and BatchSize sets how many rows are sent per batch.
        bulkcopy.DestinationTableName = "UploadTemp_" & strcourseid
        bulkcopy.WriteToServer(getdistinctrecords(dttable))
        bulkcopy.Close()
        database.CloseConnection()
    End Sub

    ''This function used to get the course id
    Public Function getCourseID(ByVal strcourseid As String)
        ' Despite its name, the method returns the scalar that USP_IsBulkInsertionEnabled yields
        ' for the given id, converted to a string, or Nothing when the procedure returns no rows.
        database.OpenConnection()
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandTimeout = 300
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "USP_IsBulkInsertionEnabled"
        sqlcmd.Parameters.AddWithValue("@VcCourseId", strcourseid)
        adapter.SelectCommand = sqlcmd
        sqlcmd.Connection = database.sqlcon
        strcourseid = sqlcmd.ExecuteScalar
        database.CloseConnection()
        Return strcourseid
    End Function
    Public Sub IndividualInsertion(ByVal dttable As DataTable, ByVal strcourseid As String)
        Dim intcount As Integer

        Try

            ' Each row gets its own open, execute and close on the writer connection, and for a
            ' table with zero rows nothing is opened.
            For intcount = 0 To dttable.Rows.Count - 1
                database.OpenWriterConnection()
                ' The command field is reused, so clearing is needed on every pass or the previous
                ' row's parameters would be added again.
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandTimeout = 300
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = "USPInsertUploadTempData"
                ' Columns are read by position 0 to 10, so the table must hold at least eleven
                ' columns in this order, and every value is sent as trimmed text.
                sqlcmd.Parameters.AddWithValue("@vcQuestionID", dttable.Rows(intcount)(0).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@BitIsCaseStudy", dttable.Rows(intcount)(1).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@vcQuestionTxt", dttable.Rows(intcount)(2).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@BitIsTable", dttable.Rows(intcount)(3).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@VcTableContent", dttable.Rows(intcount)(4).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@vcAnswerTxt", dttable.Rows(intcount)(5).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@IntSectionMarks", dttable.Rows(intcount)(6).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@vcCorrectAnswer", dttable.Rows(intcount)(7).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@bitIsAnswerUpdated", dttable.Rows(intcount)(8).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@VcLearningPoints", dttable.Rows(intcount)(9).ToString.Trim)
                sqlcmd.Parameters.AddWithValue("@VcMathJax", dttable.Rows(intcount)(10).ToString.Trim)


                sqlcmd.Parameters.AddWithValue("@CourseID", strcourseid)
                adapter.SelectCommand = sqlcmd
                sqlcmd.Connection = database.sqlcon
                sqlcmd.ExecuteNonQuery()
                database.CloseConnection()
            Next
        Catch ex As Exception
            ' The error is logged and rethrown, so the caller learns that the rows from the failed
            ' one on were not inserted; the rows inserted before it stay.
            log.Error(Frmlogin.authorid + " " + "In ClsFunctions IndividualInsertion Method :" + ex.Message)
            database.CloseConnection()
            Throw


        End Try
    End Sub
    Public Function getdistinctrecords(ByVal dttable As DataTable)
        Dim view As DataView = dttable.DefaultView
        view.ToTable(True, "vcQuestionID")

        Return dttable

    End Function
End Class
