'*****************************************************************************************************/
'FrmErrorPageDetails.vb
'Report of a defective answer script from a marking screen: the examiner names the faulty pages and
'the reason, and the report is saved for the script. errorcheck is 2 once the report is saved (the
'screen then leaves the script and goes back to the allocation page); it stays 0 when the dialog is
'cancelled or the save fails, and the examiner stays on the script.
'*****************************************************************************************************/
Public Class FrmErrorPageDetails
    Public errorcheck As Integer = 0

    Dim oValuationData As New Valuation
    Dim strasid As String
    Dim strauthorid As String
    Dim strkey As String
    Dim strcourseid As String
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger("FrmErrorPageDetails")

    ''' <summary>
    ''' strkey is what the screen passes for the script's allocation (QuestionId or its time stamp).
    ''' </summary>
    Public Sub New(ByVal strasid As String, ByVal strauthorid As String, ByVal strkey As String, ByVal strcourseid As String)

        ' This call is required by the designer.
        InitializeComponent()

        Me.strasid = strasid
        Me.strauthorid = strauthorid
        Me.strkey = strkey
        Me.strcourseid = strcourseid
        lblScript.Text = strasid
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        If txtPages.Text.Trim = "" Or txtRemarks.Text.Trim = "" Then
            MessageBox.Show("Please enter the error pages and the remarks.", "DVS")
            Exit Sub
        End If
        Try
            oValuationData.OpenWriterConnection()
            Dim sqlcmd As New SqlClient.SqlCommand("USP_DVS_SaveErrorPageDetails", oValuationData.sqlcon)
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandTimeout = 300
            sqlcmd.Parameters.AddWithValue("@AS_ID", strasid)
            sqlcmd.Parameters.AddWithValue("@AuthorId", strauthorid)
            sqlcmd.Parameters.AddWithValue("@ValuationKey", strkey)
            sqlcmd.Parameters.AddWithValue("@AP_CourseId", strcourseid)
            sqlcmd.Parameters.AddWithValue("@ErrorPages", txtPages.Text.Trim)
            sqlcmd.Parameters.AddWithValue("@Remarks", txtRemarks.Text.Trim)
            sqlcmd.ExecuteNonQuery()
            errorcheck = 2
            Me.Close()
        Catch ex As Exception
            log.Error(Frmlogin.authorid & " Error while saving the error page details." & ex.Message)
            MessageBox.Show("The error page details could not be saved.", "DVS")
        Finally
            If oValuationData.sqlcon.State = ConnectionState.Open Then
                oValuationData.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
