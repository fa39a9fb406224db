Imports System.IO
Imports Amazon
Imports Amazon.S3
Imports Amazon.S3.Model

Namespace Global.DVS_AWS_S3_DLL
    '*****************************************************************************************************/
    'clsDVSAWSS3.vb
    'Fetches answer-script page objects from an Amazon S3 bucket (NuGet AWSSDK.S3) into the local
    'valuation folder, each object saved under the last part of its key.
    '*****************************************************************************************************/
    Public Class clsDVSAWSS3
        Private ReadOnly _client As AmazonS3Client

        ''' <summary>
        ''' uid addresses the service: an http(s) address (an S3-compatible endpoint) or a region name;
        ''' anything else leaves the default region.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal uid As String, ByVal secretKey As String)
            Dim config As New AmazonS3Config()
            If uid IsNot Nothing AndAlso (uid.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse uid.StartsWith("https://", StringComparison.OrdinalIgnoreCase)) Then
                config.ServiceURL = uid
                config.ForcePathStyle = True
            Else
                Dim region As RegionEndpoint = RegionEndpoint.EnumerableAllRegions.FirstOrDefault(Function(r) r.SystemName = uid)
                config.RegionEndpoint = If(region, RegionEndpoint.USEast1)
            End If
            _client = New AmazonS3Client(accessKey, secretKey, config)
        End Sub

        ''' <summary>
        ''' Downloads every object under keyPrefix into localFolder. The pages in pageList (the masked
        ''' pages) were placed in the folder by the caller beforehand: an object whose name, without its
        ''' extension, is already there is skipped.
        ''' </summary>
        Public Sub GetAnswerScriptFromAWSBucket(ByVal bucketName As String, ByVal keyPrefix As String, ByVal localFolder As String, ByVal pageList As String)
            Directory.CreateDirectory(localFolder)
            Dim request As New ListObjectsV2Request With {.BucketName = bucketName, .Prefix = keyPrefix}
            Dim response As ListObjectsV2Response
            Do
                response = _client.ListObjectsV2(request)
                For Each s3Object As S3Object In response.S3Objects
                    Dim fileName As String = s3Object.Key.Substring(s3Object.Key.LastIndexOf("/"c) + 1)
                    If fileName = "" Then Continue For
                    If Directory.GetFiles(localFolder, Path.GetFileNameWithoutExtension(fileName) & ".*").Length > 0 Then Continue For
                    Download(bucketName, s3Object.Key, Path.Combine(localFolder, fileName))
                Next
                request.ContinuationToken = response.NextContinuationToken
            Loop While response.IsTruncated
        End Sub

        ''' <summary>
        ''' Downloads the one (colour) page object objectKey, which lies under keyPrefix, into localFolder.
        ''' </summary>
        Public Sub GetColorAnswerScriptFromAWSBucket(ByVal bucketName As String, ByVal keyPrefix As String, ByVal localFolder As String, ByVal objectKey As String)
            Directory.CreateDirectory(localFolder)
            Download(bucketName, objectKey, Path.Combine(localFolder, objectKey.Substring(objectKey.LastIndexOf("/"c) + 1)))
        End Sub

        Private Sub Download(ByVal bucketName As String, ByVal key As String, ByVal target As String)
            Using response As GetObjectResponse = _client.GetObject(bucketName, key)
                response.WriteResponseStreamToFile(target)
            End Using
        End Sub
    End Class
End Namespace
