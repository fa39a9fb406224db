' Lets the user pick one completion reason for a module, then records it through a stored
' procedure. On load, the reasons are fetched into a DataSet and shown as label and radio-button
' rows inside PBReasons. Clicking a radio button stores its Name in remark and shows the free-text
' box when that Name equals a configured app setting. Submit checks the choice, writes the module
' ID, author ID, remark and free text, then disposes the form.
Imports System.Data.SqlClient
Imports System.Configuration
Imports App.Resources

Public Class FrmValuationCompletion
    Dim sqlcon As New SqlConnection
    ''' <summary>
    ''' One command and adapter are reused by both LoadReasons and BtnSubmit_Click, so each clears
    ''' Parameters and resets its connection before use.
    ''' </summary>
    Dim sqlcmd As New SqlCommand
    Dim sqladp As New SqlDataAdapter
    Dim dsReasons As New DataSet
    Dim connectionstring As String
    Dim objQuestionNumber As New QuestionNumber
    Dim objValuation As New Valuation
    ''' <summary>
    ''' A form-level field serves as the loop counter in LoadReasons, so the row index is shared
    ''' rather than local.
    ''' </summary>
    Dim rowpos As Integer
    ''' <summary>
    ''' Holds the Name of the last clicked radio button, which is the second column of the chosen
    ''' reason row, and is sent as the reason parameter.
    ''' </summary>
    Dim remark As String
    ''' <summary>
    ''' Starts with the same value optionname starts with and changes only after a successful
    ''' submit.
    ''' </summary>
    Public flag As String = CStr(StringTable.ReadTextAt10Len2())

#Region " Exception Logging Variables and Methods "
    ' Initialize Apache Log4Net for logging exceptions
    Private ReadOnly logger As log4net.ILog = log4net.LogManager.GetLogger(CStr(StringTable.DecodeStringAt8714Length44()))
    ''' <summary>
    ''' Toggles between two StringTable values: it takes the second one only while the configured
    ''' reason is selected, and Submit then requires the free text.
    ''' </summary>
    Private optionname As String = CStr(StringTable.ReadTextAt10Len2())
#End Region

    ''' <summary>
    ''' Opens a fresh writer connection that BtnSubmit_Click closes in its Finally block.
    ''' </summary>
    Private Sub Connection()
        connectionstring = objQuestionNumber.GetwriterConnectionString
        sqlcon = New SqlConnection(connectionstring)
        sqlcon.Open()
    End Sub

    Dim ModuleID As String
    Public Sub New(ByVal ASID As String)

        ' This call is required by the designer.
        InitializeComponent()
        ModuleID = ASID
        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Loads the reasons through objValuation's connection rather than the writer connection used
    ''' for submitting.
    ''' </summary>
    Protected Sub LoadReasons()
        Try
            objValuation.OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeStringAt7632Length76())
            sqladp.SelectCommand = sqlcmd
            sqlcmd.Connection = objValuation.sqlcon
            ' Clearing an existing table stops a repeated Fill from appending duplicate rows.
            If dsReasons.Tables.Contains(CStr(StringTable.DecodeStringAt6140Length14())) = True Then
                dsReasons.Tables(CStr(StringTable.DecodeStringAt6140Length14())).Clear()
            End If
            sqladp.Fill(dsReasons, CStr(StringTable.DecodeStringAt6140Length14()))

            If dsReasons.Tables(CStr(StringTable.DecodeStringAt6140Length14())).Rows.Count <> 0 Then
                Dim Reasons As New TableLayoutPanel
                Reasons.ColumnCount = 2
                ' One layout row per reason: column 0 holds the label and column 1 holds the radio
                ' button.
                Reasons.RowCount = dsReasons.Tables(CStr(StringTable.DecodeStringAt6140Length14())).Rows.Count

                Reasons.Width = PBReasons.Width - 20
                For rowpos = 0 To dsReasons.Tables(CStr(StringTable.DecodeStringAt6140Length14())).Rows.Count - 1
                    Dim lbl As New Label
                    lbl.Font = New Font(lbl.Font, lbl.Font.Style Or FontStyle.Bold)
                    lbl.ForeColor = Color.DarkBlue
                    lbl.Width = 550
                    lbl.Text = dsReasons.Tables(CStr(StringTable.DecodeStringAt6140Length14())).Rows(rowpos).Item(0).ToString
                    lbl.TextAlign = ContentAlignment.BottomLeft
                    Dim rbReason As New RadioButton
                    AddHandler rbReason.Click, AddressOf OnReasonClick
                    rbReason.Anchor = AnchorStyles.Top
                    ' The radio button's Name carries the reason value that OnReasonClick copies
                    ' into remark.
                    rbReason.Name = dsReasons.Tables(CStr(StringTable.DecodeStringAt6140Length14())).Rows(rowpos).Item(1).ToString
                    Reasons.Controls.Add(lbl, 0, rowpos)
                    Reasons.Controls.Add(rbReason, 1, rowpos)
                    ' Height grows by one label height per row from the panel's default height, so
                    ' five reasons add five label heights.
                    Reasons.Height = Reasons.Height + lbl.Height
                Next

                ' Scrolling is turned on only when the generated table is taller than PBReasons.
                If Reasons.Height > PBReasons.Height Then
                    PBReasons.AutoScroll = True
                    PBReasons.VerticalScroll.Enabled = True
                    PBReasons.HorizontalScroll.Enabled = False
                End If
                PBReasons.Controls.Add(Reasons)
            End If

        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt5922Length30()) & ex.Message)
            Exit Sub
        Finally
            objValuation.CloseConnection()
        End Try

    End Sub

    Protected Sub OnReasonClick(ByVal sender As Object, ByVal E As EventArgs) Handles Me.Click
        Dim rbReason As RadioButton
        Try
            rbReason = sender
            remark = rbReason.Name

            ' Only the reason whose Name equals the app setting shows the extra text box and sets
            ' optionname to the value Submit checks.
            If rbReason.Name = ConfigurationSettings.AppSettings(CStr(StringTable.DecodeStringAt5186Length16())) Then
                lblReason.Visible = True
                txtOthers.Visible = True
                optionname = CStr(StringTable.ReadTextAt1378Len2())
            Else
                lblReason.Visible = False
                txtOthers.Visible = False
                optionname = CStr(StringTable.ReadTextAt10Len2())
            End If
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt4610Length24()) & ex.Message)
        End Try
    End Sub

    Private Sub BtnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSubmit.Click
        Try
            ' The configured reason needs non-blank text; text made only of spaces fails after
            ' Trim.
            If optionname = CStr(StringTable.ReadTextAt1378Len2()) AndAlso txtOthers.Text.Trim.Length = 0 Then
                MessageBox.Show(CStr(StringTable.DecodeStringAt3848Length38()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' In VB, an unset string compares equal to Nothing, so submitting before any radio
            ' click shows a message and writes nothing.
            If remark = Nothing Then
                MessageBox.Show(CStr(StringTable.DecodeStringAt2882Length154()), CStr(StringTable.ReadTextAt25814Len18()), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Connection()
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = CStr(StringTable.DecodeStringAt89598Length88())
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt87666Len10()), ModuleID)
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt87434Length10()), Frmlogin.authorid)
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt87266Length12()), remark)
                ' The free text is sent even when the box is hidden, so it carries whatever was
                ' typed before.
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt87158Length14()), txtOthers.Text)
                sqladp.SelectCommand = sqlcmd
                sqlcmd.Connection = sqlcon
                sqlcmd.ExecuteNonQuery()
                ' flag changes only after ExecuteNonQuery succeeds; a failure is logged and leaves
                ' flag at its starting value.
                flag = CStr(StringTable.ReadTextAt1378Len2())
                Me.Dispose()
            End If
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.DecodeStringAt86848Length38()) & ex.Message)
        Finally
            ' Runs on every path, including the validation exits that never open the connection.
            sqlcon.Close()
        End Try
    End Sub

    Private Sub FrmValuationCompletion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadReasons()
        Catch ex As Exception
            logger.Error(Frmlogin.authorid & CStr(StringTable.ReadTextAt1636Len4()) & ex.Message)
        End Try
    End Sub
End Class
