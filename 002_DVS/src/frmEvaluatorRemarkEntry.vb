' Lets an evaluator pick a remark category and enter remark text for one report, then saves it. On
' load, a stored procedure fills the category drop-down. On submit, the choice is checked and a
' second stored procedure writes the remark with the report ID and current author. The owning form
' is then asked to refresh, and this form disposes itself. The command, adapter and dataset fields
' are shared by both steps, so parameters are cleared before each use.
Imports System.Data.SqlClient

Public Class frmEvaluatorRemarkEntry

    Dim sqlcmd As New SqlCommand
    Dim sqlDa As New SqlDataAdapter
    Dim dset As New DataSet

    Dim oValuationData As New Valuation
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger("frmEvaluatorRemarkEntry")

    Dim strReportID As String = String.Empty
    Public boolStatus As Boolean = False
    ''' <summary>
    ''' Typed as Object so the call to sp_RefreshApproverScreen is resolved at run time; the
    ''' constructor replaces this default instance with the caller's form.
    ''' </summary>
    Dim frm As Object = New FrmValuationScreenThread

    Sub New(ByVal ASALID As String, ByRef frm As Form)
        InitializeComponent()
        strReportID = ASALID
        Me.frm = frm
    End Sub

    Private Sub frmEvaluatorRemarkEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillddlDropDown()
    End Sub
    Private Sub FillddlDropDown()
        Try
            'To fill dropdown for Reviewer Remarks Category
            oValuationData.OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = "sp_FillEvaluatorRemarksCategory"
            sqlDa.SelectCommand = sqlcmd
            sqlcmd.Connection = oValuationData.sqlcon

            ' Clearing first keeps a repeated fill from appending duplicate category rows to the
            ' cached table.
            If dset.Tables.Contains("Categorydata") Then
                dset.Tables("Categorydata").Clear()
            End If
            sqlDa.Fill(dset, "Categorydata")
            If Not dset.Tables("Categorydata").Rows.Count = 0 Then
                ddlReviewerRemarksCategory.DataSource = dset.Tables("Categorydata")
                ddlReviewerRemarksCategory.DisplayMember = ("REMARK_TYPE_DESC")
                ddlReviewerRemarksCategory.ValueMember = ("REMARK_TYPE_ID")
            Else
                ' With no rows, no data source is bound, so only this placeholder text shows.
                ddlReviewerRemarksCategory.Text = "--Select Type--"
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & "Error in Filling Dropdown for Reviewer Comment Type." & ex.Message)
        Finally
            If oValuationData.sqlcon.State = ConnectionState.Open Then
                oValuationData.CloseConnection()
            End If
        End Try
    End Sub
    Private Sub btnSubmitRemarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitRemarks.Click
        Try
            ' Index -1 (nothing chosen) and index 0 (the first bound row) are both refused here.
            If Not ddlReviewerRemarksCategory.SelectedIndex <= 0 Then

                ' The match is exact, so remark text of only spaces still passes for "Others".
                If ((ddlReviewerRemarksCategory.SelectedIndex > 0) AndAlso (ddlReviewerRemarksCategory.Text.Equals("Others")) AndAlso (txtReviewerRemarksValues.Text.Equals(String.Empty))) Then
                    MessageBox.Show("Remark field cannot be blank while opting for others.", "DVS")
                Else
                    oValuationData.OpenWriterConnection()
                    sqlcmd.Parameters.Clear()
                    sqlcmd.CommandTimeout = 300
                    sqlcmd.CommandType = CommandType.StoredProcedure
                    sqlcmd.CommandText = "sp_IUDEvaluatorRemarks"
                    sqlcmd.Parameters.AddWithValue("@EVL_REMARK_TYPE_ID", ddlReviewerRemarksCategory.SelectedValue.ToString.Trim)
                    sqlcmd.Parameters.AddWithValue("@EVL_REMARK_TXT", txtReviewerRemarksValues.Text.ToString)
                    sqlcmd.Parameters.AddWithValue("@AUTH_BY", Frmlogin.authorid)
                    sqlcmd.Parameters.AddWithValue("@ASAL_UNQ_NO", strReportID)
                    sqlDa.SelectCommand = sqlcmd
                    sqlcmd.Connection = oValuationData.sqlcon
                    sqlcmd.ExecuteNonQuery()
                    ' The flag is set before the refresh, so if the refresh throws, the catch
                    ' below skips the failure message because the remark is already written.
                    Me.Visible = False
                    boolStatus = True
                    frm.sp_RefreshApproverScreen()
                    Me.Dispose()
                End If
            Else
                MessageBox.Show("Please select any Remark from the Reviewer Comment Type.", "DVS")
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid & " Error While Submitting Reviewer Remarks." & ex.Message)
            If Not boolStatus Then
                MessageBox.Show("Remark could not be saved. Please try again.", "DVS")
            End If
        Finally
            ' This still runs after Me.Dispose, so the connection is closed only if it is still
            ' open.
            If oValuationData.sqlcon.State = ConnectionState.Open Then
                oValuationData.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub btnCancelRemarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelRemarks.Click
        Try
            Me.Visible = False
            ' Cancel sets the same flag as a successful submit, so the flag alone does not tell a
            ' save from a cancel.
            boolStatus = True
        Catch ex As Exception
            log.Error(Frmlogin.authorid & "Error in cancelling reviewer remark submit." & ex.Message)
        End Try
    End Sub
End Class
