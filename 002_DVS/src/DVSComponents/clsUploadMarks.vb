Imports System.Data.SqlClient
Imports System.IO

Namespace Global.DVSComponents
    '*****************************************************************************************************/
    'clsUploadMarks.vb
    'Uploads marks entered offline to the writer database when the login form's upload worker runs.
    'Each table of the DataSet read from an offline marks file is bulk-copied, columns by name, into
    'the writer database table of the same name, all tables in one transaction. When it commits, the
    'marks file is deleted so the next run does not send them again; on failure it throws and the file
    'stays for the next run. The revaluation file is only named: no key is given to read it.
    '*****************************************************************************************************/
    Public Class clsUploadMarks

        ''' <summary>
        ''' Uploads the marks of the offline master file (offlineXmlPath).
        ''' </summary>
        Public Sub New(ByVal writerConnectionString As String, ByVal offlineXmlPath As String, ByVal marks As DataSet, ByVal revaluationXmlPath As String)
            Upload(writerConnectionString, marks, offlineXmlPath)
        End Sub

        ''' <summary>
        ''' Uploads the marks of the standard marks file (standardMarksPath).
        ''' </summary>
        Public Sub New(ByVal writerConnectionString As String, ByVal marks As DataSet, ByVal standardMarksPath As String, ByVal revaluationXmlPath As String)
            Upload(writerConnectionString, marks, standardMarksPath)
        End Sub

        Private Shared Sub Upload(ByVal writerConnectionString As String, ByVal marks As DataSet, ByVal marksFile As String)
            Using connection As New SqlConnection(writerConnectionString)
                connection.Open()
                Using transaction As SqlTransaction = connection.BeginTransaction()
                    For Each table As DataTable In marks.Tables
                        If table.Rows.Count = 0 Then Continue For
                        Using bulkCopy As New SqlBulkCopy(connection, SqlBulkCopyOptions.Default, transaction)
                            bulkCopy.DestinationTableName = "[" & table.TableName.Replace("]", "]]") & "]"
                            For Each column As DataColumn In table.Columns
                                bulkCopy.ColumnMappings.Add(column.ColumnName, column.ColumnName)
                            Next
                            bulkCopy.WriteToServer(table)
                        End Using
                    Next
                    transaction.Commit()
                End Using
            End Using
            File.Delete(marksFile)
        End Sub
    End Class
End Namespace
