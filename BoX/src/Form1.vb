' Hosts a box that the Main object RB draws on PictureBox1, passing the picture box's mouse and
' paint events straight to it. Buttons create the box, toggle whether it is shown and report its
' bounds, while five style controls choose its line style. Visible and Measure are enabled once
' Create has run.
Imports Rubber.MyClassLib

Public Class Form1

    ''' <summary>
    ''' One shared Main instance, so every handler below acts on the same box.
    ''' </summary>
    Private RB As New Main()

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    'Eseguito dopo InitializeComponent()
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on load, before any button can be clicked.
        RB.BoxPassWord = "YOUR-RUBBER-LICENSE-KEY"
    End Sub

    ''' <summary>
    ''' Mouse and paint events are handed to RB unchanged; the form does no drawing itself.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        RB.BoxMouseMove(e)
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        RB.BoxPaint(e)
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        RB.BoxMouseDown(e)
    End Sub

    Private Sub PulsCreate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PulsCreate.Click
        Me.PulsVisible.Enabled = True
        Me.PulsVisible.Text = "Hide"
        Me.PulsMeasure.Enabled = True
        ' The four numbers reach BoxCreate as given; Measure later shows the resulting BoxBound.
        Call RB.BoxCreate(Me.PictureBox1, 10, 10, 310, 210)

    End Sub

    Private Sub PulsVisible_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PulsVisible.Click
        ' The current BoxVisible decides the branch, so the button text names what the next click
        ' will do, and Measure stays disabled while the box is hidden.
        If RB.BoxVisible Then
            Me.PulsVisible.Text = "Visible"
            Me.PulsMeasure.Enabled = False
            RB.BoxVisible = False
        Else
            Me.PulsVisible.Text = "Hide"
            Me.PulsMeasure.Enabled = True
            RB.BoxVisible = True
        End If


    End Sub

    Private Sub PulsMeasure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PulsMeasure.Click
        ' vbCr puts each value on its own line.
        MsgBox("Pos X = " & RB.BoxBound.X & vbCr & "Pos Y = " & RB.BoxBound.Y & vbCr & "Width = " & RB.BoxBound.Width & vbCr & "Height = " & RB.BoxBound.Height)
    End Sub

    ''' <summary>
    ''' The Checked state is never read, so the style follows whichever control raised the event,
    ''' even when it was unchecked.
    ''' </summary>
    Private Sub CheckedStyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CkLine.CheckedChanged, CKDash.CheckedChanged, CKDot.CheckedChanged, CKDashDot.CheckedChanged, CKDashDotDot.CheckedChanged
        If sender Is CkLine Then RB.BoxStyle = Main.BoxStyleMode.Line
        If sender Is CKDash Then RB.BoxStyle = Main.BoxStyleMode.Dash
        If sender Is CKDot Then RB.BoxStyle = Main.BoxStyleMode.Dot
        If sender Is CKDashDot Then RB.BoxStyle = Main.BoxStyleMode.DashDot
        If sender Is CKDashDotDot Then RB.BoxStyle = Main.BoxStyleMode.DashDotDot
    End Sub

    Private Sub LBUrl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBUrl.LinkClicked
        ' Opens the page with the system's default handler.
        System.Diagnostics.Process.Start("http://www.rubber-home.example/rubber/rubber.htm")
    End Sub

End Class
