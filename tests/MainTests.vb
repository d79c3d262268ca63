Imports Rubber.MyClassLib

Public Class MainTests

    ''' <summary>
    ''' The picture box is never placed on a form; BoxCreate only needs its Graphics.
    ''' </summary>
    Private ReadOnly Pict As New PictureBox With {.Size = New Size(400, 300)}
    Private ReadOnly RB As New Main()

    ''' <summary>A registered box from (10,20) to (50,80), given with its corners swapped.</summary>
    Private Sub CreateBox()
        Register(RB)
        ' X1 = 50 is greater than X2 - 4 = 6, so the X values are swapped to 10 and 50; Y = 20 and
        ' 80 are already ordered.
        RB.BoxCreate(Pict, 50, 20, 10, 80)
    End Sub

    Private Sub Move(x As Integer, y As Integer, Optional button As MouseButtons = MouseButtons.None)
        ' A button of None makes this a hover that picks a mode, while Left makes it a drag.
        RB.BoxMouseMove(New MouseEventArgs(button, 0, x, y, 0))
    End Sub

    <Fact>
    Sub PassWord_OnlyTheKeyRegisters_AndAWrongOneClearsIt()
        Assert.Equal("UnRegistred", RB.BoxPassWord)
        Register(RB)
        Assert.Equal("Registred", RB.BoxPassWord)
        ' Any value other than the key clears the registration.
        RB.BoxPassWord = "YOUR-RUBBER-LICENSE-KEY"
        Assert.Equal("UnRegistred", RB.BoxPassWord)
        ' Not registered any more: BoxCreate refuses, draws nothing and creates nothing.
        Dim lines As String() = Nothing
        ' Dialog wraps Drawn so that the modal message is closed while drawing is captured;
        ' nothing is drawn because BoxCreate returns after the message.
        Assert.Equal("Enter Your Pass Code", Dialog(Sub() lines = Drawn(Sub() RB.BoxCreate(Pict, 10, 10, 100, 100))))
        Assert.Empty(lines)
        ' No box was created, so the setter forces BoxVisible to False.
        RB.BoxVisible = True
        Assert.False(RB.BoxVisible)
    End Sub

    <Fact>
    Sub Create_OrdersCornersDrawsAndShows_AndErasesAnOldBox()
        Assert.Equal({"10,20,50,80 pen style 2 mix 10"}, Drawn(AddressOf CreateBox))
        Assert.Equal(New Rectangle(10, 20, 40, 60), RB.BoxBound)
        Assert.True(RB.BoxVisible)
        ' With a box already visible, BoxCreate first erases the old bounds, then draws the new
        ' ones.
        Assert.Equal({"10,20,50,80 pen style 2 mix 10", "0,0,100,90 pen style 2 mix 10"}, Drawn(Sub() RB.BoxCreate(Pict, 0, 0, 100, 90)))
    End Sub

    <Fact>
    Sub Create_ForcesFourPixelsEachWay()
        Register(RB)
        ' X: 10 > 12 - 4, so the values swap to 12 and 10, then X2 becomes 16; Y: 10 > 7, so they
        ' swap to 11 and 10, then Y2 becomes 15.
        RB.BoxCreate(Pict, 10, 10, 12, 11)
        Assert.Equal(New Rectangle(12, 11, 4, 4), RB.BoxBound)
    End Sub

    <Fact>
    Sub Hover_PicksModeFromPointer_OneRowEdgesAndCornersMove()
        CreateBox()
        ' The edge tests exclude the corners, so (10,20) and (50,80) fall through to the move
        ' mode; 51 fails X < MouseX + 1, so that point is outside.
        For Each hover In {(10, 50, Cursors.SizeWE), (50, 50, Cursors.SizeWE), (30, 20, Cursors.SizeNS), (30, 80, Cursors.SizeNS),
                           (11, 50, Cursors.SizeAll), (10, 20, Cursors.SizeAll), (50, 80, Cursors.SizeAll), (51, 50, Cursors.Default)}
            Move(hover.Item1, hover.Item2)
            Assert.Same(hover.Item3, Pict.Cursor)
        Next
    End Sub

    <Fact>
    Sub Drag_RightEdgeResizes_StoppingTwoPixelsShortOfTheLeft()
        CreateBox()
        ' The hover picks the right-edge mode, and the drag that follows keeps it.
        Move(50, 50)
        RB.BoxMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 50, 50, 0))
        ' The old rectangle is erased and then redrawn at X 70; Y = 10 is ignored because only the
        ' right-edge flag is set.
        Assert.Equal({"10,20,50,80 pen style 2 mix 10", "10,20,70,80 pen style 2 mix 10"}, Drawn(Sub() Move(70, 10, MouseButtons.Left)))
        ' 11 is not greater than 10 + 1, so the right edge stays at 70.
        Move(11, 50, MouseButtons.Left)
        Assert.Equal(New Rectangle(10, 20, 60, 60), RB.BoxBound)
        Move(12, 50, MouseButtons.Left)
        Assert.Equal(New Rectangle(10, 20, 2, 60), RB.BoxBound)
    End Sub

    <Fact>
    Sub Drag_InsideMovesByTheOffsetSinceTheLastEvent()
        CreateBox()
        Move(30, 50)
        RB.BoxMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 30, 50, 0))
        ' The offsets from (30,50) are +4 and -5.
        Move(34, 45, MouseButtons.Left)
        Assert.Equal(New Rectangle(14, 15, 40, 60), RB.BoxBound)
        ' The reference is now (34,45), so the box shifts by -4 and 0.
        Move(30, 45, MouseButtons.Left)
        Assert.Equal(New Rectangle(10, 15, 40, 60), RB.BoxBound)
    End Sub

    <Fact>
    Sub Style_RedrawsAVisibleBoxWithTheNewPen_AndAHiddenOneNot()
        CreateBox()
        ' The outline is erased with the old dotted pen (style 2) and redrawn with the solid one
        ' (style 0).
        Assert.Equal({"10,20,50,80 pen style 2 mix 10", "10,20,50,80 pen style 0 mix 10"}, Drawn(Sub() RB.BoxStyle = Main.BoxStyleMode.Line))
        Assert.Equal(Main.BoxStyleMode.Line, RB.BoxStyle)
        RB.BoxVisible = False
        ' While hidden, nothing is drawn, but the pen is still replaced, so showing the box uses
        ' style 3.
        Assert.Empty(Drawn(Sub() RB.BoxStyle = Main.BoxStyleMode.DashDot))
        Assert.Equal({"10,20,50,80 pen style 3 mix 10"}, Drawn(Sub() RB.BoxVisible = True))
    End Sub

    <Fact>
    Sub Visible_DrawsOnlyOnAChange_AndStaysHiddenBeforeCreate()
        RB.BoxVisible = True
        Assert.False(RB.BoxVisible)
        CreateBox()
        Pict.Cursor = Cursors.SizeAll
        ' Hiding draws once to erase the outline and resets the cursor.
        Assert.Single(Drawn(Sub() RB.BoxVisible = False))
        Assert.Same(Cursors.Default, Pict.Cursor)
        Assert.Empty(Drawn(Sub() RB.BoxVisible = False))
        Assert.Single(Drawn(Sub() RB.BoxVisible = True))
        Assert.Empty(Drawn(Sub() RB.BoxVisible = True))
        Assert.True(RB.BoxVisible)
    End Sub

    <Fact>
    Sub Paint_DrawsOnceWhenVisible()
        CreateBox()
        ' BoxPaint selects the current pen, so it paints with style 1.
        RB.BoxStyle = Main.BoxStyleMode.Dash
        Using g = Pict.CreateGraphics()
            Dim paint As New PaintEventArgs(g, Pict.ClientRectangle)
            Assert.Equal({"10,20,50,80 pen style 1 mix 10"}, Drawn(Sub() RB.BoxPaint(paint)))
            RB.BoxVisible = False
            Assert.Empty(Drawn(Sub() RB.BoxPaint(paint)))
        End Using
    End Sub

End Class
