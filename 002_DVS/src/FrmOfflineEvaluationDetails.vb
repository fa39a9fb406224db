Imports System.Data.OleDb
Public Class FrmOfflineEvaluationDetails

    Private dt As DataTable
    Private dc As DataColumn
    Private dr As DataRow
    Private drNew As DataRow
    Private drResults() As DataRow

    Public Sub New(ByVal drResult() As DataRow, ByVal coursename As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.drResults = drResult
        lblCourse.Text = coursename
        ' Must follow InitializeComponent and the drResults assignment; a Nothing array throws
        ' here.
        BindGrid()
    End Sub

    Private Sub BindGrid()
        CreateTable()
        Dim X As Integer
        X = 1

        ' adding regcode and marks
        For Each drItem As DataRow In drResults
            drNew = dt.NewRow
            drNew("SNO") = X
            ' Each source row needs SrCode and Marks columns, or this throws.
            drNew("SrCode") = drItem("SrCode")
            drNew("Marks") = drItem("Marks")
            X += 1
            dt.Rows.Add(drNew)
        Next

        dgvEvaluationDetails.DataSource = dt

    End Sub

    Protected Sub CreateTable()

        ' S.No. and Marks are numeric so they sort by value; SrCode holds strings.
        dt = New DataTable("Table1")
        dc = New DataColumn()
        dc.ColumnName = "SNO"
        dc.DataType = GetType(Integer)
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "SrCode"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Marks"
        dc.DataType = GetType(Decimal)
        dt.Columns.Add(dc)

    End Sub

End Class
