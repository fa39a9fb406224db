Imports System.Net
Imports System.Management
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports App.Resources
''' <summary>
''' Gathers the data access and local file handling of the valuation client into one class. A single
''' SqlConnection, SqlCommand, SqlDataAdapter and DataSet per instance are reused by every query
''' method. Shared fields hold the settings that getAppsettingsValues loads for other classes to
''' read. Most query methods open a reader or writer connection, clear and reset the shared command,
''' run a stored procedure whose name comes from StringTable, and close the connection in Finally if
''' it is still open. Errors are mostly logged and swallowed rather than thrown.
''' </summary>
Public Class Valuation
    ''' <summary>
    ''' Current connection for most methods. OpenConnection, OpenWriterConnection,
    ''' OpenImageConnection and OpenSessionConnection each replace this field with a new
    ''' SqlConnection, so a method works with sqlcon only between its own Open call and the next
    ''' one.
    ''' </summary>
    Public sqlcon As New SqlClient.SqlConnection
    ''' <summary>
    ''' One command object serves every query in the class. Each method clears its Parameters and
    ''' resets type, text and timeout first, since otherwise the previous call's parameters would be
    ''' sent to the next procedure.
    ''' </summary>
    Dim sqlcmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Bound to sqlcmd as SelectCommand before each Fill. Fill opens a closed connection for the
    ''' call and closes it afterwards, but leaves an already open connection open. That is what lets
    ''' AdminUserAuthentication run ExecuteScalar after its Fill.
    ''' </summary>
    Dim sqlda As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Working DataSet shared by the methods of one instance. Results go into named tables, and a
    ''' table is cleared before refilling because Fill appends rows to a table that already exists.
    ''' When offline, getQuestionid and getAppsettingsValues replace it outright with a DataSet read
    ''' from an encrypted XML file.
    ''' </summary>
    Dim ds As New DataSet

    Dim strConnectionString As String
    ''' <summary>
    ''' Output buffer of EduEncryption and EduDecryption. Both reset it to Nothing at the start, so
    ''' an unsupported input length returns Nothing instead of the previous call's result.
    ''' </summary>
    Dim strResult As String
    ''' <summary>
    ''' Supplies the reader, writer and image connection strings that the Open methods pass to new
    ''' SqlConnection objects.
    ''' </summary>
    Dim objQuestionNumber As New QuestionNumber()
    ''' <summary>
    ''' The scratch counters and the path list below are instance fields shared by FileDeletion and
    ''' Directorydeletion. Each call resets them before use, so overlapping calls on one instance
    ''' would overwrite each other's list.
    ''' </summary>
    Dim intFileCount, intFileIndex, intDirCount, intDirIndex As Integer
    Dim strPaths() As String
    Dim strTempPaths() As String
    ''' <summary>
    ''' Reads the encrypted offline course file in getQuestionid. getAppsettingsValues builds its
    ''' own instance with the same two StringTable arguments instead of using this one.
    ''' </summary>
    Dim objXmlEncryptor As New CryptoXML.XMLEncryptor(CStr(StringTable.ReadTextAt202Len6()), CStr(StringTable.ReadTextAt202Len6()))

    ''' <summary>
    ''' Loaded by getAppsettingsValues. intTempmaskedpagedetails receives the same value at that
    ''' moment and is assigned nowhere else in this class.
    ''' </summary>
    Public Shared intmaskedpagedetails As String
    Public Shared intTempmaskedpagedetails As String
    ''' <summary>
    ''' The Shared settings from here down are filled by getAppsettingsValues, one row per setting
    ''' in the configuration table. Because they are Shared, every Valuation instance and every
    ''' other class sees the values of the most recent load. A setting missing from the table keeps
    ''' whatever value it had before.
    ''' </summary>
    Public Shared intEvaluationTimePerpaper As Double
    Public Shared SessionID As Integer
    ''' <summary>
    ''' These Integer settings stay 0 until getAppsettingsValues runs. getattendence sends
    ''' intattendance to its procedure, so settings must be loaded before the login flow asks for
    ''' attendance.
    ''' </summary>
    Public Shared intMinValuationtime, intattendance, intBitonal, intAutomaticLogout, intAutomaticLock, intmaxslotduration, intOTPExpiryInMins, intOTPResendCounter, intSessionDuration, intSessionTimeOut, intmaxpapercount, intDVSFirstDayAllocation, intASDownloadTime As Integer
    Public Shared intPointX, intStripMaskingY, intInternetCheck As Integer
    Public Shared intStripMaskingX As Integer
    Public Shared intPointy As Integer
    Public Shared intStripMaskingWidth, intStripMaskingHeight As Integer
    Public Shared intMarksUploadInterval, intMaxASAllowedForAllocation As Integer
    Public Shared intStripMaskingR, intStripMaskingG, intStripMaskingB As Integer
    Public Shared intGraphBarCodeMaskingHeight, intGraphBarCodeMaskingWidth As Integer
    Public Shared intStripGraphBarCodeMaskingX As Integer
    Public Shared intGraphBarCodeMaskingY As Integer
    Public Shared intASImageBufferSize As Integer
    ''' <summary>
    ''' String settings hold the trimmed text of the first matching row as is, with no conversion.
    ''' </summary>
    Public Shared strEnableAutolock As String
    Public Shared strReviwerlogin As String
    Public Shared strEnableAutologout As String
    Public Shared SMSURL As String
    Public Shared strEnableSessionManagement As String
    Public Shared SMSUid As String
    Public Shared SMSPwd As String
    Public Shared SMSSender As String
    Public Shared strUniversityname As String
    ''' <summary>
    ''' Not loaded by getAppsettingsValues. AdminUserAuthentication writes it from the looked-up
    ''' user row before checking the password, so it holds the last looked-up user's value even
    ''' after a rejected login.
    ''' </summary>
    Public Shared strroleid As String
    Public Shared strinitialpageofanswerscript As String
    Public Shared strLastpageofanswerscript As String
    Public Shared strFirstLevelEvalMarks, strFirstLevelEvalMarksForIndexPage, strFirstLevelEvalIDAndName As String
    Public Shared strisMarksInFraction As String
    Public Shared strDrawingsheetsAllowed As String
    Public Shared strViewBEReport As String
    Public Shared strisSignatureMasked As String
    Public Shared strCreateEMDTable As String
    Public Shared strLoadAnswerScripts As String
    Public Shared strAWSDownload As String
    Public Shared strISAnnotationAllowed As String
    Public Shared strisStripMasking As String

    Public Shared strEnableAuthorLogin As String
    Public Shared strEnableDownloadOption As String
    Public Shared strisOfflineEvaluationAllowed As String
    Public Shared strOTPOnSystemChange As String
    Public Shared strOTPOnLogin As String
    Public Shared strOTPPasswordChange As String
    Public Shared strOTPOnFreshInstallation As String
    Public Shared strAnnotationinAllPages As String
    Public Shared strAllowScrollingNews As String
    Public Shared strContactDetails As String
    Public Shared strIsSelfDownloadAllowed As String
    Public Shared strMandatoryTimeEvaluation As String
    Public Shared strFAQ As String
    Public Shared strIsSelfAllocationAllowed, strIsModeratorSelfAllocationAllowed As String
    Public Shared strIsSelfDeAllocationAllowed, strIsModeratorSelfDeAllocationAllowed As String
    Public Shared strAllowMissMatchPageIDForValuation As String
    Public Shared strViewAnnotationAsModerator As String
    Public Shared strAllowPagesForMandatoryAnnotation, strDisableAutoRejection, strAnnotationColorPicker As String
    Public Shared strEnableRecheckingSummary As String
    Public Shared strInsertionofMarksXMLFile As String
    Public Shared strEnableDownloadButton As String
    Public Shared strEnableFAQButton As String
    Public Shared strEditAllMarksAtModeration As String
    Public Shared strMandatoryHardwareAuthentication As String
    Public Shared strDisableCurrentAvailableASCount As String
    Public Shared strAllowReviwerToAllocate As String
    Public Shared strAutomaticAllocation As String
    Public Shared strAllocationofMultipleSubjects As String
    Public Shared strLoadCrystalReport As String
    Public Shared strFacultyEvaluationSameCenter As String
    Public Shared strCenterWiseSubjectASCount As String
    Public Shared strMaskLastPage As String
    Public Shared strAutoASPulish As String
    Public Shared strDisplayASID As String
    Public Shared strEnableRecheckingQuestions As String
    Public Shared strEnableLevelofRecheckingQuestion As String
    Public Shared strEditLevelofRecheckingQuestionMarks As String
    Public Shared strEnablePhotoCopyStudentsView As String
    Public Shared strApproveRechecking As String
    Public Shared strCheckforNAMandatory As String
    Public Shared strCheckAllQuestionMarkedNA, strEvaluatorReviewerRemarks As String
    Public Const _SelectSession As String = "--Select Session--"
    Public Const _SelectQuestionPaper As String = "--Select Question Paper--"
    ''' <summary>
    ''' getattendence and CheckDuplicateLogin return their field after the Try block. When the query
    ''' fails, the caller receives the value stored by an earlier successful call, or Nothing if
    ''' there was none.
    ''' </summary>
    Dim strSessionTimestamp, strAttendance, strAccessRights, strLoginStatus As String

    ''' <summary>
    ''' Every error logged by this class starts with Frmlogin.authorid, then a StringTable text,
    ''' then the exception message.
    ''' </summary>
    Private ReadOnly Logger As log4net.ILog = log4net.LogManager.GetLogger(CStr(StringTable.ReadTextAt432Len18()))
    ''' <summary>
    ''' Second connection, opened by OpenImageConnectionThread and closed by CloseImageConnection,
    ''' so image reads can hold a connection while other methods replace sqlcon.
    ''' </summary>
    Public sqlconImage As New SqlClient.SqlConnection
    ''' <summary>
    ''' Parts of the getQuestionid result. As fields they would carry over between calls, which is
    ''' why getQuestionid resets them first.
    ''' </summary>
    Dim strLocation As String
    Dim strLocationname As String
    Dim strQuestionids As String
    Private Shared dsShared As DataSet

    ''' <summary>
    ''' Declaration of the Windows IP Helper function SendARP, which resolves an IPv4 address to a
    ''' hardware address. The destination and source addresses are Int32 values with the first octet
    ''' in the lowest byte, as IPv4AddressBytesToInteger builds them. pMacAddr is a caller-allocated
    ''' buffer that receives the address, PhyAddrLen passes its size in and the written length out,
    ''' and a return of 0 means success.
    ''' </summary>
    <DllImport("iphlpapi.dll", EntryPoint:="SendARP", ExactSpelling:=True)>
    Public Shared Function SendARP(ByVal DestIP As Integer, ByVal SrcIP As Integer, <Out()> ByVal pMacAddr As Byte(), ByRef PhyAddrLen As Integer) As Integer
    End Function

    ''' <summary>
    ''' Opens sqlcon on the reader connection string. Frmlogin.UdpateSession runs first with its
    ''' exceptions ignored, so a failing session update does not block the query. A failed Open is
    ''' logged and not thrown, which leaves sqlcon closed. The caller's next ExecuteScalar then
    ''' throws inside its own Try, while a Fill tries to open the connection itself.
    ''' </summary>
    Public Sub OpenConnection()

        Try
            Frmlogin.UdpateSession()
        Catch ex As Exception
        End Try
        strConnectionString = objQuestionNumber.GetReaderConnectionString()
        sqlcon = New SqlClient.SqlConnection(strConnectionString)
        Try
            sqlcon.Open()

        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText232()) + sqlEx.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Same steps as OpenConnection, including the ignored Frmlogin.UdpateSession call, but on the
    ''' writer connection string. AdminUserAuthentication, the session, locking and attendance
    ''' writes, and the OTP queries go through it.
    ''' </summary>
    Public Sub OpenWriterConnection()
        Try
            Frmlogin.UdpateSession()
        Catch ex As Exception

        End Try

        strConnectionString = objQuestionNumber.GetwriterConnectionString()
        sqlcon = New SqlClient.SqlConnection(strConnectionString)

        Try
            sqlcon.Open()
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText231()) + sqlEx.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Opens sqlcon on the image connection string that GetImageConnectionString returns for
    ''' LocationCode. Unlike the reader and writer variants, it skips Frmlogin.UdpateSession.
    ''' </summary>
    Public Sub OpenImageConnection(Optional ByVal LocationCode As String = "")
        strConnectionString = objQuestionNumber.GetImageConnectionString(LocationCode)
        sqlcon = New SqlClient.SqlConnection(strConnectionString)
        Try
            sqlcon.Open()
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText230()) + sqlEx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same as OpenImageConnection except that it assigns sqlconImage, leaving sqlcon untouched.
    ''' Close it with CloseImageConnection, not CloseConnection.
    ''' </summary>
    Public Sub OpenImageConnectionThread(Optional ByVal LocationCode As String = "")
        strConnectionString = objQuestionNumber.GetImageConnectionString(LocationCode)
        sqlconImage = New SqlClient.SqlConnection(strConnectionString)
        Try
            sqlconImage.Open()


        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText230()) + sqlEx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens sqlcon with the writer connection string like OpenWriterConnection, but without
    ''' calling Frmlogin.UdpateSession first, and logs failures with its own StringTable text.
    ''' </summary>
    Public Sub OpenSessionConnection()
        strConnectionString = objQuestionNumber.GetwriterConnectionString()
        sqlcon = New SqlClient.SqlConnection(strConnectionString)
        Try
            sqlcon.Open()
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText229()) + sqlEx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Closes whichever connection sqlcon currently holds. Most Finally blocks call it only after
    ''' checking that the state is Open.
    ''' </summary>
    Public Sub CloseConnection()
        sqlcon.Close()
    End Sub

    Public Sub CloseImageConnection()
        sqlconImage.Close()
    End Sub


    ''' <summary>
    ''' Returns the first two columns of a course's row (kept in strLocation and strLocationname)
    ''' and, offline, its question ids, joined into one string as location, separator, name,
    ''' separator, ids. Online it runs a stored procedure with strcourseid and strASID on the reader
    ''' database and trims the values. Offline it ignores strASID, filters the decrypted XML by
    ''' course id and does not trim. Any exception is logged and the method returns Nothing.
    ''' </summary>
    Public Function getQuestionid(ByVal strcourseid As String, ByVal strASID As String)
        Dim returnValue As String = Nothing
        Dim XMLPath As String
        ' A course with no matching row gives empty parts, not the previous course's.
        strLocation = Nothing
        strLocationname = Nothing
        strQuestionids = Nothing
        Try
            Dim quesidrow As DataRow() = Nothing

            ' Frmlogin.isOffline chooses the source: the reader database when online, otherwise
            ' the encrypted XML file under the application directory.
            If Frmlogin.isOffline = False Then
                OpenConnection()
                sqlcmd.Parameters.Clear()
                ' The timeout is 300 seconds, the value each query method here uses, so a slow
                ' procedure can hold the caller for up to five minutes before failing.
                sqlcmd.CommandTimeout = 300
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = CStr(StringTable.DecodeText227())
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt43208Len18()), strcourseid)
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt47892Len10()), strASID)
                sqlda.SelectCommand = sqlcmd
                sqlcmd.Connection = sqlcon
                ' Closing here does not prevent the query. Fill opens the closed connection for
                ' its own call and closes it again, so the Finally below normally finds sqlcon
                ' already closed.
                sqlcon.Close()
                ' Old rows must go because Fill appends. Without the clear, Rows(0) could still be
                ' the row of the previous course.
                If ds.Tables.Contains(CStr(StringTable.ReadTextAt11634Len8())) Then
                    ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Clear()
                End If
                sqlda.Fill(ds, CStr(StringTable.ReadTextAt11634Len8()))
                ' Only the first row is read; any further rows for the course are ignored.
                If ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Rows.Count <> 0 Then

                    strLocation = ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Rows(0).ItemArray(0).ToString().Trim()
                    strLocationname = ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Rows(0).ItemArray(1).ToString().Trim()
                End If

            Else
                ' The table is emptied before the file is read, so that when the file is missing
                ' the check below sees zero rows rather than data from an earlier call. When the
                ' file exists, ds is replaced by the decrypted DataSet and every table held before
                ' is dropped.
                If ds.Tables.Contains(CStr(StringTable.ReadTextAt11634Len8())) Then
                    ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Clear()
                End If
                XMLPath = System.AppDomain.CurrentDomain.BaseDirectory & CStr(StringTable.ReadTextAt46594Len36())
                If File.Exists(XMLPath) Then
                    ds = objXmlEncryptor.ReadEncryptedXML(XMLPath)
                End If
                ' If neither an earlier fill nor the file supplied this table, ds.Tables returns
                ' Nothing here. The resulting exception is logged and the method returns Nothing.
                If ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Rows.Count <> 0 Then
                    ' The course id is placed as text between a StringTable prefix and suffix to
                    ' form a DataTable filter expression, so its characters become part of the
                    ' expression. A malformed expression throws and ends in the Catch.
                    quesidrow = ds.Tables(CStr(StringTable.ReadTextAt11634Len8())).Select(CStr(StringTable.DecodeStringAt45784Length20()) & strcourseid & CStr(StringTable.ReadTextAt784Len2()))

                    If quesidrow.Length > 0 Then
                        strLocation = quesidrow(0).ItemArray(0).ToString()
                        strLocationname = quesidrow(0).ItemArray(1).ToString()
                        ' Column 3 of the offline row holds the question ids. The online path does
                        ' not read them, so that part of the result stays empty online.
                        strQuestionids = quesidrow(0).ItemArray(3).ToString()
                    End If

                Else
                    strLocation = Nothing
                    strLocationname = Nothing
                    strQuestionids = Nothing
                End If
            End If

            ' Nothing parts concatenate as empty text, so the separators appear even when nothing
            ' was found. An online row with L1 and Main gives L1, separator, Main, separator and
            ' nothing after.
            returnValue = strLocation & CStr(StringTable.StringAt45476Len2()) & strLocationname & CStr(StringTable.StringAt45476Len2()) & strQuestionids
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText228()) + ex.Message)

        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
        Return returnValue
    End Function
    ''' <summary>
    ''' Clears local working folders under the application directory. Several fixed folders lose
    ''' their top-level files, and the image folder chosen by NetworkStatus.intImageDownloadType
    ''' loses its subfolders, with the asid subfolder also targeted when asid is given. Another
    ''' folder is emptied and removed, and finally the folder named by DecodeStringAt19010Length38
    ''' is created if absent. The helpers catch and log their own errors, so one failing folder does
    ''' not stop the later steps.
    ''' </summary>
    Public Sub deletefiles(Optional ByVal asid As String = "")
        Try
            Dim strDirectory As String
            strDirectory = System.AppDomain.CurrentDomain.BaseDirectory
            ' FileDeletion removes only files directly inside this folder; subfolders and their
            ' contents stay.
            strDirectory = strDirectory & CStr(StringTable.ReadTextAt79086Len6())
            FileDeletion(strDirectory)

            Dim strExceptionfile As String
            strExceptionfile = System.AppDomain.CurrentDomain.BaseDirectory
            strExceptionfile = strExceptionfile & CStr(StringTable.ReadTextAt10718Len28())
            FileDeletion(strExceptionfile)

            Dim strMOdVideo As String
            strMOdVideo = AppDomain.CurrentDomain.BaseDirectory
            strMOdVideo = strMOdVideo & CStr(StringTable.DecodeStringAt10718Length18())
            FileDeletion(strMOdVideo)


            Dim strfaqname, strBarCodedir, strimgdir As String
            strfaqname = System.AppDomain.CurrentDomain.BaseDirectory
            If NetworkStatus.intImageDownloadType = 0 Then
                strfaqname = strfaqname & CStr(StringTable.ReadTextAt45394Len34())
            ElseIf NetworkStatus.intImageDownloadType = 1 Then
                strfaqname = strfaqname & CStr(StringTable.ReadTextAt44636Len34())
            End If

            ' Directorydeletion removes the subfolders recursively but keeps the files lying
            ' directly in the folder.
            Directorydeletion(strfaqname)
            If Not asid = "" Then
                FileDeletion(strfaqname + CStr(StringTable.ReadTextAt5074Len2()) + asid)
                Directorydeletion(strfaqname + CStr(StringTable.ReadTextAt5074Len2()) + asid)
            End If
            strBarCodedir = System.AppDomain.CurrentDomain.BaseDirectory

            strBarCodedir = strBarCodedir & CStr(StringTable.StringAt43642Len24())
            FileDeletion(strBarCodedir)
            strimgdir = System.AppDomain.CurrentDomain.BaseDirectory
            strimgdir = strimgdir & CStr(StringTable.StringAt43168Len40())
            ' This folder is cleaned in three passes: top-level files, then subfolders, then
            ' Directorydeletioninimage, which removes whatever remains and the folder itself. The
            ' Exists check keeps the helpers from logging missing-folder errors when it is absent.
            If Directory.Exists(strimgdir) Then
                FileDeletion(strimgdir)
                Directorydeletion(strimgdir)
                Directorydeletioninimage(strimgdir)
            End If
            ' Checked last, after the deletions above, so this folder exists when the method
            ' returns unless creating it throws.
            If Not Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory + CStr(StringTable.DecodeStringAt19010Length38())) Then
                Directory.CreateDirectory(System.AppDomain.CurrentDomain.BaseDirectory + CStr(StringTable.DecodeStringAt19010Length38()))
            End If
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText226()) + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a folder tree bottom-up: files first, then each subfolder by recursion, then the
    ''' folder itself with the non-recursive Directory.Delete, which only succeeds on an empty
    ''' folder. A failure inside a subfolder is caught and logged at that level, so the parent
    ''' carries on. The parent's own final Delete then fails on the still non-empty folder and is
    ''' logged as well. A path that does not exist is skipped silently.
    ''' </summary>
    Private Sub Directorydeletioninimage(ByVal strDirectoryPath As String)
        Try
            Dim filePath As String
            Dim subDirectoryPath As String
            If Directory.Exists(strDirectoryPath) Then
                Dim files() As String = Directory.GetFiles(strDirectoryPath)
                Dim fileIndex As Integer = 0
                While fileIndex < files.Length
                    filePath = files(fileIndex)
                    File.Delete(filePath)
                    fileIndex = fileIndex + 1
                End While

                Dim subDirectories() As String = Directory.GetDirectories(strDirectoryPath)
                Dim subDirectoryIndex As Integer = 0
                While subDirectoryIndex < subDirectories.Length
                    subDirectoryPath = subDirectories(subDirectoryIndex)
                    Directorydeletioninimage(subDirectoryPath)
                    subDirectoryIndex = subDirectoryIndex + 1
                End While

                Directory.Delete(strDirectoryPath)
            End If
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText225()) + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each immediate subfolder of strpath with the recursive Directory.Delete, leaving
    ''' files directly in strpath. It reuses the instance fields intDirCount, intDirIndex and
    ''' strPaths that FileDeletion also writes. A missing strpath makes GetDirectories throw, which
    ''' is logged. Because the single Try surrounds the whole loop, the first subfolder that fails
    ''' to delete ends the method and later subfolders stay.
    ''' </summary>
    Public Sub Directorydeletion(ByVal strpath As String)
        Try
            Dim dir As DirectoryInfo
            intFileCount = 0
            strPaths = Nothing
            intFileIndex = 0
            intDirCount = Directory.GetDirectories(strpath).Length
            strPaths = Directory.GetDirectories(strpath)

            For intDirIndex = 0 To intDirCount - 1
                dir = New DirectoryInfo(strPaths(intDirIndex))
                If (Directory.Exists(strPaths(intDirIndex))) Then
                    Directory.Delete(strPaths(intDirIndex), True)
                End If
            Next

        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText224()) + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the files directly inside strpath. Each file has its own Try, so a locked or already
    ''' removed file is logged and the loop continues with the next one. The outer Try logs a
    ''' missing or unreadable folder, and subfolders are not touched here.
    ''' </summary>
    Public Sub FileDeletion(ByVal strpath As String)
        Try
            intFileCount = 0
            strPaths = Nothing
            intFileIndex = 0
            intFileCount = Directory.GetFiles(strpath).Length
            strPaths = Directory.GetFiles(strpath)
            If Not intFileCount = 0 Then
                For intFileIndex = 0 To intFileCount - 1
                    Try
                        If (File.Exists(strPaths(intFileIndex))) Then
                            File.Delete(strPaths(intFileIndex))
                        End If
                    Catch sqlEx As Exception
                        Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText223()) + sqlEx.Message)
                    End Try
                Next
            End If
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText223()) + sqlEx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Checks a user id and password against the row a writer-side stored procedure returns for
    ''' UserID. It answers with either a value from that row or a StringTable status code. The
    ''' password is first passed through EduEncryption, so one shorter than 6 or longer than 12
    ''' characters becomes Nothing and is rejected. The checks run in a fixed order and the first
    ''' failure decides the returned code. An exception is logged and Nothing is returned.
    ''' </summary>
    Public Function AdminUserAuthentication(ByVal UserID As String, ByVal Password As String) As String
        Dim credentials As String = Nothing
        Try
            Dim strEncryptPwd As String
            strEncryptPwd = EduEncryption(Password)

            ' In Visual Basic, comparing a String with Nothing using = is also true for an empty
            ' string. An empty user id or an empty scrambled password therefore lands in these
            ' branches and gets the same rejection code as a missing one.
            If (UserID = Nothing And strEncryptPwd = Nothing) Then
                Return CStr(StringTable.ReadTextAt2000Len2())
            ElseIf (UserID = Nothing And strEncryptPwd <> Nothing) Then
                Return CStr(StringTable.ReadTextAt2000Len2())
            ElseIf (UserID <> Nothing And strEncryptPwd = Nothing) Then
                Return CStr(StringTable.ReadTextAt2000Len2())
            ElseIf (UserID <> Nothing And strEncryptPwd <> Nothing) Then
                OpenWriterConnection()
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandTimeout = 300
                sqlcmd.CommandText = CStr(StringTable.DecodeText219())
                sqlcmd.Parameters.AddWithValue(CStr(StringTable.StringAt36468Len14()), UserID)
                sqlda.SelectCommand = sqlcmd
                sqlcmd.Connection = sqlcon
                ' Only the rows are cleared, so the table keeps its columns and the Fill below
                ' adds the current user's row alone.
                If ds.Tables.Contains(CStr(StringTable.DecodeText220())) Then
                    ds.Tables(CStr(StringTable.DecodeText220())).Rows.Clear()
                End If
                ' sqlcon is still open from OpenWriterConnection, so Fill leaves it open and the
                ' ExecuteScalar below can run on it.
                sqlda.Fill(ds, CStr(StringTable.DecodeText220()))

                If ds.Tables(CStr(StringTable.DecodeText220())).Rows.Count > 0 Then
                    ' The role is stored in the Shared strroleid as soon as a row exists, before
                    ' any of the checks below.
                    strroleid = ds.Tables(CStr(StringTable.DecodeText220())).Rows(0)(CStr(StringTable.DecodeText221())).ToString.Trim
                    ' ExecuteScalar runs the same procedure a second time and returns the first
                    ' column of its first row. The comparison is exact against the upper-cased
                    ' input, so input abc matches a stored ABC but not a stored Abc.
                    If (sqlcmd.ExecuteScalar().ToString().Trim = UserID.ToUpper) Then
                        ' Column 1 is compared with the EduEncryption output; for example, the
                        ' password ABCDEFG matches a stored EABGDFC.
                        If (strEncryptPwd = ds.Tables(CStr(StringTable.DecodeText220())).Rows(0).ItemArray(1).ToString().Trim()) Then
                            ' A failed column 2 check returns the ReadTextAt18Len2 code and a
                            ' failed column 4 check returns ReadTextAt10Len2. These differ from
                            ' the common code used for unmatched ids and wrong passwords, so
                            ' callers can tell the cases apart. Passing both checks returns the
                            ' trimmed column 3.
                            If (ds.Tables(CStr(StringTable.DecodeText220())).Rows(0).ItemArray(2).ToString().Trim() = CStr(StringTable.ReadTextAt62Len2())) Then
                                If (ds.Tables(CStr(StringTable.DecodeText220())).Rows(0).ItemArray(4).ToString().Trim() = CStr(StringTable.ReadTextAt1378Len2())) Then
                                    Return ds.Tables(CStr(StringTable.DecodeText220())).Rows(0).ItemArray(3).ToString().Trim()
                                Else
                                    Return CStr(StringTable.ReadTextAt10Len2())
                                End If
                            Else
                                Return CStr(StringTable.ReadTextAt18Len2())
                            End If
                        Else
                            Return CStr(StringTable.ReadTextAt2000Len2())
                        End If
                    Else
                        Return CStr(StringTable.ReadTextAt2000Len2())
                    End If
                Else
                    Return CStr(StringTable.ReadTextAt2000Len2())
                End If
            End If
            sqlcon.Close()
            Return CStr(StringTable.ReadTextAt2000Len2())
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText222()) + ex.Message)

        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
        Return credentials
    End Function

    ''' <summary>
    ''' Rearranges the characters of a 6- to 12-character string without changing any of them. The
    ''' first six go through ShuffleSixChars and are split into halves p1 and p2. For 7 to 11
    ''' characters the result is p2, the untouched tail, then p1: ABCDEFG gives DFCEAB, split as DFC
    ''' and EAB, and returns EABGDFC. Twelve characters shuffle both halves and put the second
    ''' first, so ABCDEFGHIJKL gives JLIKGHDFCEAB. Other lengths return Nothing, and a Nothing input
    ''' is logged and returns Nothing.
    ''' </summary>
    Public Function EduEncryption(ByVal strTxt As String) As String
        Try
            ' The reset matters because strResult is an instance field. A length outside 6 to 12
            ' matches no branch and must not return the previous call's output.
            strResult = Nothing
            Dim strTxt1 As String = ""
            Dim p1 As String = ""
            Dim p2 As String = ""
            Dim p3 As String = ""
            Dim l As Integer = strTxt.Length
            If l = 6 Then
                strResult = ShuffleSixChars(strTxt)
            ElseIf l = 7 Then
                strTxt1 = strTxt.Substring(0, 6)
                Dim strenvalue = ShuffleSixChars(strTxt1)
                Dim wd As String = strTxt.Substring(6, 1)
                p1 = strenvalue.Substring(0, 3)
                p2 = strenvalue.Substring(3, 3)
                strResult = p2 + wd + p1
            ElseIf l = 8 Then
                strTxt1 = strTxt.Substring(0, 6)
                Dim strenvalue = ShuffleSixChars(strTxt1)
                Dim wd As String = strTxt.Substring(6, 2)
                p1 = strenvalue.Substring(0, 3)
                p2 = strenvalue.Substring(3, 3)
                strResult = p2 + wd + p1
            ElseIf l = 9 Then
                strTxt1 = strTxt.Substring(0, 6)
                Dim strenvalue = ShuffleSixChars(strTxt1)
                Dim wd As String = strTxt.Substring(6, 3)
                p1 = strenvalue.Substring(0, 3)
                p2 = strenvalue.Substring(3, 3)
                strResult = p2 + wd + p1
            ElseIf l = 10 Then
                strTxt1 = strTxt.Substring(0, 6)
                Dim strenvalue = ShuffleSixChars(strTxt1)
                Dim wd As String = strTxt.Substring(6, 4)
                p1 = strenvalue.Substring(0, 3)
                p2 = strenvalue.Substring(3, 3)
                strResult = p2 + wd + p1
            ElseIf l = 11 Then
                strTxt1 = strTxt.Substring(0, 6)
                Dim strenvalue = ShuffleSixChars(strTxt1)
                Dim wd As String = strTxt.Substring(6, 5)
                p1 = strenvalue.Substring(0, 3)
                p2 = strenvalue.Substring(3, 3)
                strResult = p2 + wd + p1
            ElseIf l = 12 Then
                strTxt1 = strTxt.Substring(0, 6)
                Dim strenvalue = ShuffleSixChars(strTxt1)
                Dim strenvalue2 As String = strTxt.Substring(6, 6)
                Dim strenvalue1 = ShuffleSixChars(strenvalue2)
                p1 = strenvalue.Substring(0, 3)
                p2 = strenvalue.Substring(3, 3)
                p3 = strenvalue1.Substring(0, 3)
                Dim p4 As String = strenvalue1.Substring(3, 3)
                strResult = p3 + p4 + p1 + p2
            End If
            Return strResult
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText218()) + ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Permutes the first six characters in four fixed steps: reverse, swap each adjacent pair,
    ''' swap the two halves of three, then reorder by positions 1, 5, 6, 4, 2, 3. Traced for ABCDEF,
    ''' the steps give FEDCBA, EFCDAB, DABEFC and finally DFCEAB. Characters after the sixth are
    ''' ignored. A shorter input makes Substring throw, which is logged and yields Nothing.
    ''' strDecrypt undoes the permutation.
    ''' </summary>
    Public Function ShuffleSixChars(ByVal strTxt As String) As String
        Try
            Dim strtxt1 As String
            Dim strtxt2 As String
            Dim strtxt3 As String
            Dim strtxt4 As String
            Dim l As Integer = Nothing
            l = strTxt.Length
            Dim w, x, y, z, u, v As String
            w = strTxt.Substring(0, 1)
            x = strTxt.Substring(1, 1)
            y = strTxt.Substring(2, 1)
            z = strTxt.Substring(3, 1)
            u = strTxt.Substring(4, 1)
            v = strTxt.Substring(5, 1)

            strtxt1 = v + u + z + y + x + w

            Dim z1 As String = strtxt1.Substring(0, 1)
            Dim z2 As String = strtxt1.Substring(1, 1)
            Dim z3 As String = strtxt1.Substring(2, 1)
            Dim z4 As String = strtxt1.Substring(3, 1)
            Dim z5 As String = strtxt1.Substring(4, 1)
            Dim z6 As String = strtxt1.Substring(5, 1)
            strtxt2 = z2 + z1 + z4 + z3 + z6 + z5
            Dim m As String = strtxt2.Substring(0, 3)
            Dim n As String = strtxt2.Substring(3, 3)
            strtxt3 = n + m
            Dim a As String = strtxt3.Substring(0, 1)
            Dim b As String = strtxt3.Substring(1, 1)
            Dim c As String = strtxt3.Substring(2, 1)
            Dim d As String = strtxt3.Substring(3, 1)
            Dim e As String = strtxt3.Substring(4, 1)
            Dim f As String = strtxt3.Substring(5, 1)
            strtxt4 = a + e + f + d + b + c
            Return strtxt4
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText217()) + ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Inverse of ShuffleSixChars. The position reorder 1, 5, 6, 4, 2, 3 undoes itself, the half
    ''' swap likewise, and the final reorder 5, 6, 3, 4, 1, 2 undoes the reverse-and-pair-swap.
    ''' DFCEAB passes through DABEFC and EFCDAB back to ABCDEF. Input shorter than six characters
    ''' throws, is logged and yields Nothing.
    ''' </summary>
    Public Function strDecrypt(ByVal strTxt As String) As String
        Try
            Dim strtxt1 As String
            Dim strtxt2 As String
            Dim strtxt3 As String
            Dim a, b, c, d, e, f As String
            a = strTxt.Substring(0, 1)
            b = strTxt.Substring(1, 1)
            c = strTxt.Substring(2, 1)
            d = strTxt.Substring(3, 1)
            e = strTxt.Substring(4, 1)
            f = strTxt.Substring(5, 1)

            strtxt1 = a + e + f + d + b + c

            Dim m As String = strtxt1.Substring(0, 3)
            Dim n As String = strtxt1.Substring(3, 3)
            strtxt2 = n + m
            Dim z1 As String = strtxt2.Substring(0, 1)
            Dim z2 As String = strtxt2.Substring(1, 1)
            Dim z3 As String = strtxt2.Substring(2, 1)
            Dim z4 As String = strtxt2.Substring(3, 1)
            Dim z5 As String = strtxt2.Substring(4, 1)
            Dim z6 As String = strtxt2.Substring(5, 1)
            strtxt3 = z5 + z6 + z3 + z4 + z1 + z2
            Return strtxt3
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText216()) + ex.Message)

        End Try
    End Function



    ''' <summary>
    ''' Reverses EduEncryption for 6 to 12 characters. For 7 to 11 it reads the first three
    ''' characters as p1, the middle tail as wd and the last three as p2, unshuffles p2 + p1 and
    ''' appends the tail. EABGDFC gives DFC + EAB = DFCEAB, unshuffled to ABCDEF, then ABCDEFG.
    ''' Twelve characters decrypt each half and swap them back, so JLIKGHDFCEAB returns
    ''' ABCDEFGHIJKL. Other lengths return Nothing, as does a Nothing input after logging.
    ''' </summary>
    Public Function EduDecryption(ByVal strTxt1 As String) As String

        Try
            strResult = Nothing
            Dim strTxt As String = ""
            Dim p1 As String = ""
            Dim p2 As String = ""
            Dim p3 As String = ""
            Dim l As Integer = strTxt1.Length
            If l = 6 Then
                strResult = strDecrypt(strTxt1)
            ElseIf l = 7 Then
                strTxt = strDecrypt(strTxt1)
                Dim wd1 As String = strTxt1.Substring(3, 1)
                p1 = strTxt1.Substring(0, 3)
                Dim wd As String = strTxt1.Substring(3, 1)
                p2 = strTxt1.Substring(4, 3)
                Dim strenvalue = p2 + p1
                p3 = strDecrypt(strenvalue)
                strResult = p3 + wd
            ElseIf l = 8 Then
                strTxt = strDecrypt(strTxt1)
                Dim wd1 As String = strTxt1.Substring(3, 2)
                p1 = strTxt1.Substring(0, 3)
                Dim wd As String = strTxt1.Substring(3, 2)
                p2 = strTxt1.Substring(5, 3)
                Dim strenvalue = p2 + p1
                p3 = strDecrypt(strenvalue)
                strResult = p3 + wd
            ElseIf l = 9 Then
                strTxt = strDecrypt(strTxt1)
                Dim wd1 As String = strTxt1.Substring(3, 3)
                p1 = strTxt1.Substring(0, 3)
                Dim wd As String = strTxt1.Substring(3, 3)
                p2 = strTxt1.Substring(6, 3)
                Dim strenvalue = p2 + p1
                p3 = strDecrypt(strenvalue)
                strResult = p3 + wd
            ElseIf l = 10 Then
                strTxt = strDecrypt(strTxt1)
                Dim wd1 As String = strTxt1.Substring(4, 3)
                p1 = strTxt1.Substring(0, 3)
                Dim wd As String = strTxt1.Substring(3, 4)
                p2 = strTxt1.Substring(7, 3)
                Dim strenvalue = p2 + p1
                p3 = strDecrypt(strenvalue)
                strResult = p3 + wd
            ElseIf l = 11 Then
                strTxt = strDecrypt(strTxt1)
                Dim wd1 As String = strTxt1.Substring(5, 3)
                p1 = strTxt1.Substring(0, 3)
                Dim wd As String = strTxt1.Substring(3, 5)
                p2 = strTxt1.Substring(8, 3)
                Dim strenvalue = p2 + p1
                p3 = strDecrypt(strenvalue)
                strResult = p3 + wd
            ElseIf l = 12 Then
                strTxt = strDecrypt(strTxt1)
                Dim strenvalue = strTxt1.Substring(0, 6)
                Dim strenvalue2 As String = strTxt1.Substring(6, 6)
                Dim valu = strDecrypt(strenvalue)
                Dim valu1 = strDecrypt(strenvalue2)
                strResult = valu1 + valu
            End If
            Return strResult
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText215()) + ex.Message)

        End Try
    End Function


    ''' <summary>
    ''' Fills the configuration table through the reader connection and returns ds itself, so a
    ''' later fill into the same DataSet changes what the caller holds. There is no Try, so a failed
    ''' query reaches the caller.
    ''' </summary>
    Public Function getConfigurationSettings() As DataSet

        OpenConnection()
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandTimeout = 300
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = CStr(StringTable.DecodeText017())
        sqlda.SelectCommand = sqlcmd
        sqlcmd.Connection = sqlcon
        If ds.Tables.Contains(CStr(StringTable.DecodeText018())) Then
            ds.Tables(CStr(StringTable.DecodeText018())).Clear()
        End If
        sqlda.Fill(ds, CStr(StringTable.DecodeText018()))
        Return ds
    End Function

    ''' <summary>
    ''' Runs a writer-side procedure for Frmlogin.authorid and returns the first cell when it is a
    ''' positive integer. With no rows, or a value of 0 or less, the function ends without Return
    ''' and yields 0, the Integer default. There is no Try, so a database error or a cell that
    ''' cannot convert to Integer, such as DBNull, reaches the caller.
    ''' </summary>
    Public Function isOTPGeneratedAlready() As Integer
        Me.OpenWriterConnection()
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandTimeout = 300
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = CStr(StringTable.DecodeText214())
        sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
        sqlda.SelectCommand = sqlcmd
        sqlcmd.Connection = sqlcon
        ' DayWiseOTP fills the same table name, so either call clears what the other loaded.
        If ds.Tables.Contains(CStr(StringTable.DecodeText213())) Then
            ds.Tables(CStr(StringTable.DecodeText213())).Clear()
        End If
        sqlda.Fill(ds, CStr(StringTable.DecodeText213()))

        If ds.Tables(CStr(StringTable.DecodeText213())).Rows.Count <> 0 Then
            If CInt(ds.Tables(CStr(StringTable.DecodeText213())).Rows(0).ItemArray(0)) > 0 Then
                Return CInt(ds.Tables(CStr(StringTable.DecodeText213())).Rows(0).ItemArray(0))
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs another writer-side procedure for Frmlogin.authorid and returns the first cell of the
    ''' first row, converted to String implicitly. With no rows it ends without Return and yields
    ''' Nothing. Errors are not caught here.
    ''' </summary>
    Public Function DayWiseOTP() As String
        Me.OpenWriterConnection()
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandTimeout = 300
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = CStr(StringTable.DecodeText212())
        sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt45766Len18()), Frmlogin.authorid)
        sqlda.SelectCommand = sqlcmd
        sqlcmd.Connection = sqlcon
        If ds.Tables.Contains(CStr(StringTable.DecodeText213())) Then
            ds.Tables(CStr(StringTable.DecodeText213())).Clear()
        End If
        sqlda.Fill(ds, CStr(StringTable.DecodeText213()))
        If ds.Tables(CStr(StringTable.DecodeText213())).Rows.Count <> 0 Then
            If ds.Tables(CStr(StringTable.DecodeText213())).Rows.Count > 0 Then
                Return ds.Tables(CStr(StringTable.DecodeText213())).Rows(0).ItemArray(0)
            End If
        End If
    End Function


    ''' <summary>
    ''' Loads the application settings into the Shared fields above. Each setting is found with
    ''' DataTable.Select on a StringTable filter, and the first column of the first match is trimmed
    ''' and assigned. A setting with no match adds its StringTable text to missingSettings, which is
    ''' logged at Info level once at the end. The function has no Return and so yields Nothing; its
    ''' effect lies in the Shared fields.
    ''' </summary>
    Public Function getAppsettingsValues(Optional ByVal path As String = Nothing) As Object
        Dim missingSettings As String
        Try
            ' Online, the configuration table comes from the reader database. Offline, every table
            ' in ds is discarded and ds is replaced by the decrypted XML at path, which the caller
            ' must supply.
            If Frmlogin.isOffline = False Then
                OpenConnection()
                sqlcmd.Parameters.Clear()
                sqlcmd.CommandTimeout = 300
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.CommandText = CStr(StringTable.DecodeText017())
                sqlda.SelectCommand = sqlcmd
                sqlcmd.Connection = sqlcon
                If ds.Tables.Contains(CStr(StringTable.DecodeText018())) Then
                    ds.Tables(CStr(StringTable.DecodeText018())).Clear()
                End If
                sqlda.Fill(ds, CStr(StringTable.DecodeText018()))

            Else
                ' If the decrypted DataSet lacks the configuration table, the row count check
                ' below throws, the error is logged and no setting changes.
                ds.Tables.Clear()
                Dim xmlEncryptor = New CryptoXML.XMLEncryptor(CStr(StringTable.ReadTextAt202Len6()), CStr(StringTable.ReadTextAt202Len6()))
                ds = xmlEncryptor.ReadEncryptedXML(path)
            End If
            ' With zero rows nothing is assigned and nothing is reported missing, so the Shared
            ' fields keep their earlier values.
            If ds.Tables(CStr(StringTable.DecodeText018())).Rows.Count <> 0 Then
                ' rows is reused for every setting and only rows(0) is read, so a setting listed
                ' twice takes its first matching row.
                Dim rows As DataRow() = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText019()))
                If rows.Length <> 0 Then
                    ' Assigning trimmed text to an Integer converts it implicitly, so " 30 "
                    ' becomes 30. Non-numeric text throws, the Catch logs it, and every setting
                    ' after this point keeps its old value.
                    intMinValuationtime = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText020())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText021()))
                If rows.Length <> 0 Then
                    intAutomaticLogout = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText022())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText023()))
                If rows.Length <> 0 Then
                    intAutomaticLock = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText024())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText025()))
                If rows.Length <> 0 Then
                    strEnableAutologout = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText026())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText027()))
                If rows.Length <> 0 Then
                    strEnableAutolock = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText028())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText029()))
                If rows.Length <> 0 Then
                    intmaxslotduration = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText030())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText031()))
                If rows.Length <> 0 Then
                    ' intEvaluationTimePerpaper is a Double, so a fractional value such as 2.5 is
                    ' kept, parsed with the current culture's decimal separator.
                    intEvaluationTimePerpaper = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText032())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText033()))
                If rows.Length <> 0 Then
                    intmaxpapercount = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText034())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText035()))
                If rows.Length <> 0 Then
                    intmaskedpagedetails = rows(0).ItemArray(0).ToString.Trim()
                    intTempmaskedpagedetails = intmaskedpagedetails
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText036())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText037()))
                If rows.Length <> 0 Then
                    intattendance = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText038())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText039()))
                If rows.Length <> 0 Then
                    strUniversityname = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText040())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText041()))
                If rows.Length <> 0 Then
                    strReviwerlogin = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText042())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText043()))
                If rows.Length <> 0 Then
                    strinitialpageofanswerscript = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText044())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText045()))
                If rows.Length <> 0 Then
                    intASDownloadTime = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText046())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText047()))
                If rows.Length <> 0 Then
                    strFirstLevelEvalMarks = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText048())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText049()))
                If rows.Length <> 0 Then
                    strFirstLevelEvalMarksForIndexPage = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText050())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText051()))
                If rows.Length <> 0 Then
                    strFirstLevelEvalIDAndName = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText052())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText053()))
                If rows.Length <> 0 Then
                    strisMarksInFraction = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText054())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText055()))
                If rows.Length <> 0 Then
                    strDrawingsheetsAllowed = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText056())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText057()))
                If rows.Length <> 0 Then
                    strViewBEReport = rows(0).ItemArray(0).ToString.Trim()

                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText058())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText059()))
                If rows.Length <> 0 Then
                    intPointX = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText060())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText061()))
                If rows.Length <> 0 Then
                    intPointy = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText062())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText063()))
                If rows.Length <> 0 Then
                    strisSignatureMasked = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText064())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText065()))
                If rows.Length <> 0 Then
                    strCreateEMDTable = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText066())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText067()))
                If rows.Length <> 0 Then
                    strLoadAnswerScripts = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText068())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText069()))
                If rows.Length <> 0 Then
                    strAWSDownload = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText070())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText071()))
                If rows.Length <> 0 Then
                    strisOfflineEvaluationAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText072())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText073()))
                If rows.Length <> 0 Then
                    intMarksUploadInterval = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText074())
                End If


                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText075()))
                If rows.Length <> 0 Then
                    strISAnnotationAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText076())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText077()))
                If rows.Length <> 0 Then
                    strisStripMasking = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText078())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText079()))
                If rows.Length <> 0 Then
                    intStripMaskingHeight = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText080())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText081()))
                If rows.Length <> 0 Then
                    intStripMaskingWidth = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText082())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText083()))
                If rows.Length <> 0 Then
                    intStripMaskingX = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText084())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText085()))
                If rows.Length <> 0 Then
                    intStripMaskingY = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText086())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText087()))
                If rows.Length <> 0 Then
                    intBitonal = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText088())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText089()))
                If rows.Length <> 0 Then
                    intInternetCheck = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText090())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText091()))
                If rows.Length <> 0 Then
                    strEnableAuthorLogin = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText092())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText093()))
                If rows.Length <> 0 Then
                    strEnableDownloadOption = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText094())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText095()))
                If rows.Length <> 0 Then
                    strOTPOnLogin = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText096())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText097()))
                If rows.Length <> 0 Then
                    SMSURL = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText098())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText099()))
                If rows.Length <> 0 Then
                    SMSUid = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText100())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText101()))
                If rows.Length <> 0 Then
                    SMSPwd = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText102())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText103()))
                If rows.Length <> 0 Then
                    SMSSender = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText104())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText105()))
                If rows.Length <> 0 Then
                    ' Integer settings round fractional text to the nearest even whole number, so
                    ' 2.5 becomes 2 and 3.5 becomes 4.
                    intOTPExpiryInMins = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText106())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText107()))
                If rows.Length <> 0 Then
                    intOTPResendCounter = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText108())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText109()))
                If rows.Length <> 0 Then
                    strEnableSessionManagement = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText110())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText111()))
                If rows.Length <> 0 Then
                    intSessionDuration = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText112())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText113()))
                If rows.Length <> 0 Then
                    intSessionTimeOut = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText114())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText115()))
                If rows.Length <> 0 Then
                    strAnnotationinAllPages = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText116())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText117()))
                If rows.Length <> 0 Then
                    strAllowScrollingNews = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText118())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText119()))
                If rows.Length <> 0 Then
                    strContactDetails = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText120())
                End If


                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText121()))
                If rows.Length <> 0 Then
                    intMaxASAllowedForAllocation = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText122())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText123()))
                If rows.Length <> 0 Then
                    strIsSelfAllocationAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText124())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText125()))
                If rows.Length <> 0 Then
                    strIsSelfDeAllocationAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText126())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText127()))
                If rows.Length <> 0 Then
                    strIsSelfDownloadAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText128())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText129()))
                If rows.Length <> 0 Then
                    strMandatoryTimeEvaluation = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText130())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText131()))
                If rows.Length <> 0 Then
                    strFAQ = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText132())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText133()))
                If rows.Length <> 0 Then
                    strIsModeratorSelfAllocationAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText134())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText135()))
                If rows.Length <> 0 Then
                    strIsModeratorSelfDeAllocationAllowed = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText136())
                End If


                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText137()))
                If rows.Length <> 0 Then
                    strAllowMissMatchPageIDForValuation = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText138())
                End If

                ' The strip-masking R, G and B values are three separate settings, each reported
                ' missing on its own, so one can load while another is absent.
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText139()))
                If rows.Length <> 0 Then
                    intStripMaskingR = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText140())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText141()))
                If rows.Length <> 0 Then
                    intStripMaskingG = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText142())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText143()))
                If rows.Length <> 0 Then
                    intStripMaskingB = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText144())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText145()))
                If rows.Length <> 0 Then
                    intGraphBarCodeMaskingHeight = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText146())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText147()))
                If rows.Length <> 0 Then
                    intGraphBarCodeMaskingWidth = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText148())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText149()))
                If rows.Length <> 0 Then
                    intStripGraphBarCodeMaskingX = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText150())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText151()))
                If rows.Length <> 0 Then
                    intGraphBarCodeMaskingY = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText152())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText153()))
                If rows.Length <> 0 Then
                    strViewAnnotationAsModerator = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText154())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText155()))
                If rows.Length <> 0 Then
                    strAllowPagesForMandatoryAnnotation = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText156())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText157()))
                If rows.Length <> 0 Then
                    strDisableAutoRejection = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText158())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText159()))
                If rows.Length <> 0 Then
                    strAnnotationColorPicker = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText160())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText161()))
                If rows.Length <> 0 Then
                    strEnableRecheckingSummary = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText162())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText163()))
                If rows.Length <> 0 Then
                    strInsertionofMarksXMLFile = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText164())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText165()))
                If rows.Length <> 0 Then
                    strEnableDownloadButton = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText166())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText167()))
                If rows.Length <> 0 Then
                    strEnableFAQButton = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText168())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText169()))
                If rows.Length <> 0 Then
                    strEditAllMarksAtModeration = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText170())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText171()))
                If rows.Length <> 0 Then
                    strMandatoryHardwareAuthentication = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText172())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText173()))
                If rows.Length <> 0 Then
                    strDisableCurrentAvailableASCount = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText174())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText175()))
                If rows.Length <> 0 Then
                    strAllowReviwerToAllocate = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText176())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText177()))
                If rows.Length <> 0 Then
                    strAutomaticAllocation = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText178())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText179()))
                If rows.Length <> 0 Then
                    strAllocationofMultipleSubjects = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText180())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText181()))
                If rows.Length <> 0 Then
                    strLoadCrystalReport = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText182())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText183()))
                If rows.Length <> 0 Then
                    strFacultyEvaluationSameCenter = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText184())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText185()))
                If rows.Length <> 0 Then
                    strCenterWiseSubjectASCount = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText186())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText187()))
                If rows.Length <> 0 Then
                    strMaskLastPage = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText188())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText189()))
                If rows.Length <> 0 Then
                    strAutoASPulish = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText190())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText191()))
                If rows.Length <> 0 Then
                    strDisplayASID = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText192())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText193()))
                If rows.Length <> 0 Then
                    intASImageBufferSize = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText194())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText195()))
                If rows.Length <> 0 Then
                    strEnableRecheckingQuestions = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText196())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText197()))
                If rows.Length <> 0 Then
                    strEnableLevelofRecheckingQuestion = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText198())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText199()))
                If rows.Length <> 0 Then
                    strEditLevelofRecheckingQuestionMarks = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText200())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText201()))
                If rows.Length <> 0 Then
                    strEnablePhotoCopyStudentsView = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText202())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText203()))
                If rows.Length <> 0 Then
                    strApproveRechecking = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText204())
                End If
                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText205()))
                If rows.Length <> 0 Then
                    strCheckforNAMandatory = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText206())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText207()))
                If rows.Length <> 0 Then
                    strCheckAllQuestionMarkedNA = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText208())
                End If

                rows = ds.Tables(CStr(StringTable.DecodeText018())).Select(CStr(StringTable.DecodeText209()))
                If rows.Length <> 0 Then
                    strEvaluatorReviewerRemarks = rows(0).ItemArray(0).ToString.Trim()
                Else
                    missingSettings = missingSettings + CStr(StringTable.DecodeText210())
                End If

            End If
            ' Logs the concatenated texts of the missing settings; when none is missing, the
            ' logged value is Nothing.
            Logger.Info(missingSettings)


        Catch sqlEx As Exception
            ' A conversion or query error ends the loading here. Settings assigned before it keep
            ' their new values and the rest keep their old ones.
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText211()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs a writer-side procedure for strauthorid without reading a result. Failures are logged
    ''' and not thrown, so the caller gets no sign of whether the procedure succeeded.
    ''' </summary>
    Public Sub SessionMasterInsertion(ByVal strauthorid As String)
        Try

            OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText015())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), strauthorid)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            sqlcmd.ExecuteNonQuery()
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText016()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
    End Sub

    'Method Used for getting sessiontimestamp at the time of login flow
    Public Function getsessiontimestamp(ByVal strauthorid As String)
        ' Returns the scalar result as String and keeps it in strSessionTimestamp. On failure the
        ' function ends after Finally without Return and yields Nothing, while the field keeps its
        ' earlier value.
        Try
            OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText013())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), strauthorid)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon

            strSessionTimestamp = sqlcmd.ExecuteScalar
            ' Closing before Return leaves the Finally check with nothing to do on the success
            ' path.
            sqlcon.Close()
            Return strSessionTimestamp
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText014()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
    End Function

    'Methed getting the attendence from db at the time of login flow
    Public Function getattendence(ByVal strauthorid As String)
        Try
            ' MarkAttendance opens, uses and closes its own writer connection before this method
            ' opens the reader connection, because both go through the single sqlcon field. The
            ' order also ensures MarkAttendance's procedure has run before this query.
            MarkAttendance(strauthorid)
            OpenConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText011())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), strauthorid)
            ' Sends the Shared intattendance setting, so getAppsettingsValues must have run first;
            ' otherwise 0 is sent.
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt85456Length10()), Valuation.intattendance)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            ' The scalar is kept in strAttendance and returned after Finally.
            strAttendance = sqlcmd.ExecuteScalar

        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText012()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
        Return strAttendance
    End Function

    'Method used for do for checking duplicate login
    Public Function CheckDuplicateLogin(ByVal Authorid As String)
        ' Runs a writer-side procedure for Authorid and returns its scalar through strLoginStatus.
        ' The field is not reset first, so a failed query returns the previous call's status.
        Try
            OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText010())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), Authorid)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            strLoginStatus = sqlcmd.ExecuteScalar
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.StringAt83374Len46()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
        Return strLoginStatus
    End Function

    'Method used for inserting author in to locking table at the time of login flow
    Public Sub InsertAuthorsInLockingTable(ByVal Authorid As String)

        ' Sends Authorid and 0 and stores the scalar result in the Shared SessionID, which
        ' DeleteEntryFromLockingTable sends later, so this call must come first. Being Shared,
        ' SessionID holds the last value stored by any instance. A failed call leaves the earlier
        ' ID in place.
        Try
            OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeStringAt82274Length42())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt81328Length18()), Authorid)
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt85456Length10()), 0)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            ' The scalar converts implicitly to Integer. A result that cannot convert throws and
            ' is logged, and SessionID keeps its earlier value.
            SessionID = sqlcmd.ExecuteScalar
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText009()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
    End Sub

    Public Sub DeleteEntryFromLockingTable(ByVal authorid As String)

        ' Sends the author id together with the Shared SessionID from InsertAuthorsInLockingTable;
        ' before any insert, SessionID is 0. The Finally closes sqlcon directly instead of through
        ' CloseConnection, with the same effect.
        Try
            OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeStringAt79114Length42())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt81328Length18()), authorid)
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeStringAt64980Length20()), SessionID)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            sqlcmd.ExecuteNonQuery()
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText008()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                sqlcon.Close()
            End If
        End Try
    End Sub

    'Method used for markattendence using authorid
    Public Function MarkAttendance(ByVal strauthorid As String)
        ' Runs a writer-side procedure for strauthorid without reading a result, then returns
        ' strAttendance unchanged. That is whatever the last getattendence stored, or Nothing.
        Try
            OpenWriterConnection()
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText006())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.ReadTextAt86440Len18()), strauthorid)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            sqlcmd.ExecuteNonQuery()
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeText007()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
        Return strAttendance
    End Function

    'Method use for getting accessrights at login flow 
    Public Function getaccessrights()
        Try
            ' Joins the values from GetMacAdd with the StringTable separator after each one, so
            ' values A and B give A, separator, B, separator. With no values, strID stays Nothing.
            Dim macAdd As ArrayList = GetMacAdd()
            Dim strID As String = Nothing
            Dim value As String

            For Each value In macAdd
                strID = strID + value + CStr(StringTable.ReadTextAt232Len2())
            Next
            ' The default is set before the connection opens, so if anything from here to the
            ' query throws, the caller still receives it. A query that returns no row replaces it
            ' with Nothing instead.
            strAccessRights = CStr(StringTable.StringAt75074Len10())
            OpenWriterConnection()


            sqlcmd.Parameters.Clear()
            sqlcmd.CommandTimeout = 300
            sqlcmd.CommandType = CommandType.StoredProcedure
            sqlcmd.CommandText = CStr(StringTable.DecodeText005())
            sqlcmd.Parameters.AddWithValue(CStr(StringTable.StringAt59542Len12()), strID)
            sqlda.SelectCommand = sqlcmd
            sqlcmd.Connection = sqlcon
            strAccessRights = sqlcmd.ExecuteScalar
        Catch sqlEx As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeStringAt73088Length38()) + sqlEx.Message)
        Finally
            If sqlcon.State = ConnectionState.Open Then
                CloseConnection()
            End If
        End Try
        Return strAccessRights
    End Function

    'Method used for getting mac address of the machine 
    Public Function GetMacAdd() As ArrayList
        ' Queries the WMI class named by DecodeText001. For each instance whose DecodeText002
        ' property converts to True, it adds that instance's DecodeText003 property as text; a
        ' null DecodeText002 value counts as False. An error while iterating shows a message box
        ' and returns the values collected so far. Creating the class object and its instance
        ' collection happens before the Try, so failures there reach the caller.
        Dim macAddress As New ArrayList()
        Dim mc As New ManagementClass(CStr(StringTable.DecodeText001()))
        Dim moc As ManagementObjectCollection = mc.GetInstances()

        Try
            For Each mo As ManagementObject In moc
                If Convert.ToBoolean(mo(CStr(StringTable.DecodeText002()))) Then
                    macAddress.Add(mo(CStr(StringTable.DecodeText003())).ToString())
                End If
            Next
        Catch errMsg As Exception
            MessageBox.Show(errMsg.Message, CStr(StringTable.DecodeText004()), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return macAddress
    End Function

    'Method used for getting the ipaddress of  the machine 
    Function IPv4AddressBytesToInteger(ByVal ipaAddress As IPAddress) As Integer
        Dim intAddress As Integer = 0

        Try
            Dim bytes() As Byte = Nothing
            If Not ipaAddress Is Nothing AndAlso ipaAddress.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then

                'Convert to bytes
                bytes = ipaAddress.GetAddressBytes()

                ' Each byte is widened with CInt before shifting. A Visual Basic shift on Integer
                ' never raises an overflow; the high bits simply move into the sign position.
                intAddress = CInt(bytes(0)) + (CInt(bytes(1)) << 8) + (CInt(bytes(2)) << 16) _
                    + (CInt(bytes(3)) << 24)
            Else
                intAddress = 0
            End If
        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeString304()) + ex.Message)

        End Try
        Return intAddress
    End Function

    ''' <summary>
    ''' Reads a count for strCID from a writer-side procedure and turns it into a new id. For counts
    ''' 0 to 8 it appends the ReadTextAt2000Len2 text to strCID, reads that as a Double and adds
    ''' count + 1. From 9 up it adds count + 1 to strCID itself, so strCID 1200 with count 12 gives
    ''' 1213. A negative count or a failed query returns an empty string, while strCID text that
    ''' CDbl cannot read throws to the caller.
    ''' </summary>
    Public Function GetAccID(ByVal strCID As String) As String
        ' The command is prepared outside the Try. If the connection fails to open,
        ' OpenWriterConnection only logs. ExecuteScalar then throws inside the Try on the closed
        ' connection, and the Catch returns an empty string after Finally runs.
        Me.OpenWriterConnection()
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandTimeout = 300
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = CStr(StringTable.DecodeString302())
        sqlcmd.Parameters.AddWithValue(CStr(StringTable.DecodeString226()), strCID)
        sqlcmd.Connection = sqlcon
        Dim intCount As Integer
        Dim rAccId, AccId As String
        Try
            ' Convert.ToInt32 turns a Nothing scalar, as from a result with no rows, into 0, so
            ' that case yields the id for count 0. A DBNull scalar throws and takes the Catch
            ' path.
            intCount = Convert.ToInt32(sqlcmd.ExecuteScalar())

        Catch ex As Exception
            Logger.Error(Frmlogin.authorid + CStr(StringTable.DecodeString303()) + ex.Message)
            rAccId = ""
            Return rAccId
        Finally
            If sqlcon.State = ConnectionState.Open Then
                Me.CloseConnection()
            End If
        End Try
        AccId = Nothing
        If intCount >= 0 And intCount < 9 Then
            ' The Double sum becomes text through implicit conversion when stored in the String
            ' AccId.
            AccId = CDbl(strCID + CStr(StringTable.ReadTextAt2000Len2())) + (intCount + 1)
            rAccId = AccId
        ElseIf intCount >= 9 Then
            AccId = CDbl(strCID) + (intCount + 1)
            rAccId = AccId
        Else
            rAccId = ""
        End If
        Return rAccId
    End Function
    ''' <summary>
    ''' Rewrites the application's own configuration file. Under the document element named by
    ''' ReadTextAt27176Len8, each child named DecodeString299 whose first attribute equals
    ''' DecodeString300 gets its second attribute set to the application directory plus
    ''' DecodeString301. The file is then saved in place. Matching and writing go by attribute
    ''' position, so the attribute order in the file decides what changes.
    ''' </summary>
    Public Sub UpdateConnectionString()
        Dim xmlDoc As New System.Xml.XmlDocument()
        Dim appConnStr As String
        ' With XmlResolver set to Nothing, loading resolves no external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        For Each el As XmlElement In xmlDoc(CStr(StringTable.ReadTextAt27176Len8()))
            If el.Name = CStr(StringTable.DecodeString299()) Then
                If el.Attributes(0).Value = CStr(StringTable.DecodeString300()) Then
                    appConnStr = System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile.ToString()
                    el.Attributes(1).Value = AppDomain.CurrentDomain.BaseDirectory + CStr(StringTable.DecodeString301())
                End If
            End If
        Next

        ' Save writes the whole document back, including the elements left unchanged.
        xmlDoc.Save(System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
    End Sub

    ''' <summary>
    ''' Walks three element levels down by StringTable names, sets the first attribute of each
    ''' matching child to the ReadTextAt202Len6 text, then saves the configuration file. It also
    ''' refreshes strConnectionString from the writer connection string. If any of the three
    ''' elements is missing, the indexer returns Nothing and the loop throws; with no Try here, that
    ''' reaches the caller.
    ''' </summary>
    Public Sub RevertConnectionString()
        Dim xmlDoc As New System.Xml.XmlDocument()
        strConnectionString = objQuestionNumber.GetwriterConnectionString()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        For Each el As XmlElement In xmlDoc(CStr(StringTable.DecodeString295()))(CStr(StringTable.DecodeString296()))(CStr(StringTable.DecodeString297()))
            If el.Name = CStr(StringTable.DecodeString298()) Then
                el.Attributes(0).Value = CStr(StringTable.ReadTextAt202Len6())
            End If
        Next
        xmlDoc.Save(System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
    End Sub
End Class
