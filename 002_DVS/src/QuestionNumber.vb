Imports App.Resources

Public Class QuestionNumber
    Dim command As New SqlClient.SqlCommand
    Dim da As New SqlClient.SqlDataAdapter
    Dim ds As New DataSet
    ''' <summary>
    ''' Shared fields, so every QuestionNumber instance reads and fills the same cached connection
    ''' strings. Because a Nothing string equals "" in Visual Basic, an unset cache counts as empty
    ''' and is built on first use.
    ''' </summary>
    Public Shared STRReadConnString As String
    Public Shared STRWriteConnString As String
    Public Shared STRImageConnString As String
    ''' <summary>
    ''' Holds the location code the cached image connection string was last built for, so
    ''' GetImageConnectionString can tell when to rebuild.
    ''' </summary>
    Public Shared STRLocationCode As String
    Dim strCharacter As String
    Dim Objenc As New Startup.RijndaelCipher
    Dim strEncKey As String
    Dim strValue As String
    Dim strResult As String
    ''' <summary>
    ''' Instance-level counter reused as the loop variable by all three connection-string builders.
    ''' getquestionnumber declares its own local of the same name, which hides this one.
    ''' </summary>
    Dim intCount As Integer
    ''' <summary>
    ''' One service proxy per instance; each method sets its Url from configuration before calling
    ''' it.
    ''' </summary>
    Dim authenticationService As New WebReference.EMSAuthentication
    ''' <summary>
    ''' Returns the DataSet the authentication service gives back for this application's version
    ''' check.
    ''' </summary>
    Function VerifyApplicationVersion() As DataSet
        authenticationService.Url = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText271()))
        ' Stores the IP address reported by the service in the shared NetworkStatus.strIPAdress
        ' before the version call is made.
        NetworkStatus.strIPAdress = authenticationService.GetIPAddress()
        authenticationService.Url = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText271()))
        ' Sends a fixed identifier with VersionInfo.VersionNo and returns the service's DataSet
        ' unchanged.
        Dim dsVersion As DataSet = authenticationService.VersionConutrolentry(CStr(StringTable.ReadTextAt202Len6()), VersionInfo.VersionNo)
        Return dsVersion
    End Function
    ''' <summary>
    ''' Builds the reader connection string once per process and returns the shared cached copy
    ''' afterwards. The write and image builders follow the same steps: get encrypted parts from the
    ''' service, decrypt each, then join them with fixed separators.
    ''' </summary>
    Public Function GetReaderConnectionString() As String
        If STRReadConnString = "" Then
            Dim STRConn As New ArrayList
            Dim STRConnString As New ArrayList
            Dim strKey As String
            ' The configured key selects which connection's parts the service returns. The writer
            ' uses a different setting name, and the image builder can use a caller-supplied code.
            strKey = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText281()))
            authenticationService.Url = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText271()))
            ' CallEncrypt returns an array of encrypted parts, which AddRange copies into STRConn
            ' in order.
            STRConn.AddRange(authenticationService.CallEncrypt(strKey, CStr(StringTable.ReadTextAt4Len2()), CStr(StringTable.DecodeText257()), CStr(StringTable.DecodeText264()), ""))
            If STRConn.Count > 0 Then
                For intCount = 0 To STRConn.Count - 1
                    ' Each part is decrypted with the same fixed key arguments, in the order
                    ' received. The position of a part decides where it lands in the joined
                    ' string.
                    STRConnString.Add(Startup.RijndaelCipher.Decrypt(STRConn(intCount).ToString, CStr(StringTable.DecodeText272()), CStr(StringTable.DecodeText273()), CStr(StringTable.DecodeText236()), 2, CStr(StringTable.DecodeText274()), 256))
                Next
            End If
            ' Needs at least four decrypted parts. With fewer, for example an empty reply,
            ' STRConnString(0) or a later index throws ArgumentOutOfRangeException and the cache
            ' stays empty. Parts beyond the fourth are ignored.
            STRReadConnString = CStr(StringTable.DecodeText275()) & STRConnString(0).ToString & CStr(StringTable.DecodeText276()) & STRConnString(1).ToString & CStr(StringTable.DecodeText277()) & STRConnString(2).ToString & CStr(StringTable.DecodeText278()) & STRConnString(3).ToString & CStr(StringTable.DecodeText279())
        End If
        Return STRReadConnString
    End Function
    Public Function GetwriterConnectionString() As String
        ' Same caching rule as the reader string: built only while the shared value is empty.
        If STRWriteConnString = "" Then
            Dim STRConn As New ArrayList
            Dim STRConnString As New ArrayList
            Dim strKey As String
            ' Only the app-setting name differs from the reader builder; the service call,
            ' decryption and join are identical.
            strKey = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText280()))
            authenticationService.Url = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText271()))
            STRConn.AddRange(authenticationService.CallEncrypt(strKey, CStr(StringTable.ReadTextAt4Len2()), CStr(StringTable.DecodeText257()), CStr(StringTable.DecodeText264()), ""))
            If STRConn.Count > 0 Then
                For intCount = 0 To STRConn.Count - 1
                    STRConnString.Add(Startup.RijndaelCipher.Decrypt(STRConn(intCount).ToString, CStr(StringTable.DecodeText272()), CStr(StringTable.DecodeText273()), CStr(StringTable.DecodeText236()), 2, CStr(StringTable.DecodeText274()), 256))
                Next
            End If
            STRWriteConnString = CStr(StringTable.DecodeText275()) & STRConnString(0).ToString & CStr(StringTable.DecodeText276()) & STRConnString(1).ToString & CStr(StringTable.DecodeText277()) & STRConnString(2).ToString & CStr(StringTable.DecodeText278()) & STRConnString(3).ToString & CStr(StringTable.DecodeText279())
        End If
        Return STRWriteConnString
    End Function
    ''' <summary>
    ''' Caches a single image connection string together with the location code it was built for.
    ''' Calls that alternate between codes therefore rebuild on every change.
    ''' </summary>
    Public Function GetImageConnectionString(Optional ByVal locationcode As String = "") As String
        ' Rebuilds when the requested code differs from the last one or nothing is cached yet. The
        ' code is recorded before the service call, so if the build then throws, the next call
        ' with the same code still retries because the string is empty.
        If Not STRLocationCode = locationcode OrElse STRImageConnString = "" Then
            STRLocationCode = locationcode
            Dim STRConn As New ArrayList
            Dim STRConnString As New ArrayList
            Dim strKey As String
            ' An empty location code falls back to the configured default key. Any other value is
            ' passed to the service as the key itself.
            If locationcode.Length = 0 Then
                strKey = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText270()))
            Else
                strKey = locationcode
            End If
            authenticationService.Url = System.Configuration.ConfigurationSettings.AppSettings(CStr(StringTable.DecodeText271()))
            STRConn.AddRange(authenticationService.CallEncrypt(strKey, CStr(StringTable.ReadTextAt4Len2()), CStr(StringTable.DecodeText257()), CStr(StringTable.DecodeText264()), ""))
            If STRConn.Count > 0 Then
                For intCount = 0 To STRConn.Count - 1
                    STRConnString.Add(Startup.RijndaelCipher.Decrypt(STRConn(intCount).ToString, CStr(StringTable.DecodeText272()), CStr(StringTable.DecodeText273()), CStr(StringTable.DecodeText236()), 2, CStr(StringTable.DecodeText274()), 256))
                Next
            End If
            ' The same four-part join as the reader and writer strings, so it carries the same
            ' need for at least four decrypted parts.
            STRImageConnString = CStr(StringTable.DecodeText275()) & STRConnString(0).ToString & CStr(StringTable.DecodeText276()) & STRConnString(1).ToString & CStr(StringTable.DecodeText277()) & STRConnString(2).ToString & CStr(StringTable.DecodeText278()) & STRConnString(3).ToString & CStr(StringTable.DecodeText279())
        End If
        Return STRImageConnString
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object holding a string. The result is ""
    ''' whenever no rule below matches.
    ''' </summary>
    Public Function getquestionnumber(ByVal strqno As String, ByVal strQFlag As String)
        Dim convertQno As String
        Dim Count As Integer
        Dim intCount As Integer
        Dim strqstring As String

        convertQno = strqno

        ' Input containing this text is scored by counting empty pieces after a split. Any other
        ' input is scanned character by character in the Else branch.
        If convertQno.Contains(CStr(StringTable.ReadTextAt118Len2())) Then
            strqstring = ""
            ' Two substrings are stripped first, then the text is split on the character i.
            ' Adjacent, leading or trailing i's produce empty pieces. For example, "iiX" splits
            ' into "", "" and "X", giving Count 2.
            Dim strqno1() As String = convertQno.Replace(CStr(StringTable.DecodeText250()), "").Replace(CStr(StringTable.DecodeText251()), "").Split("i")
            For intCount = 0 To strqno1.Length - 1
                If strqno1(intCount) = "" Then
                    Count = Count + 1
                End If
            Next
            Dim intTokenCount As Integer = 0
            ' Split always yields at least one element, so strqno1(0) exists. Because And does not
            ' short-circuit, every test in each condition is evaluated. Counts 1 to 9 pick the
            ' same nine results that the character scan below gives for its nine characters.
            If Count = 1 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.ReadTextAt35566Len4())
            ElseIf Count = 2 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.ReadTextAt41194Len4())
            ElseIf Count = 3 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.ReadTextAt62142Len4())
            ElseIf Count = 4 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.ReadTextAt2018Len4())
            ElseIf Count = 5 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText252())
            ElseIf Count = 6 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText253())
            ElseIf Count = 7 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText254())
            ElseIf Count = 8 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText255())
            ElseIf Count = 9 And strqno1(0).Contains(CStr(StringTable.ReadTextAt4Len2())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText256())



            ElseIf Count = 1 And strqno1(0).Contains(CStr(StringTable.DecodeText257())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                ' When the first piece contains the DecodeText257 text instead, only counts 1 to 6
                ' are mapped, to a separate set of results. Count 0 or a higher count leaves
                ' strqstring empty.
                strqstring = CStr(StringTable.DecodeText258())
            ElseIf Count = 2 And strqno1(0).Contains(CStr(StringTable.DecodeText257())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText259())
            ElseIf Count = 3 And strqno1(0).Contains(CStr(StringTable.DecodeText257())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText260())
            ElseIf Count = 4 And strqno1(0).Contains(CStr(StringTable.DecodeText257())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText261())
            ElseIf Count = 5 And strqno1(0).Contains(CStr(StringTable.DecodeText257())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText262())
            ElseIf Count = 6 And strqno1(0).Contains(CStr(StringTable.DecodeText257())) = True And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                strqstring = CStr(StringTable.DecodeText263())


            End If
            ' Returns here without reaching the character scan.
            Return strqstring
        Else
            ' Scans every character and overwrites the result on each match, so the last matching
            ' character in the string decides the outcome.
            Dim Counting As Integer = 0
            Dim strqstring1 As String = ""
            For Counting = 0 To convertQno.Length - 1
                ' Digits match nothing and are skipped.
                If IsNumeric(convertQno(Counting)) = True Then

                ElseIf convertQno(Counting) = CStr(StringTable.ReadTextAt4Len2()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    ' With this flag, nine different characters map to nine results. The flag
                    ' tested in the first branch maps only two characters below, to results of
                    ' their own.
                    strqstring1 = CStr(StringTable.ReadTextAt35566Len4())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText257()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.ReadTextAt41194Len4())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText264()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.ReadTextAt62142Len4())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText265()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.ReadTextAt2018Len4())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText266()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.DecodeText252())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText267()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.DecodeText253())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText268()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.DecodeText254())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText269()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.DecodeText255())
                ElseIf convertQno(Counting) = CStr(StringTable.ReadTextAt118Len2()) And strQFlag = CStr(StringTable.ReadTextAt13946Len2()) Then
                    strqstring1 = CStr(StringTable.DecodeText256())


                ElseIf convertQno(Counting) = CStr(StringTable.ReadTextAt4Len2()) And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                    ' Only two characters are mapped for this flag; all others leave the previous
                    ' result in place.
                    strqstring1 = CStr(StringTable.ReadTextAt2000Len4())
                ElseIf convertQno(Counting) = CStr(StringTable.DecodeText257()) And strQFlag = CStr(StringTable.ReadTextAt0Len2()) Then
                    strqstring1 = CStr(StringTable.ReadTextAt3014Len4())
                End If
            Next
            ' Returns "" when no character matched or the flag equals neither tested value.
            Return strqstring1
        End If
    End Function
    ''' <summary>
    ''' Maps 0 through 8 to nine fixed strings and any other number to "". Like getquestionnumber,
    ''' it returns Object because no return type is declared.
    ''' </summary>
    Public Function getcharacter(ByVal intnum As Integer)
        Dim strchar As String = ""
        If intnum = 0 Then
            strchar = CStr(StringTable.DecodeText241())
        ElseIf intnum = 1 Then
            strchar = CStr(StringTable.DecodeText242())
        ElseIf intnum = 2 Then
            strchar = CStr(StringTable.DecodeText243())
        ElseIf intnum = 3 Then
            strchar = CStr(StringTable.DecodeText244())
        ElseIf intnum = 4 Then
            strchar = CStr(StringTable.DecodeText245())
        ElseIf intnum = 5 Then
            strchar = CStr(StringTable.DecodeText246())
        ElseIf intnum = 6 Then
            strchar = CStr(StringTable.DecodeText247())
        ElseIf intnum = 7 Then
            strchar = CStr(StringTable.DecodeText248())
        ElseIf intnum = 8 Then
            strchar = CStr(StringTable.DecodeText249())
        End If
        ' A negative value or anything above 8 falls through every test and returns the empty
        ' default.
        Return strchar

    End Function
End Class
