' Runs a batch image download on a background worker and reports its progress through a timer. The
' download button starts the worker, whose DoWork hands the login author id and the bitonal
' setting to a downloader object. The timer polls that class's shared counters to update the
' labels and the progress bar, and stops itself once the counts match. Shared fields keep the
' progress and a started marker across form instances, so activating the form again restores the
' bar and resumes polling. A separate routine saves the offline evaluation dataset as an encrypted
' XML file.
Imports DVSComponents
Imports System.Threading
Imports App.Resources

''' <summary>
''' This Class Handles the coding section where the images for the user's designation are to be downloaded
''' </summary>
Public Class frmBatchImageDownload
    Dim objQN As QuestionNumber
    Dim CurrentRectangle As Rectangle
    Dim objBatachImageDownload As New clsBatchImageDownloading
    ''' <summary>
    ''' These values are Shared, so they outlive any one form instance and carry progress over when
    ''' the form is reopened.
    ''' </summary>
    Shared progress As Double
    Shared tempprogress As Double
    Shared TotalProgress As Double
    ''' <summary>
    ''' Last whole-number bar value, which Activated uses to restore the bar.
    ''' </summary>
    Shared Loaderstep As Integer
    ''' <summary>
    ''' A non-empty value marks that a download has been started in this session.
    ''' </summary>
    Shared Msg As String

    ''' <summary>
    ''' This Event handles to Invoke ALL method of clsbatchimagedownloading class
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DownloadImages(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwDownloadImages.DoWork

        ' Runs on the worker thread, and the worker stays busy until this call returns.
        objBatachImageDownload.btnDownload_Click(Frmlogin.authorid, Valuation.intBitonal)
    End Sub

    ''' <summary>
    ''' This Event handles the Timer Tick event 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmDownload_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmDownloading.Tick
        Dim TempTotalPage As Double
        Dim ProgressStep As Double

        Try
            ' The check avoids dividing by zero; with no total, progress keeps its previous value.
            ' For example, 30 of 120 images gives 25.
            If clsBatchImageDownloading.totalImageTobeDownloaded <> 0 Then
                progress = (clsBatchImageDownloading.ImagesDownloaded / clsBatchImageDownloading.totalImageTobeDownloaded) * 100
            End If

            ' Equal counts, including both being zero, end polling and re-enable the button. The
            ' message depends on whether anything was to be downloaded.
            If clsBatchImageDownloading.ImagesDownloaded = clsBatchImageDownloading.totalImageTobeDownloaded Then
                Me.pbDownloadProgress.Enabled = False
                btnDownload.Enabled = True

                If clsBatchImageDownloading.totalImageTobeDownloaded <> 0 Then
                    lblMessage.Text = My.Resources.Resource.frmBatchImageDownVal1
                Else
                    lblMessage.Text = My.Resources.Resource.frmBatchImageDownVal2
                End If
                tmDownloading.Enabled = False
            End If
            lblFilesToBeDownload.Text = My.Resources.Resource.frmBatchImageDownVal3 & clsBatchImageDownloading.totalImageTobeDownloaded
            ' Approximate size is 2.4 per 40 images, so 200 images gives 12.
            TempTotalPage = 2.4 * (clsBatchImageDownloading.totalImageTobeDownloaded / 40)
            lblApproxSize.Text = My.Resources.Resource.frmBatchImageDownVal4 & TempTotalPage
            ' Only the change since the last tick is added, so the shared total keeps growing from
            ' where an earlier instance left it. A move from 25 to 40 adds 15.
            ProgressStep = progress - tempprogress
            TotalProgress += ProgressStep
            Me.pbDownloadProgress.Value = Convert.ToInt32(Math.Round(TotalProgress))
            Loaderstep = pbDownloadProgress.Value
            tempprogress = progress
            lblTotalDownload.Text = My.Resources.Resource.frmBatchImageDownVal5 + Convert.ToString(clsBatchImageDownloading.ImagesDownloaded)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This Event handles call the bkgndowrkwr of DownloadImages
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        lblMsg.Visible = False
        ' Nothing starts when there is no network connection.
        If NetworkStatus.IsConnected() Then
            ' The count and size labels are shown only when the offline evaluation flag matches
            ' the resource's yes value in upper case.
            If Valuation.strisOfflineEvaluationAllowed.ToUpper = My.Resources.Resource.frmBatchImageDownYes Then
                lblTotalDownload.Visible = True
                lblApproxSize.Visible = True
                lblFilesToBeDownload.Visible = True
            End If
            Msg = My.Resources.Resource.frmBatchImageDown0
            ' The button is disabled before RunWorkerAsync because that call throws if the worker
            ' is already busy.
            btnDownload.Enabled = False
            tmDownloading.Enabled = True
            bgwDownloadImages.RunWorkerAsync()
            lblMessage.Text = My.Resources.Resource.frmBatchImageDownVal7
        End If
    End Sub

    ''' <summary>
    '''This method Checks the previous Downaloding Status
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmBatchImageDownload_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        pbDownloadProgress.Value = Loaderstep
        Me.Refresh()

        ' Polling and the labels are restored only after a download has been started.
        If Msg <> "" Then
            tmDownloading.Enabled = True

            lblTotalDownload.Visible = True
            lblApproxSize.Visible = True
            lblFilesToBeDownload.Visible = True
            If pbDownloadProgress.Value <> 100 Then
                lblMessage.Text = My.Resources.Resource.frmBatchImageDownVal7
            Else
            End If
            ' The button comes back only once the worker has finished.
            btnDownload.Enabled = Not bgwDownloadImages.IsBusy
        End If
        ' The labels are reset to their prefixes, and the next timer tick fills in the counts.
        lblTotalDownload.Text = My.Resources.Resource.frmBatchImageDownVal5
        lblApproxSize.Text = My.Resources.Resource.frmBatchImageDownVal4
        lblFilesToBeDownload.Text = My.Resources.Resource.frmBatchImageDownVal3

    End Sub
    Sub downloadEvaluationDetails()
        Dim obj As clsOfflineEvaluation = New clsOfflineEvaluation()
        Dim ds As DataSet = obj.getOfflineEvaluationDataset
        Dim path As String = AppDomain.CurrentDomain.BaseDirectory + My.Resources.Resource.constOfflineXmlFile
        Dim encryptor As CryptoXML.XMLEncryptor = New CryptoXML.XMLEncryptor(My.Resources.Resource.constUserPolicyFolder, My.Resources.Resource.constUserPolicyFolder)
        Dim _filterdDs As DataSet

        ' The dataset returned by GetXmlIncludingNull is copied before being written encrypted to
        ' the offline file under the application's base directory.
        _filterdDs = CryptoXML.XMLEncryptor.GetXmlIncludingNull(ds).Copy
        encryptor.WriteEncryptedXML(_filterdDs, AppDomain.CurrentDomain.BaseDirectory + My.Resources.Resource.constOfflineXmlFile)

    End Sub

End Class
