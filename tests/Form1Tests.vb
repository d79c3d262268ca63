Imports System.Reflection
Imports Rubber.MyClassLib

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The form comes from the project under test; Show runs before the private field is read, and
    ''' the first test relies on the window being visible.
    ''' </summary>
    Private ReadOnly Form As New Form1()
    Private ReadOnly RB As Main

    Public Sub New()
        Form.Show()
        ' The Main instance is read from Form1's private field RB, so these tests inspect the same
        ' box that the form's buttons and picture-box events drive.
        RB = CType(GetType(Form1).GetField("RB", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form), Main)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        ' Nested controls are searched too, and Single throws when a name is missing or repeated,
        ' so a renamed control fails at once.
        Return CType(Form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Create clicked behind the licence: the box is (10,10) to (310,210).</summary>
    Private Sub CreateBox()
        ' The key must be set before the click, because BoxCreate refuses to do anything until it
        ' is registered.
        Register(RB)
        Find(Of Button)("PulsCreate").PerformClick()
    End Sub

    <Fact>
    Sub Start_OpensTheWindowWithItsControls()
        Assert.True(Form.Visible)
        Assert.NotNull(Find(Of PictureBox)("PictureBox1").Image)
        Assert.Equal({"Create", "Hide", "Measure"}, {"PulsCreate", "PulsVisible", "PulsMeasure"}.Select(Function(n) Find(Of Button)(n).Text))
        Assert.False(Find(Of Button)("PulsVisible").Enabled)
        Assert.False(Find(Of Button)("PulsMeasure").Enabled)
        Assert.Equal(" Line Style", Find(Of GroupBox)("GroupBox1").Text)
        Assert.True(Find(Of RadioButton)("CKDot").Checked)
        Assert.Equal("Ixridex Soft Home", Find(Of LinkLabel)("LBUrl").Text)
    End Sub

    <Fact>
    Sub CreateButton_WithTheShippedKey_AsksForThePassCode()
        ' Without Register, the click reaches BoxCreate's refusal branch, so the message is shown
        ' and nothing is drawn; the test also pins that the form enables Hide and Measure anyway.
        Assert.Equal("Enter Your Pass Code", Dialog(Sub() Find(Of Button)("PulsCreate").PerformClick()))
        Assert.True(Find(Of Button)("PulsVisible").Enabled)
        Assert.True(Find(Of Button)("PulsMeasure").Enabled)
        Assert.False(RB.BoxVisible)
    End Sub

    <Fact>
    Sub HideButton_TogglesTheBoxItsTextAndMeasure()
        CreateBox()
        Dim hide = Find(Of Button)("PulsVisible")
        hide.PerformClick()
        Assert.Equal("Visible", hide.Text)
        Assert.False(Find(Of Button)("PulsMeasure").Enabled)
        Assert.False(RB.BoxVisible)
        hide.PerformClick()
        Assert.Equal("Hide", hide.Text)
        Assert.True(Find(Of Button)("PulsMeasure").Enabled)
        Assert.True(RB.BoxVisible)
    End Sub

    <Fact>
    Sub MeasureButton_ShowsTheBounds()
        CreateBox()
        ' Measure reports BoxBound: the width is 310 - 10 = 300 and the height is 210 - 10 = 200,
        ' with the lines joined by vbCr.
        Assert.Equal("Pos X = 10" & vbCr & "Pos Y = 10" & vbCr & "Width = 300" & vbCr & "Height = 200",
                     Dialog(Sub() Find(Of Button)("PulsMeasure").PerformClick()))
    End Sub

    <Fact>
    Sub StyleButtons_SetTheStyleOfTheButtonClicked()
        ' CKDot comes last, so the form ends on the style that was checked at start.
        For Each style In {("CkLine", Main.BoxStyleMode.Line), ("CKDash", Main.BoxStyleMode.Dash), ("CKDashDot", Main.BoxStyleMode.DashDot),
                           ("CKDashDotDot", Main.BoxStyleMode.DashDotDot), ("CKDot", Main.BoxStyleMode.Dot)}
            Find(Of RadioButton)(style.Item1).PerformClick()
            Assert.Equal(style.Item2, RB.BoxStyle)
        Next
    End Sub

    <Fact>
    Sub PictureMouse_HoversAndDragsTheBox()
        CreateBox()
        Dim pict = Find(Of PictureBox)("PictureBox1")
        ' Point (310,100) lies on the one-pixel right-edge column (X equal to 310, Y strictly
        ' between 10 and 210), so hovering there picks the right-edge mode.
        Raise(pict, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, 310, 100, 0))
        Assert.Same(Cursors.SizeWE, pict.Cursor)
        Raise(pict, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 310, 100, 0))
        ' The drag keeps the right-edge mode, and 330 is greater than 10 + 1, so the right side
        ' moves to 330 and the width becomes 320.
        Raise(pict, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 330, 100, 0))
        Assert.Equal(New Rectangle(10, 10, 320, 200), RB.BoxBound)
    End Sub

    <Fact>
    Sub PicturePaint_RedrawsTheBox()
        CreateBox()
        Dim pict = Find(Of PictureBox)("PictureBox1")
        Using g = pict.CreateGraphics()
            ' The paint handler draws once with the default dotted pen (style 2) in the mix that
            ' BoxCreate set.
            Assert.Equal({"10,10,310,210 pen style 2 mix 10"}, Drawn(Sub() Raise(pict, "Paint", New PaintEventArgs(g, pict.ClientRectangle))))
        End Using
    End Sub

End Class
