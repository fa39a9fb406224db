'*****************************************************************************************************/
'FrmTotalAnswerKey.vb
'Shows the answer key of the whole question paper. It is the file that the marking screens' answer
'key tab uses (answer folder, question paper id, PDF extension); when it is not on disk and the
'login is online it is fetched with the same procedure and parameter. The caption is the one the
'screens look for among the open forms, so only one copy is opened.
'*****************************************************************************************************/
Public Class FrmTotalAnswerKey
    Dim objValuation As New Valuation
    Dim strQPID As String
    Private ReadOnly logger As log4net.ILog = log4net.LogManager.GetLogger("FrmTotalAnswerKey")

    Public Sub New(ByVal strQPID As String, ByVal strcoursename As String)

        ' This call is required by the designer.
        InitializeComponent()

        lblCourseName.Text = strcoursename
        Me.strQPID = strQPID
    End Sub

    Private Sub FrmTotalAnswerKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strFolder As String = AppDomain.CurrentDomain.BaseDirectory & CStr(App.Resources.StringTable.ReadTextAt79086Len6())
        Dim strAnswerKey As String = strFolder & CStr(App.Resources.StringTable.ReadTextAt5074Len2()) & strQPID & CStr(App.Resources.StringTable.ReadTextAt79560Len8())
        Try
            If Not System.IO.File.Exists(strAnswerKey) And Frmlogin.isOffline = False Then
                objValuation.OpenConnection()
                Dim cmd As New SqlClient.SqlCommand(CStr(App.Resources.StringTable.ReadTextAt78812Len62()), objValuation.sqlcon)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = 300
                cmd.Parameters.AddWithValue(CStr(App.Resources.StringTable.ReadTextAt85808Len10()), strQPID)
                ' The file is column 0 of the first row.
                Dim fileBytes As Object = cmd.ExecuteScalar()
                If TypeOf fileBytes Is Byte() Then
                    System.IO.Directory.CreateDirectory(strFolder)
                    System.IO.File.WriteAllBytes(strAnswerKey, fileBytes)
                End If
            End If
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & ":" & ex.Message)
        Finally
            If objValuation.sqlcon.State = ConnectionState.Open Then objValuation.CloseConnection()
        End Try

        If System.IO.File.Exists(strAnswerKey) Then
            AxAcroPDF1.src = strAnswerKey
            AxAcroPDF1.setShowToolbar(False)
        Else
            MessageBox.Show(CStr(App.Resources.StringTable.ReadTextAt87620Len46()), CStr(App.Resources.StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.Close()
        End If
    End Sub
End Class
