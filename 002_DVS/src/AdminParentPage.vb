''' <summary>
''' Hosts the administrator's screens one at a time inside the PBfrm panel. Each menu handler
''' creates a new child form, makes this form its MDI parent and maximizes it. It then calls
''' ClearScreens to remove and dispose the previous screen, adds the new form to the panel and shows
''' it. Registration is the exception: it opens as a modal dialog. Logging out closes both this form
''' and the login form.
''' </summary>
Public Class AdminParentPage
    Private Sub AdminParentPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failure while reading the version number is swallowed, so the label keeps its
        ' designer text and the form still opens.
        Try
            lblVersionNo.Text = VersionInfo.VersionNo
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ClearScreens()
        ' The array's upper bound is Count - 1, so it has exactly one slot per control. An empty
        ' panel gives a bound of -1, an empty array and no loop passes. Copying the controls out
        ' first lets the panel be cleared before anything is disposed, so disposal never walks the
        ' live collection.
        Dim oldScreens(Me.PBfrm.Controls.Count - 1) As Control
        Me.PBfrm.Controls.CopyTo(oldScreens, 0)
        Me.PBfrm.Controls.Clear()
        For Each oldScreen As Control In oldScreens
            ' Only the screen forms are disposed; the designer's own button in the panel is not.
            If TypeOf oldScreen Is Form Then oldScreen.Dispose()
        Next
    End Sub

    Private Sub btnLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogOut.Click
        ' This window is closed before the login form.
        Me.Close()
        Frmlogin.Close()
    End Sub

    Private Sub lblAuthorUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAuthorUnlock.Click
        Dim FrmUnlock As New FrmUnlockAuthors
        FrmUnlock.MdiParent = Me
        FrmUnlock.WindowState = FormWindowState.Maximized
        ' ClearScreens runs after the new form is built but before it is added, so the new form is
        ' not among the controls it disposes. The other screen handlers keep the same order.
        ClearScreens()
        Me.PBfrm.Controls.Add(FrmUnlock)
        FrmUnlock.Show()
    End Sub

    Private Sub lblresetpassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblresetpassword.Click
        Dim FrmResetPassword As New ResetPassword
        FrmResetPassword.MdiParent = Me
        FrmResetPassword.WindowState = FormWindowState.Maximized
        ClearScreens()
        Me.PBfrm.Controls.Add(FrmResetPassword)
        FrmResetPassword.Show()
    End Sub

    Private Sub lblConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfiguration.Click
        Dim frmAppsetting As New frmAppsettings
        frmAppsetting.MdiParent = Me
        frmAppsetting.WindowState = FormWindowState.Maximized
        ClearScreens()
        Me.PBfrm.Controls.Add(frmAppsetting)
        frmAppsetting.Show()
    End Sub

    Private Sub lblViewAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblViewAS.Click
        Dim frmAnnotationSelection As New frmAnnotationSelection
        frmAnnotationSelection.MdiParent = Me
        frmAnnotationSelection.WindowState = FormWindowState.Maximized
        ClearScreens()
        Me.PBfrm.Controls.Add(frmAnnotationSelection)
        frmAnnotationSelection.Show()
    End Sub

    Private Sub lblQuestionDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblQuestionDetails.Click
        Dim frmQuestionDetails As New frmViewQuestionDetails
        frmQuestionDetails.MdiParent = Me
        frmQuestionDetails.WindowState = FormWindowState.Maximized
        ClearScreens()
        Me.PBfrm.Controls.Add(frmQuestionDetails)
        frmQuestionDetails.Show()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Dim frmClearOfflineFiles As New frmClearOfflineFiles()
        frmClearOfflineFiles.MdiParent = Me
        frmClearOfflineFiles.WindowState = FormWindowState.Maximized
        ClearScreens()
        Me.PBfrm.Controls.Add(frmClearOfflineFiles)
        frmClearOfflineFiles.Show()
    End Sub

    Private Sub btnBatchApp_Click(sender as Object, e as System.EventArgs) Handles btnBatchApp.Click
        
            Dim frmBatchAnnotationCreation as New frmBatchAnnotationCreation
            frmBatchAnnotationCreation.MdiParent = Me
            frmBatchAnnotationCreation.WindowState = FormWindowState.Maximized
            ClearScreens()
            Me.PBfrm.Controls.Add(frmBatchAnnotationCreation)
            frmBatchAnnotationCreation.Show()

    End Sub

    Private Sub btnPDFConversion_Click(sender As Object, e As System.EventArgs) Handles btnPDFConversion.Click
        Dim frmpdfconversion as New frmpdfconversion
        frmpdfconversion.MdiParent=me
        frmpdfconversion.WindowState=FormWindowState.Maximized
        ClearScreens()
        Me.PBfrm.Controls.Add(frmpdfconversion)
        frmpdfconversion.Show()
        
    End Sub

    Private Sub LbtnRegistration_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LbtnRegistration.LinkClicked
        ' Unlike the other screens, registration opens with ShowDialog on the default form
        ' instance. It blocks this window until closed and leaves the panel's current screen in
        ' place.
        frmAccessPointRegistration.ShowDialog()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub


End Class
