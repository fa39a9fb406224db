'*****************************************************************************************************/
'MarkingScreenTests.vb
'Marking a page on FrmValuationScreen as FrmValuation opens it: with the tick-or-cross tool chosen, a
'left click stamps a tick and a right click a cross, drawn from the image files beside DVS.exe
'Going to a typed page on FrmValuationNavigation: only a whole page number in range moves the page
'Showing a question on FrmValuationScreen: one whose panel can't be built shows no earlier question
'*****************************************************************************************************/
<Collection("DVS forms")>
Public Class MarkingScreenTests

    Private Shared Sub Click(ByVal page As PictureBox, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        Dim press As New MouseEventArgs(button, 1, x, y, 0)
        For Each raise As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(raise, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(page, {press})
        Next
    End Sub

    <Fact>
    Public Sub TickCross_LeftClickStampsATick_RightClickACross()
        Dim screenType As Type = GetType(DVS.FrmValuationScreen)
        Using screen As New DVS.FrmValuationScreen("AS1", "C1", "Physics", "", "KEY", 0)
            'The page handlers look the page up in this table by a hidden filter: here a column of that name
            CType(Member(screenType, screen, "_annotationTable"), DataTable).Columns.Add(App.Resources.StringTable.ReadTextAt88864Len28() & "0" & App.Resources.StringTable.ReadTextAt784Len2(), GetType(Boolean))
            Dim pages As New DataTable()
            pages.Columns.Add(App.Resources.StringTable.ReadTextAt72380Len18(), GetType(Byte()))
            Using white As New Bitmap(400, 300), stream As New MemoryStream()
                Graphics.FromImage(white).Clear(Color.White)
                white.Save(stream, Imaging.ImageFormat.Png)
                pages.Rows.Add(stream.ToArray())
            End Using
            SetMember(screenType, screen, "_fileTable", pages)
            Member(screenType, screen, "LoadImages")
            Dim page As PictureBox = CType(CType(Member(screenType, screen, "_pendingItems"), ArrayList)(0), PictureBox)

            'Not shown, so PerformClick would do nothing
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(screen.TickCross, {EventArgs.Empty})
            Click(page, MouseButtons.Left, 100, 100)
            Click(page, MouseButtons.Right, 250, 150)

            Using stampImage As New Bitmap(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tick.png")), shown As New Bitmap(page.Width, page.Height)
                Dim stamp As Color = stampImage.GetPixel(0, 0)
                page.DrawToBitmap(shown, New Rectangle(0, 0, page.Width, page.Height))
                Assert.Equal(stamp.ToArgb(), shown.GetPixel(125, 125).ToArgb())
                Assert.Equal(stamp.ToArgb(), shown.GetPixel(275, 175).ToArgb())
                Assert.Equal(Color.White.ToArgb(), shown.GetPixel(200, 250).ToArgb())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A page number that is not whole, zero or past the last page is refused with a message and
    ''' leaves the current page as it was; a page in range becomes the 0-based current page.
    ''' </summary>
    <Fact>
    Public Sub GoToPage_RefusesWhatIsNotAPageAndKeepsTheCurrentPage()
        Dim screenType As Type = GetType(DVS.FrmValuationNavigation)
        Using screen As New DVS.FrmValuationNavigation("AS1", "C1", "Physics", "", "KEY", 0)
            CType(Member(screenType, screen, "SelectedNodes"), ArrayList).AddRange({"page1", "page2", "page3"})
            SetMember(screenType, screen, "QuestionSpacing", 1)
            Dim goToClick As Reflection.MethodInfo = screenType.GetMethod("OnGoToPageClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each typed As String In {"2.5", "0", "4", "3"}
                screen.txtGoTo.Text = typed
                Dim thrown As Exception = Nothing
                Dim shown = CloseEach(Sub() goToClick.Invoke(screen, {Nothing, EventArgs.Empty}), thrown)
                Assert.Null(thrown)
                Assert.Equal(If(typed = "3", 0, 1), shown.Count)
                Assert.Equal(If(typed = "3", 2, 1), CInt(Member(screenType, screen, "QuestionSpacing")))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Offline, with no question file beside DVS.exe, the question's panel can't be built; the display
    ''' must not show the panel of the question shown before it.
    ''' </summary>
    <Fact>
    Public Sub QuestionThatCannotBeBuilt_DoesNotShowThePreviousQuestion()
        Dim wasOffline As Boolean = Frmlogin.isOffline
        Dim screenType As Type = GetType(DVS.FrmValuationScreen)
        Using screen As New DVS.FrmValuationScreen("AS1", "C1", "Physics", "", "KEY", 0)
            Try
                Frmlogin.isOffline = True
                'The flag lookup selects by a hidden filter: here a column of that name, with no row
                Dim flags As New DataTable(App.Resources.StringTable.ReadTextAt14154Len26())
                flags.Columns.Add(App.Resources.StringTable.ReadTextAt24674Len12() & App.Resources.StringTable.ReadTextAt50910Len50() & "Q2" & App.Resources.StringTable.ReadTextAt45358Len36() & "E2" & App.Resources.StringTable.ReadTextAt784Len2(), GetType(Boolean))
                CType(Member(screenType, screen, "_dataSet"), DataSet).Tables.Add(flags)
                Dim previous As New TableLayoutPanel()
                screen.PBDisplay.Controls.Add(previous)
                SetMember(screenType, screen, "_gridLayoutPanel", previous)

                screenType.GetMethod("LoadQuestionPanel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String), GetType(String), GetType(String), GetType(String), GetType(String)}, Nothing).Invoke(screen, {"Q2", "E2", App.Resources.StringTable.ReadTextAt13946Len2(), "", ""})

                Assert.DoesNotContain(previous, screen.PBDisplay.Controls.Cast(Of Control)())
            Finally
                Frmlogin.isOffline = wasOffline
            End Try
        End Using
    End Sub
End Class
