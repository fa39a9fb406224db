Public Class FrmWelcomePage
    '*****************************************************************************************************/
    'FrmWelcomePage.vb
    'Home page of the parent page: greets the examiner and shows the parent's toolbar buttons, which
    'start hidden and are hidden again by the Home button before this page opens
    '*****************************************************************************************************/

    Private Sub FrmWelcomePage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objParent As FrmDVSParentPage = CType(Me.MdiParent, FrmDVSParentPage)
        lblWelcome.Text = "Welcome " & objParent.lblauthorname.Text
        lblUniversityName.Text = Valuation.strUniversityname
        lblContactDetails.Text = Valuation.strContactDetails
        ' The buttons that DisableControl hides; each one's click still checks its own settings.
        objParent.BtnProfile.Visible = True
        objParent.BtnStartValuation.Visible = True
        objParent.BtnSummary.Visible = True
        objParent.BtnAllocation.Visible = True
        objParent.btnChangePassword.Visible = True
        objParent.btnDeAllocation.Visible = True
        ' Download and FAQ have their own settings for showing the button.
        objParent.btnDownload.Visible = (Valuation.strEnableDownloadButton = CStr(App.Resources.StringTable.ReadTextAt1378Len2()))
        objParent.FaqButton.Visible = (Valuation.strEnableFAQButton = CStr(App.Resources.StringTable.ReadTextAt1378Len2()))
        objParent.LbtnRegistration.Visible = True
    End Sub
End Class
