Imports System.Data.SqlClient
Imports log4net

Public Class frmEvaluationDetailsRechecking

#Region "Variable"
    Dim sqlConnection1 As New SqlConnection
    Dim sqlCommand1 As New SqlCommand
    Dim sqlDataAdapter1 As New SqlDataAdapter

    ''' <summary>
    ''' hold the external details of the evaluator
    ''' </summary>
    ''' <remarks></remarks>
    Dim EXT_Verification As New Valuation

    ''' <summary>
    ''' logger for tracking errors
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly logger As ILog = LogManager.GetLogger(CStr(Global.App.Resources.StringTable.DecodeText60806Len60()))
#End Region

#Region "Events"

    Private Sub frmEvaluationDetailsRechecking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.Close()
        Catch ex As Exception
            ' The error is logged, not rethrown, so a failed close leaves the form open with no
            ' message shown.
            logger.Error(Frmlogin.authorid & ":" & ex.Message)
        End Try
    End Sub

    'BtnRecheck
    Private Sub btnRecheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecheck.Click
        Try
            ' This is set before Close so the value is already in place when closing events run
            ' and the caller resumes.
            Valuation.strroleid = "1"
            Me.Close()
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & ":" & ex.Message)
        End Try
    End Sub
#End Region

End Class
