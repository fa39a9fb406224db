' Registers the local machine as an access point for a chosen college. On load it fills labels
' with the machine name, first MAC address and processor IDs and names read through WMI, binds the
' college list from a stored procedure, and sets the status text and register button from the
' machine's current access rights. BtnRegister_Click sends those label values, an access-point ID
' and the user's ID to a stored procedure on the writer connection. The form also installs itself
' as an application-wide message filter from Load until it is disposed, resetting a shared idle
' counter on user input.
Imports System.Security.Cryptography
Imports System.Management
Imports log4net
Imports Microsoft.Win32
Imports App.Resources

Public Class frmAccessPointRegistration
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter
#Region " Windows Form Designer generated code "

#Region "  Constants   "
    ''' <summary>
    ''' Window-message IDs checked in PreFilterMessage; any match counts as user activity.
    ''' </summary>
    Const AR_Click = 256
    Const COMMAND_MESSAGE = 512
    Const WM_LBUTTONDOWN = 513
    Const WM_RBUTTONDOWN = 516
    Const WM_MBUTTONDOWN = 519
    Const tvENDDRAG = 523
    Const ButtonClick = 522
#End Region

#Region " Variables   "
    ''' <summary>
    ''' Helper for machine data, access rights and database connections; its sqlcon is the
    ''' connection that every query here runs on.
    ''' </summary>
    Dim op As New Valuation
    ''' <summary>
    ''' One command, adapter and dataset serve both LoadColleges and registration, so each use
    ''' clears the command's parameters before adding its own.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    Dim da As New SqlClient.SqlDataAdapter
    Dim ds As New DataSet
    Dim accesspointid As String
    ' Create a logger for use in this class
    Private ReadOnly Log As ILog = LogManager.GetLogger(StringTable.DecodeString270())
#End Region

    Private Sub frmAccessPointRegistration_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancels the close only while Alt is the sole modifier held, which blocks Alt+F4; the
        ' exit and logout paths close the form by other means.
        If Control.ModifierKeys = Keys.Alt OrElse Control.ModifierKeys = Keys.F4 Then
            ' Cancel the Alt+F4.
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Form Load"
    Private Sub frmAccessPointRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load adds the filter and the Disposed handler removes it, so the filter lives exactly as
        ' long as the form.
        Application.AddMessageFilter(Me)
        Try
            lblsystemname.Text = System.Environment.MachineName.ToString
            Try
                lblmacid.Text = op.GetMacAdd()(0).ToString()
            Catch ex As Exception
                Log.Error(Frmlogin.authorid & StringTable.DecodeString248() & ex.Message)
                MessageBox.Show(StringTable.DecodeString249(), StringTable.ReadTextAt25814Len18())
                lblmacid.Text = StringTable.ReadTextAt2000Len2()
                ' Exit Sub leaves the whole handler, so processor data, the college list, the
                ' access-rights check and the logout/exit button choice are all skipped, and
                ' lblmacid keeps the marker that BtnRegister_Click refuses.
                Exit Sub
            End Try

            prtProcessorID()
            lblstatus.Text = ""

            LoadColleges()
            ' Index 0 acts as the "nothing chosen" entry; BtnRegister_Click rejects it.
            Me.ddlcollegenames.SelectedIndex = 0
            ' The access point name depends on the access rights of this machine
            Dim Access_Rights As String = op.getaccessrights()
            If Access_Rights = StringTable.StringAt18130Len8() Then
                lblaccesspoint.Text = StringTable.DecodeString250()
                BtnRegister.Visible = False
                ' The same login comparison decides below whether Logout or Exit is shown.
                If Frmlogin.Checklogin <> StringTable.ReadTextAt62Len2() Then
                    Me.Dispose()
                End If
            ElseIf Access_Rights = StringTable.StringAt75074Len10() Then
                lblaccesspoint.Text = StringTable.DecodeString234()
            ElseIf Access_Rights = StringTable.DecodeString251() Then
                lblaccesspoint.Text = StringTable.DecodeString232()
                BtnRegister.Visible = False
            End If

        Catch ex As Exception
            Log.Error(Frmlogin.authorid & StringTable.DecodeString252() & ex.Message)
        End Try
        If Frmlogin.Checklogin <> StringTable.ReadTextAt62Len2() Then
            btnLogout.Visible = True
        Else
            btnexit.Visible = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Processor data is read through late-bound WMI calls. Any failure is logged and leaves the
    ''' labels with their designer text. Load ignores the return value.
    ''' </summary>
    Private Function prtProcessorID() As String
        Dim sProcessors As String = ""
        Dim sProcessorName As String = ""
        Try

            Dim strmachine As String = StringTable.ReadTextAt82Len2()
            Dim objWmi As Object = GetObject(StringTable.DecodeString242() & strmachine & StringTable.DecodeString243())
            Dim colItems As Object = CallByName(objWmi, StringTable.DecodeString244(), CallType.Get, StringTable.DecodeString245())
            Dim objItem As Object
            For Each objItem In colItems
                sProcessors = sProcessors & StringTable.DecodeString246() & CallByName(objItem, StringTable.DecodeString247(), CallType.Get)
                sProcessorName = sProcessorName & StringTable.DecodeString246() & CallByName(objItem, StringTable.ReadTextAt10Len8(), CallType.Get)
            Next
            ' Each item is prefixed with a separator, so removing the first two characters strips
            ' the one before the first item; with no items the strings stay empty.
            If sProcessors.Length > 0 Then
                sProcessors = sProcessors.Substring(2)
            End If
            If sProcessorName.Length > 0 Then
                sProcessorName = sProcessorName.Substring(2)
            End If

            lblProcessorsID.Text = sProcessors
            lblProcessorsName.Text = sProcessorName
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & " prtProcessorID: " & ex.Message)
        End Try

        Return sProcessors
    End Function

#Region " College Name Loading "
    Protected Sub LoadColleges()
        Try
            op.OpenConnection()
            cmd.Parameters.Clear()
            cmd.CommandTimeout = 300
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = StringTable.DecodeString237()
            da.SelectCommand = cmd
            cmd.Connection = op.sqlcon
            ' Clearing an existing table before Fill stops a repeat load from appending duplicate
            ' rows.
            If ds.Tables.Contains(StringTable.DecodeString238()) Then
                ds.Tables(StringTable.DecodeString238()).Clear()
            End If
            da.Fill(ds, StringTable.DecodeString238())
            ' Binding happens only when rows came back; an empty result leaves the combo unbound.
            If ds.Tables(StringTable.DecodeString238()).Rows.Count <> 0 Then
                ddlcollegenames.DataSource = ds.Tables(StringTable.DecodeString238())
                ddlcollegenames.DisplayMember = StringTable.DecodeString239()
                ddlcollegenames.ValueMember = StringTable.DecodeString240()
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & StringTable.DecodeString241() & ex.Message)
        Finally
            ' Closed here whether the fill succeeded or failed.
            If op.sqlcon.State = ConnectionState.Open Then
                op.CloseConnection()
            End If
        End Try
    End Sub

#End Region

#Region " University/College Name Selected Index Changed "

    Private Sub ddlcollegenames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlcollegenames.SelectedIndexChanged

    End Sub

#End Region

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Dispose()

    End Sub

    Private Sub frmAccessPointRegistration_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        Application.RemoveMessageFilter(Me)
    End Sub

#Region " Heading Click "
    Private Sub BtnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegister.Click
        Try
            ' Registration needs a real college (index not 0) and a MAC address that was read
            ' successfully.
            If Me.ddlcollegenames.SelectedIndex <> 0 Then
                If lblmacid.Text <> StringTable.ReadTextAt2000Len2() Then

                    ' The access-point ID is fetched before the writer connection opens, keyed by
                    ' the selected college value.
                    accesspointid = op.GetAccID(ddlcollegenames.SelectedValue.ToString.Trim)

                    op.OpenWriterConnection()
                    cmd.Parameters.Clear()
                    cmd.CommandTimeout = 300
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = StringTable.DecodeString225()
                    cmd.Parameters.AddWithValue(StringTable.DecodeString226(), ddlcollegenames.SelectedValue.ToString.Trim)

                    cmd.Parameters.AddWithValue(StringTable.DecodeString227(), accesspointid)
                    cmd.Parameters.AddWithValue(StringTable.StringAt59542Len12(), lblmacid.Text.Trim)
                    cmd.Parameters.AddWithValue(StringTable.DecodeString228(), lblsystemname.Text.Trim)
                    cmd.Parameters.AddWithValue(StringTable.DecodeString229(), lblProcessorsID.Text.Trim)
                    cmd.Parameters.AddWithValue(StringTable.DecodeString230(), lblProcessorsName.Text.Trim)
                    ' The IP address is read through a late-bound property call on
                    ' NetworkStatus.strIPAdress.
                    cmd.Parameters.AddWithValue(StringTable.StringAt7272Len18(), CallByName(NetworkStatus.strIPAdress, StringTable.StringAt6854Len8(), CallType.Get))
                    cmd.Parameters.AddWithValue(StringTable.DecodeString231(), Frmlogin.authorid)
                    cmd.Connection = op.sqlcon
                    Try
                        cmd.ExecuteNonQuery()
                        ' Success shows the same status text as an already-registered machine in
                        ' Load and hides the button; failure shows the other Load status and keeps
                        ' it visible.
                        lblaccesspoint.Text = StringTable.DecodeString232()
                        BtnRegister.Visible = False
                    Catch ex As Exception
                        Log.Error(Frmlogin.authorid & StringTable.DecodeString233() & ex.Message)
                        lblaccesspoint.Text = StringTable.DecodeString234()
                        BtnRegister.Visible = True
                    Finally
                        ' Both this and the outer Finally check State, so the connection is closed
                        ' only once.
                        If op.sqlcon.State = ConnectionState.Open Then
                            op.CloseConnection()
                        End If
                    End Try
                Else
                    lblstatus.Text = StringTable.DecodeString235()
                End If
            Else
                MessageBox.Show(StringTable.DecodeString236(), StringTable.ReadTextAt25814Len18())
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid & StringTable.ReadTextAt1636Len4() & ex.Message)
        Finally
            If op.sqlcon.State = ConnectionState.Open Then
                op.CloseConnection()
            End If
        End Try
    End Sub
#End Region

    Private Sub btnLogout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLogout.Click
        logout()
    End Sub

    Private Sub logout()
        Dim execute As Integer
        ' MessageBox returns 6 for Yes and 7 for No; No does nothing.
        execute = MessageBox.Show(StringTable.DecodeText2682Len84(), StringTable.ReadTextAt25814Len18(), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Select Case execute
            Case 6
                Try
                    ' Offline sessions skip removing the lock entry and files, but the connection
                    ' is still closed and the login form closed.
                    If Frmlogin.isOffline = False Then
                        op.DeleteEntryFromLockingTable(Frmlogin.authorid)
                        op.deletefiles("")
                    End If
                Catch ex As Exception
                    Log.Error(Frmlogin.authorid & StringTable.DecodeText1024Len30() & ex.Message)
                Finally
                    op.sqlcon.Close()
                    op.sqlcon.Dispose()
                    FormClosingFunc()
                End Try
                FormClosingFunc()
            Case 7
        End Select
    End Sub

    Private Sub FormClosingFunc()
        My.Forms.Frmlogin.Close()
    End Sub
    ''' <summary>
    ''' The message IDs listed are Win32 key-down, mouse-move, mouse-button and mouse-wheel
    ''' messages; each one resets NetworkStatus.intEventcount, and returning False always lets the
    ''' message carry on to its target.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case COMMAND_MESSAGE, AR_Click, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, tvENDDRAG, ButtonClick
                NetworkStatus.intEventcount = 0
        End Select
        Return False
    End Function
End Class
