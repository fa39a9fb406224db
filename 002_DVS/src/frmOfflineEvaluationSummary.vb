' Shows a per-subject summary of offline evaluation progress for the logged-in faculty member. On
' load it fills the header labels from an encrypted faculty file and a plain allocation XML file,
' then decrypts two more dataset files, and finally counts rows per course to bind a grid of
' allocated, evaluated, partially evaluated and pending papers. The three dataset fields are
' shared state: they must be filled before the grid is built, and the grid click handler reuses
' the evaluated-papers dataset to open a detail dialog for one course. Each loader, the grid
' builder and the click handler log and swallow their own exceptions.
Imports System.ComponentModel
Imports System.IO
Imports CryptoXML
Imports log4net

Public Class frmOfflineEvaluationSummary
    ''' <summary>
    ''' frmOfflineEvaluationSummary used to provide list of coures details.
    ''' </summary>
#Region "Global variables declaration"
    Private Const szPrivate_Key As String = "DVS"
    Private Const szKeyValueDirectory As String = "KeyValue"
    Private Const szAllocatedData As String = "AllocatedData"
    Private Const szEvaluationData As String = "EvaluationData"
    Private Const szPaperAllocationData As String = "PaperAllocationData"
    Private Const szPartialyEvaluatedData As String = "PartialyEvaluatedData"
    Private ReadOnly Log As ILog = LogManager.GetLogger("frmOfflineEvaluationSummary")
    ''' <summary>
    ''' One encryptor instance, built from the same constant for both arguments, decrypts every .bin
    ''' file this form reads.
    ''' </summary>
    Dim xenc As New XMLEncryptor(szPrivate_Key, szPrivate_Key)
    Private sDVSPath As String
    Dim dtEvaluationSummary As New DataTable
    Dim dcColumnName As New DataColumn
    Dim drowEvaluationSummary As DataRow
    ''' <summary>
    ''' These datasets start empty, so when a file is missing, Tables.Contains returns False and
    ''' that course count stays zero instead of failing.
    ''' </summary>
    Dim dsEvaluatedPapers As New DataSet
    Dim dsPaperAllocation As New DataSet
    Dim dsFacultyCoursesList As New DataSet
#End Region
    ''' <summary>
    ''' The order matters: assignLogininfo fills dsFacultyCoursesList and evaluationSummaryDetails
    ''' fills the other two datasets, and createDatatabletoshow reads all three.
    ''' </summary>
    Private Sub frmOfflineEvaluationSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        assignLogininfo()
        evaluationSummaryDetails()
        createDatatabletoshow()
    End Sub

    ''' <summary>
    ''' evaluation progress details.
    ''' </summary>
    Private Sub assignLogininfo()
        Try
            lblFacultyID.Text = Frmlogin.authorid
            ' The faculty file supplies the name label and the course list that later drives the
            ' grid rows.
            Dim sfacultyinfoPath As String = AppDomain.CurrentDomain.BaseDirectory + szKeyValueDirectory + "\" + "FacultyIdentity.bin"
            If File.Exists(sfacultyinfoPath) Then
                dsFacultyCoursesList = xenc.ReadEncryptedXML(sfacultyinfoPath)
                If dsFacultyCoursesList.Tables.Contains("FacultyDetails") Then
                    If dsFacultyCoursesList.Tables("FacultyDetails").Rows.Count <> 0 Then
                        lblFacultyName.Text = dsFacultyCoursesList.Tables("FacultyDetails").Rows(0)(0).ToString.Trim
                    End If
                End If
                If dsFacultyCoursesList.Tables.Contains("CourseDetails") Then
                    ' Row 0 of CourseDetails is not counted as a subject, matching the loop in
                    ' createDatatabletoshow that starts at 1; for example, 4 rows give 3 subjects.
                    lblNoOFSubjects.Text = dsFacultyCoursesList.Tables("CourseDetails").Rows.Count - 1
                End If
            End If
            If File.Exists(AppDomain.CurrentDomain.BaseDirectory + szKeyValueDirectory + "\" + "AllocatedPapersData.xml") Then
                Dim dsEvaluatorAllocatedPapers As New DataSet
                Dim xmlSettings As New System.Xml.XmlReaderSettings
                ' Parsing rejects DTDs and resolves no external resources while the plain XML file
                ' is read.
                xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                xmlSettings.XmlResolver = Nothing
                Using xmlReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(AppDomain.CurrentDomain.BaseDirectory + szKeyValueDirectory + "\" + "AllocatedPapersData.xml", xmlSettings)
                    dsEvaluatorAllocatedPapers.ReadXml(xmlReader)
                End Using
                ' If the file has no AllocatedData table, this lookup throws, the exception is
                ' logged and the label keeps its designer text; an empty table also leaves the
                ' label unchanged.
                If dsEvaluatorAllocatedPapers.Tables(szAllocatedData).Rows.Count <> 0 Then
                    lblTotalPapers.Text = dsEvaluatorAllocatedPapers.Tables(szAllocatedData).Rows.Count
                End If
            End If
        Catch AssignLoginInfoException As Exception
            Log.Error(Frmlogin.authorid + "Exception in frmEvaluationSummary --> assignLogininfo() --> " + AssignLoginInfoException.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the two dataset fields that supply the evaluated and partially evaluated counts; a
    ''' missing file leaves the matching field as an empty dataset.
    ''' </summary>
    Private Sub evaluationSummaryDetails()
        Try

            Dim sPaperDetailspath As String = AppDomain.CurrentDomain.BaseDirectory + szKeyValueDirectory + "\" + "PaperAllocation.bin"
            Dim sEvaluatedDetailspath As String = AppDomain.CurrentDomain.BaseDirectory + szKeyValueDirectory + "\" + "Evaluatedpapers.bin"
            If (File.Exists(sPaperDetailspath)) Then
                dsEvaluatedPapers = xenc.ReadEncryptedXML(sPaperDetailspath)
            End If
            If (File.Exists(sEvaluatedDetailspath)) Then
                dsPaperAllocation = xenc.ReadEncryptedXML(sEvaluatedDetailspath)
            End If
        Catch evaluatiionSummary As Exception
            Log.Error(Frmlogin.authorid + "Exception in frmOfflineEvaluationSummary -->  Evaluationsummary() --" + evaluatiionSummary.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new table each call; these column names must match the Item keys used when rows are
    ''' filled and the Cells lookups in the click handler. The columns are untyped, so the counts
    ''' are stored as strings.
    ''' </summary>
    Private Sub CreateDataTable()
        dtEvaluationSummary = New DataTable("dtEvaluationSummaryDetails")
        dcColumnName = New DataColumn
        dcColumnName.ColumnName = "Subject"
        dtEvaluationSummary.Columns.Add(dcColumnName)
        dcColumnName = New DataColumn
        dcColumnName.ColumnName = "Allocated"
        dtEvaluationSummary.Columns.Add(dcColumnName)
        dcColumnName = New DataColumn
        dcColumnName.ColumnName = "Evaluated"
        dtEvaluationSummary.Columns.Add(dcColumnName)
        dcColumnName = New DataColumn
        dcColumnName.ColumnName = "PartialyEvaluated"
        dtEvaluationSummary.Columns.Add(dcColumnName)
        dcColumnName = New DataColumn
        dcColumnName.ColumnName = "Pending"
        dtEvaluationSummary.Columns.Add(dcColumnName)
        dcColumnName = New DataColumn
        dcColumnName.ColumnName = "CourseID"
        dtEvaluationSummary.Columns.Add(dcColumnName)
    End Sub
    Private Sub createDatatabletoshow()
        Try
            CreateDataTable()
            Dim iCount As Integer
            Dim iAllocated As Integer = 0
            Dim iEvaluated As Integer = 0
            Dim iPartiallyEvaluated As Integer = 0
            Dim sCourseID As String = String.Empty
            Dim sCoursename As String = String.Empty
            If dsFacultyCoursesList.Tables.Contains("CourseDetails") Then
                ' Row 0 is skipped here, as in the subject count label; column 1 holds the course
                ' ID and column 0 the course name.
                For iCount = 1 To dsFacultyCoursesList.Tables("CourseDetails").Rows.Count - 1
                    sCourseID = dsFacultyCoursesList.Tables("CourseDetails").Rows(iCount).Item(1)
                    sCoursename = dsFacultyCoursesList.Tables("CourseDetails").Rows(iCount).Item(0)
                    Dim drArrayEvaluatedPaperSearch() As DataRow
                    Dim drArrayPartiallyEvaluatedPaperSearch() As DataRow
                    Dim drArrayTotalPaperSearch() As DataRow
                    ' The counters are reset for each course so that a course with no matching
                    ' rows shows zero rather than the previous course's values.
                    iEvaluated = 0
                    iPartiallyEvaluated = 0
                    iAllocated = 0
                    If dsEvaluatedPapers.Tables.Contains(szEvaluationData) Then
                        If Not dsEvaluatedPapers.Tables(szEvaluationData).Rows.Count = 0 Then
                            ' Single quotes are doubled to escape the value inside the Select
                            ' filter literal, so a course ID such as AB'1 becomes 'AB''1'.
                            drArrayEvaluatedPaperSearch = dsEvaluatedPapers.Tables(szEvaluationData).Select("CourseID = '" & Replace(sCourseID, "'", "''") & "'")
                            iEvaluated = drArrayEvaluatedPaperSearch.Length
                        End If
                    End If
                    If dsPaperAllocation.Tables.Contains(szPartialyEvaluatedData) Then
                        If Not dsPaperAllocation.Tables(szPartialyEvaluatedData).Rows.Count = 0 Then
                            drArrayPartiallyEvaluatedPaperSearch = dsPaperAllocation.Tables(szPartialyEvaluatedData).Select("CourseID = '" & Replace(sCourseID, "'", "''") & "'")
                            iPartiallyEvaluated = drArrayPartiallyEvaluatedPaperSearch.Length
                        End If
                    End If
                    ' The faculty dataset must contain a PaperAllocationData table; otherwise this
                    ' throws, the exception is logged and the grid is never bound.
                    If dsFacultyCoursesList.Tables(szPaperAllocationData).Rows.Count > 0 Then
                        drArrayTotalPaperSearch = dsFacultyCoursesList.Tables(szPaperAllocationData).Select("CourseID='" & Replace(sCourseID, "'", "''") & "'")
                        iAllocated = drArrayTotalPaperSearch.Length
                    End If
                    drowEvaluationSummary = dtEvaluationSummary.NewRow
                    drowEvaluationSummary.Item("Subject") = sCoursename
                    drowEvaluationSummary.Item("Allocated") = iAllocated
                    drowEvaluationSummary.Item("Evaluated") = iEvaluated
                    drowEvaluationSummary.Item("PartialyEvaluated") = iPartiallyEvaluated
                    ' Pending is what remains after both kinds of evaluation, for example 10
                    ' allocated minus (6 evaluated plus 2 partially evaluated) gives 2.
                    drowEvaluationSummary.Item("Pending") = iAllocated - (iEvaluated + iPartiallyEvaluated)
                    drowEvaluationSummary.Item("CourseID") = sCourseID
                    dtEvaluationSummary.Rows.Add(drowEvaluationSummary)
                Next
                ' The grid is bound only when CourseDetails exists, so without it the grid stays
                ' empty.
                dgvEvaluationSummary.DataSource = dtEvaluationSummary
            End If
        Catch createTableException As Exception
            Log.Error(Frmlogin.authorid + "Exception In frmEvaluationSummary --> createDatatabletoshow() --" + createTableException.Message)
        End Try
    End Sub
    'To show corresponding subject wise data on click of view link in datagridview.
    Private Sub dgvEvaluationSummary_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvEvaluationSummary.CellContentClick
        Try
            ' Only clicks in the first column open the details dialog; the course ID and name are
            ' read back from the bound columns of the clicked row.
            If e.ColumnIndex = 0 And dgvEvaluationSummary.Rows.Count > 0 Then
                Dim sCourseID As String = dgvEvaluationSummary.Rows(e.RowIndex).Cells("CourseID").Value
                Dim sCoursename As String = dgvEvaluationSummary.Rows(e.RowIndex).Cells("Subject").Value
                ' This needs the EvaluationData table to exist; if it is missing, the exception is
                ' logged. If the table exists but is empty, nothing is shown and no message
                ' appears.
                If Not dsEvaluatedPapers.Tables(szEvaluationData).Rows.Count = 0 Then
                    Dim drarayTotalpapers() As DataRow
                    drarayTotalpapers = dsEvaluatedPapers.Tables(szEvaluationData).Select("CourseID = '" & Replace(sCourseID, "'", "''") & "'")
                    If Not drarayTotalpapers.Length = 0 Then
                        ' The detail form gets only the rows that matched this course, plus the
                        ' course name, and is shown modally, so the summary waits until it closes.
                        Dim objEvaluationdetailSummary As New FrmOfflineEvaluationDetails(drarayTotalpapers, sCoursename)
                        objEvaluationdetailSummary.ShowDialog()
                    Else
                        MsgBox("There are no details to show", , "Information")
                    End If
                End If
            End If
        Catch ex As Exception
            Log.Error(Frmlogin.authorid + "Exception in frmOfflineEvaluationSummary --> dgvEvaluationSummary_CellContentClick() --" + ex.Message)
        End Try
    End Sub

End Class
