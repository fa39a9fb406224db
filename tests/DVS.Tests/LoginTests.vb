'*****************************************************************************************************/
'LoginTests.vb
'The login screen as My.MyApplication starts it, its Login click without a database or web service,
'the idle counter that the message filter resets and the login timer counts, and the cache cleanup
'*****************************************************************************************************/
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'The program's own application class; only opens its protected OnCreateMainForm/MainForm to the tests
Friend Class ProgramStart
    Inherits DVS.My.MyApplication
    Function LoginForm() As DVS.Frmlogin
        OnCreateMainForm()
        Return DirectCast(MainForm, DVS.Frmlogin)
    End Function
End Class

'Runs an action that may open modal windows; a timer closes each one and records its text
'(the message of a MessageBox, else the window's type name)
Friend Module ModalWindows
    Function CloseEach(ByVal action As Action, ByRef thrown As Exception) As List(Of String)
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If Not f.Modal Then Continue For
                                        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        shown.Add(If(text Is Nothing, f.GetType().Name, CStr(text.GetValue(f))))
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Catch ex As Exception
            thrown = ex
        Finally
            closer.Stop()
            closer.Dispose()
        End Try
        Return shown
    End Function

    'Raises the timer's Tick, which runs the handler the form wires to it
    Sub Tick(ByVal t As Timer)
        t.GetType().GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, {EventArgs.Empty})
    End Sub
End Module

Public Class LoginTests

    <Fact>
    Public Sub LoginClick_WithoutDatabase_ShowsReaderServerMessage()
        Dim login = New ProgramStart().LoginForm()
        login.Show()
        Assert.Equal(DVS.VersionInfo.strDisplayVersionNo, login.lblversion.Text)
        login.txtUsername.Text = "examiner01"
        login.txtPassword.Text = "secret99"
        Dim thrown As Exception = Nothing
        Dim shown = CloseEach(Sub() login.btnlogin.PerformClick(), thrown)
        If App.Resources.NetworkStatus.IsConnected() Then
            'No reader database: the message and the form disposed, and nothing runs after it
            Assert.Equal({"Please contact the administrator as user is not connected to DVS reader Server."}, shown)
            Assert.True(login.IsDisposed)
            Assert.Null(thrown)
        Else
            Assert.Equal({"Network connection is required at least for the first time while answer script is being allotted."}, shown)
            Assert.Null(thrown)
            login.Dispose()
        End If
    End Sub

    'The cache cleanup that login and logout run through Valuation.deletefiles
    <Fact>
    Public Sub Directorydeletion_DeletesEverySubfolderAndLeavesTheFiles()
        Dim folder As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(folder, "AS1", "pages"))
        Directory.CreateDirectory(Path.Combine(folder, "AS2"))
        File.WriteAllText(Path.Combine(folder, "page1.jpg"), "x")
        Call New DVS.Valuation().Directorydeletion(folder)
        Assert.Empty(Directory.GetDirectories(folder))
        Assert.True(File.Exists(Path.Combine(folder, "page1.jpg")))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub MessageFilter_InputResetsIdleCounter_OtherMessagesLeaveIt()
        Dim login = New ProgramStart().LoginForm()
        'mouse move, key down, left/right/middle/x button down, mouse wheel
        For Each msg In {&H200, &H100, &H201, &H204, &H207, &H20B, &H20A}
            App.Resources.NetworkStatus.intEventcount = 9
            Assert.False(login.PreFilterMessage(Message.Create(IntPtr.Zero, msg, IntPtr.Zero, IntPtr.Zero)))
            Assert.Equal(0, App.Resources.NetworkStatus.intEventcount)
        Next
        'paint, timer, left button up
        For Each msg In {&HF, &H113, &H202}
            App.Resources.NetworkStatus.intEventcount = 9
            Assert.False(login.PreFilterMessage(Message.Create(IntPtr.Zero, msg, IntPtr.Zero, IntPtr.Zero)))
            Assert.Equal(9, App.Resources.NetworkStatus.intEventcount)
        Next
        login.Dispose()
    End Sub

    <Fact>
    Public Sub LoginTimerTick_CountsIdleTicks_AndStartsMarksUploadAtItsInterval()
        Dim login = New ProgramStart().LoginForm()
        Dim uploadStarted As New Threading.ManualResetEvent(False)
        Dim uploadRelease As New Threading.ManualResetEvent(False)
        AddHandler login.bwUploadMarks.DoWork, Sub()
                                                   uploadStarted.Set()
                                                   uploadRelease.WaitOne(5000)
                                               End Sub
        DVS.Valuation.intMarksUploadInterval = 3
        DVS.Valuation.intAutomaticLock = 100
        DVS.Valuation.intAutomaticLogout = 200
        App.Resources.NetworkStatus.intEventcount = 2
        Tick(login.TEventTrack)
        Assert.Equal(3, App.Resources.NetworkStatus.intEventcount)
        Assert.False(uploadStarted.WaitOne(300))
        Tick(login.TEventTrack)
        Assert.Equal(4, App.Resources.NetworkStatus.intEventcount)
        Assert.True(uploadStarted.WaitOne(3000))
        'Idle up to the interval again while that upload still runs: it is not started twice
        App.Resources.NetworkStatus.intEventcount = 3
        Tick(login.TEventTrack)
        uploadRelease.Set()
        login.Dispose()
    End Sub

    <Fact>
    Public Sub LoginTimerTick_AtLockCount_ShowsUnlockScreenOnlyWhenAutolockEnabled()
        Dim login = New ProgramStart().LoginForm()
        DVS.Valuation.intMarksUploadInterval = 100
        DVS.Valuation.intAutomaticLock = 5
        DVS.Valuation.intAutomaticLogout = 200
        Dim thrown As Exception = Nothing

        DVS.Valuation.strEnableAutolock = "Yes"
        App.Resources.NetworkStatus.intEventcount = 4
        Assert.Equal({"FrmUnlock"}, CloseEach(Sub() Tick(login.TEventTrack), thrown))
        Assert.Null(thrown)

        DVS.Valuation.strEnableAutolock = "No"
        App.Resources.NetworkStatus.intEventcount = 4
        Assert.Empty(CloseEach(Sub() Tick(login.TEventTrack), thrown))
        Assert.Equal(5, App.Resources.NetworkStatus.intEventcount)
        login.Dispose()
    End Sub
End Class
