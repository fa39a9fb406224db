' Fills an about form with the profile and course list of the author whose id is held in
' Frmlogin.authorid. On load, the profile comes from a stored procedure over the Valuation
' connection, or from an encrypted XML file beside the executable when Frmlogin.isOffline is set.
' The first row's columns are then written into labels. LoadCourses runs a second stored procedure
' into another table of the same shared DataSet and fills LBCourse. While the form is open, it is
' registered as a message filter that resets NetworkStatus.intEventcount on keyboard and mouse
' input.
Imports System.Data.SqlClient
Imports log4net
Imports App.Resources

Public Class FrmAboutEvaluator
    Implements IMessageFilter
#Region "Variable Declaration"
    ''' <summary>
    ''' cmd, adp and ds are shared by the load handler and LoadCourses, so each query clears the
    ''' parameters and its named table before refilling.
    ''' </summary>
    Private cmd As New SqlCommand
    Private adp As New SqlDataAdapter
    Private ds As New DataSet
    Private prm As New SqlParameter
    Private objqn As New QuestionNumber
    Dim DV As New Valuation
    Private ReadOnly log As ILog = LogManager.GetLogger(StringTable.DecodeString294())
#End Region

    Private Sub FrmAboutEvaluator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The filter is added here and removed in FormClosed, so PreFilterMessage sees application
        ' messages only while this form exists.
        Application.AddMessageFilter(Me)
        Try
            If Frmlogin.isOffline = False Then
                DV.OpenConnection()
                cmd.Parameters.Clear()
                ' Gives the procedure up to 300 seconds before the command times out.
                cmd.CommandTimeout = 300
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = StringTable.DecodeString274()
                cmd.Parameters.AddWithValue(StringTable.DecodeStringAt35682Length10(), Frmlogin.authorid)
                adp.SelectCommand = cmd
                cmd.Connection = DV.sqlcon
                ' Clearing the existing table first stops Fill from appending rows left over from
                ' an earlier load.
                If ds.Tables.Contains(StringTable.DecodeString275()) Then
                    ds.Tables(StringTable.DecodeString275()).Clear()
                End If
                adp.Fill(ds, StringTable.DecodeString275())
            Else
                Dim objxmlencypt As New CryptoXML.XMLEncryptor(StringTable.ReadTextAt202Len6(), StringTable.ReadTextAt202Len6())
                If ds.Tables.Contains(StringTable.DecodeString275()) Then
                    ds.Tables(StringTable.DecodeString275()).Clear()
                End If
                ' ds is replaced by the DataSet the decryptor returns, so the lookups below rely
                ' on that file holding a table under the same name.
                ds = objxmlencypt.ReadEncryptedXML(System.AppDomain.CurrentDomain.BaseDirectory & StringTable.ReadTextAt46594Len36())
            End If
            ' Only the first row is read, by column position: 0 for the id, 2 to 8 for
            ' qualification through country, and 9 for the college name; column 1 is skipped. With
            ' no rows, the labels keep their designer state.
            If ds.Tables(StringTable.DecodeString275()).Rows.Count > 0 Then
                lblauthorid.Visible = True
                lblqualification.Visible = True
                lbldesignation.Visible = True
                lblmailid.Visible = True
                lbladdress.Visible = True
                lblcity.Visible = True
                lblstate.Visible = True
                lblcountry.Visible = True
                lblauthorid.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(0).ToString.Trim
                lblqualification.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(2).ToString.Trim
                lbldesignation.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(3).ToString.Trim
                lblmailid.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(4).ToString.Trim
                lbladdress.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(5).ToString.Trim
                lblcity.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(6).ToString.Trim
                lblstate.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(7).ToString.Trim
                lblcountry.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(8).ToString.Trim
                lblbcollegename.Text = ds.Tables(StringTable.DecodeString275()).Rows(0).ItemArray(9).ToString.Trim
            End If
            ' Runs after the profile, whichever source supplied it, and manages its own
            ' connection.
            LoadCourses()
        Catch ex As Exception
            log.Error(Frmlogin.authorid + StringTable.DecodeString276() + ex.Message)
        Finally
            ' The state check means CloseConnection runs only when a connection is still open, for
            ' example not after the offline path.
            If DV.sqlcon.State = ConnectionState.Open Then
                DV.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub FrmAboutEvaluator_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.RemoveMessageFilter(Me)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Through the default form instance, Dispose followed by Show brings up a newly created
        ' parent page instead of the disposed one.
        FrmDVSParentPage.Dispose()
        FrmDVSParentPage.Show()
    End Sub

    Protected Sub LoadCourses()
        Try
            DV.OpenConnection()
            cmd.Parameters.Clear()
            cmd.CommandTimeout = 300
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = StringTable.DecodeString271()
            cmd.Parameters.AddWithValue(StringTable.DecodeStringAt28264Length10(), Frmlogin.authorid)
            adp.SelectCommand = cmd
            cmd.Connection = DV.sqlcon
            If ds.Tables.Contains(StringTable.DecodeStringAt31526Length20()) Then
                ds.Tables(StringTable.DecodeStringAt31526Length20()).Clear()
            End If
            adp.Fill(ds, StringTable.DecodeStringAt31526Length20())
            If ds.Tables(StringTable.DecodeStringAt31526Length20()).Rows.Count > 0 Then
                ' Each row's first column becomes one entry, added after any items LBCourse
                ' already holds.
                For i As Integer = 0 To ds.Tables(StringTable.DecodeStringAt31526Length20()).Rows.Count - 1
                    LBCourse.Items.Add(ds.Tables(StringTable.DecodeStringAt31526Length20()).Rows(i).ItemArray(0).ToString.Trim)
                Next
            Else
                ' With no course rows, the list is emptied and holds just one placeholder entry.
                LBCourse.Items.Clear()
                LBCourse.Items.Add(StringTable.DecodeString272())
            End If
        Catch ex As Exception
            log.Error(Frmlogin.authorid + StringTable.DecodeString273() + ex.Message)
        Finally
            If DV.sqlcon.State = ConnectionState.Open Then
                DV.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' These are the standard Win32 message codes for key presses, mouse movement, button presses
    ''' and wheel turns.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204
    Private Const WM_MBUTTONDOWN As Integer = &H207
    Private Const WM_XBUTTONDOWN As Integer = &H20B
    Private Const WM_MOUSEWHEEL As Integer = &H20A
    ''' <summary>
    ''' Any of the listed messages resets the counter to zero. Returning False for every message
    ''' lets each one continue to its normal handler.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        If (m.Msg = WM_MOUSEMOVE OrElse m.Msg = WM_KEYDOWN OrElse _
     m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_RBUTTONDOWN OrElse _
     m.Msg = WM_MBUTTONDOWN OrElse m.Msg = WM_XBUTTONDOWN OrElse _
     m.Msg = WM_MOUSEWHEEL) Then
            NetworkStatus.intEventcount = 0
        End If
        Return False
    End Function
End Class
