' Shows a borderless strip of colour swatches and records the one clicked. SetUp must be called
' first to fill the form with one panel per colour; clicking a panel stores its colour, hides the
' form and re-raises the mouse event.
Partial Public Class ColourDialog
    Inherits Form

    Private _SelectedColor As Color
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public ReadOnly Property SelectedColor() As Color
        Get
            Return _SelectedColor
        End Get
    End Property
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ControlBox = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
    End Sub
    Public Sub SetUp(ByVal colorList As List(Of Color))
        ' Integer division: a 300-pixel form with 4 colours gives 75-pixel panels, and any
        ' remainder is left uncovered. An empty list divides by zero.
        Dim PanelWidth As Integer = Width \ colorList.Count
        Dim colors() As Color = colorList.ToArray

        For index As Integer = 0 To colors.GetUpperBound(0)
            Dim pnl As New Panel
            pnl.Name = App.Resources.StringTable.ReadTextAt8052Len10() & index.ToString
            pnl.Width = PanelWidth
            pnl.Height = Me.Height
            pnl.Location = New Point(index * PanelWidth, 0)
            pnl.BackColor = colors(index)
            AddHandler pnl.MouseDown, New MouseEventHandler(AddressOf PanelMouseDown)
            Controls.Add(pnl)
        Next
    End Sub
    Private Sub PanelMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If TypeOf sender Is Panel Then
            _SelectedColor = CType(sender, Panel).BackColor
        End If
        ' The colour is stored before the event is raised, so handlers can read SelectedColor.
        Me.Hide()
        RaiseEvent MouseDown(sender, e)
    End Sub
End Class
