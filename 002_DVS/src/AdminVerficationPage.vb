''' <summary>
''' Hosts administrator tool screens one at a time inside the PBfrm panel. Each tool handler builds
''' a fresh form, makes it a maximized MDI child of this window, empties the panel through
''' ClearPage, and only then adds and shows the new form. The previous tool is therefore disposed
''' before the next one appears. Logging out closes this window and the login form together.
''' </summary>
Public Class AdminVerficationPage

    Private Sub AdminVerficationPage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Any failure while reading the version is swallowed, so the window still loads and
            ' the label keeps its designer text.
            lblVersionNo.Text = VersionInfo.VersionNo
        Catch ex As Exception

        End Try
    End Sub
 



    Private Sub btnLogOut_Click(sender As Object, e As EventArgs) Handles btnLogOut.Click
        Me.Close()
        ' Frmlogin is closed after this window rather than shown again.
        Frmlogin.Close()
    End Sub

    Private Sub btn_Unlock(sender As Object, e As EventArgs)
        Dim frm As New FrmUnlockAuthors
        ' Setting MdiParent makes the form non-top-level, which is what allows it to be added to
        ' PBfrm's control collection below.
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub

    Private Sub btn_ResetPassword(sender As Object, e As EventArgs)
        Dim frm As New ResetPassword
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub

    Private Sub btn_AppSetup(sender As Object, e As EventArgs)
        Dim frm As New frmAppsettings
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub
    Private Sub btn_viewannotate(sender As Object, e As EventArgs) Handles lblViewAS.Click
        Dim frm As New frmAnnotationSelection
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub
    Private Sub btn_ViewQuestionDetails(sender As Object, e As EventArgs)
        Dim frm As New frmViewQuestionDetails
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub

    Private Sub btn_ClearOfflineFiles(sender As Object, e As EventArgs)
        Dim frm As New frmClearOfflineFiles
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub


    Private Sub btn_BatchAnnotationCreation(sender As Object, e As EventArgs)
        Dim frm As New frmBatchAnnotationCreation
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub

    Private Sub btn_OnlinePDFConversion(sender As Object, e As EventArgs)
        Dim frm As New frmpdfconversion
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Maximized
        ClearPage()
        PBfrm.Controls.Add(frm)
        frm.Show()
    End Sub

    Private Sub ClearPage()
        ' The controls are copied to an array before clearing because disposing a control removes
        ' it from its parent's collection, which would change that collection during the loop.
        ' With an empty panel the array bound is -1, so the array is empty and nothing is
        ' disposed.
        Dim pages(PBfrm.Controls.Count - 1) As Control
        PBfrm.Controls.CopyTo(pages, 0)
        PBfrm.Controls.Clear()
        For Each page As Control In pages
            page.Dispose()
        Next
    End Sub

End Class
