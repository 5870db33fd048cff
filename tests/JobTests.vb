Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports Xunit

Public Class TrackBarTests

    <Fact>
    Public Sub TapMovesTheBallAndReportsTheValue()
        Dim T As New TestTrackBar
        Dim Ball As Color = T.Picture().GetPixel(9, 9)
        T.Tap(90)
        ' After a tap at x 90, exactly one value, 50, is expected, and the ball's colour moves
        ' from x 9 to x 99.
        Assert.Equal({50}, T.Values)
        Dim P As Bitmap = T.Picture()
        Assert.Equal(Ball, P.GetPixel(99, 9))
        Assert.NotEqual(Ball, P.GetPixel(9, 9))
        ' The ball and the value count from Minimum.
        T.Minimum = 100
        T.Maximum = 200
        T.Value = 150
        Assert.Equal(Ball, T.Picture().GetPixel(99, 9))
        T.Tap(0)
        ' Setting Minimum, Maximum and Value in code adds nothing to Values; the tap at 0 reports
        ' the new Minimum, 100.
        Assert.Equal({50, 100}, T.Values)
    End Sub

    <Fact>
    Public Sub DragFollowsTheBallAndATapPastTheEndChangesNothing()
        Dim T As New TestTrackBar
        T.Minimum = 100
        T.Maximum = 200
        T.Drag(0, 90)
        ' Only 150 is expected, so the press at 0 and the move report nothing of their own.
        Assert.Equal({150}, T.Values)
        T.Tap(190)
        ' The list stays {150}, so a tap at 190, past the end of the track, raises no
        ' ValueChanged.
        Assert.Equal({150}, T.Values)
    End Sub

End Class

Public Class TextBoxTests

    <Fact>
    Public Sub HeightIsHeldToTheVgaSkin()
        Dim B As New TestTextBox
        B.Height = 30
        ' Asking for 30 is expected to leave the height at 50.
        Assert.Equal(50, B.Height)
    End Sub

    <Fact>
    Public Sub PasteTypesTheClipboardText()
        Dim B As New TestTextBox
        ' The clipboard is shared by the whole system, which is why the assembly runs these tests
        ' one at a time rather than in parallel.
        Clipboard.SetText("abc")
        B.Paste()
        Assert.Equal("abc", B.Text)
    End Sub

    <Fact>
    Public Sub TypingAndBackspace()
        Dim B As New TestTextBox
        B.Type("ab" & vbBack)
        Assert.Equal("a", B.Text)
    End Sub

    <Fact>
    Public Sub TapPlacesTheCursorWithoutSelecting()
        Dim B As New TestTextBox
        B.Text = "hello"
        B.Tap(B.Inside(0))
        B.Type("X")
        Assert.Equal("Xhello", B.Text)
        ' x 185 lies past the last character, so the cursor goes to the end: "Xhello!".
        B.Tap(185)
        B.Type("!")
        Assert.Equal("Xhello!", B.Text)
        ' A tap inside a character puts the cursor just before it.
        B.Tap(B.Inside(3))
        B.Type("-")
        Assert.Equal("Xhe-llo!", B.Text)
        B.Tap(B.Inside(1))
        B.Type(vbBack)
        Assert.Equal("he-llo!", B.Text)
    End Sub

    <Fact>
    Public Sub LeftAndRightMoveTheInsertionPoint()
        Dim B As New TestTextBox
        For Each K As Keys In {Keys.Left, Keys.Right, Keys.Left Or Keys.Shift, Keys.Right Or Keys.Shift}
            ' IsInputKey returning True for these keys stops the form from treating the arrows as
            ' focus navigation.
            Assert.True(B.Claims(K))
        Next
        B.Type("abc")
        B.Press(Keys.Left)
        B.Press(Keys.Left)
        B.Type("X")
        ' After "aXbc" the cursor sits after X; Right steps past "b", so Y goes in before "c".
        B.Press(Keys.Right)
        B.Type("Y")
        Assert.Equal("aXbYc", B.Text)
    End Sub

    <Fact>
    Public Sub ShiftLeftSelectsAndDeleteRemovesTheSelection()
        Dim B As New TestTextBox
        B.Type("hello")
        B.Press(Keys.Left)
        ' Starting from the cursor before "o", the two Shift+Left presses take "ll", so Delete
        ' leaves "heo" and "p" is typed at index 2.
        B.Press(Keys.Left Or Keys.Shift)
        B.Press(Keys.Left Or Keys.Shift)
        B.Delete()
        Assert.Equal("heo", B.Text)
        B.Type("p")
        Assert.Equal("hepo", B.Text)
        ' Shift+Left stops at the start, and typing replaces the selection in its place.
        B.Press(Keys.Left, Keys.Left, Keys.Left Or Keys.Shift, Keys.Left Or Keys.Shift)
        B.Type("X")
        Assert.Equal("Xepo", B.Text)
        ' The second Left is a no-op at the start, Shift+Left selects nothing there, and
        ' Shift+Right takes "X", which Y replaces.
        B.Press(Keys.Left, Keys.Left, Keys.Left Or Keys.Shift, Keys.Right Or Keys.Shift)
        B.Type("Y")
        Assert.Equal("Yepo", B.Text)
    End Sub

    <Fact>
    Public Sub ShiftArrowsGrowAndShrinkTheSelection()
        Dim B As New TestTextBox
        B.Type("hello")
        ' At the end Shift+Right selects nothing, and Shift+Left then selects the last character.
        B.Press(Keys.Right Or Keys.Shift, Keys.Left Or Keys.Shift)
        B.Copy()
        Assert.Equal("o", Clipboard.GetText())
        ' Shift+Right shrinks a selection that Shift+Left grew, then grows it rightwards.
        B.Press(Keys.Left, Keys.Left, Keys.Left Or Keys.Shift, Keys.Right Or Keys.Shift, Keys.Right Or Keys.Shift, Keys.Right Or Keys.Shift)
        B.Copy()
        Assert.Equal("lo", Clipboard.GetText())
        ' Shift+Left shrinks a selection that Shift+Right grew, and moves the cursor back with it.
        B.Press(Keys.Left, Keys.Left, Keys.Left, Keys.Left, Keys.Right Or Keys.Shift, Keys.Right Or Keys.Shift, Keys.Right Or Keys.Shift, Keys.Left Or Keys.Shift)
        B.Copy()
        Assert.Equal("el", Clipboard.GetText())
        ' From "el" (indices 1 to 3), Shift+Left shrinks the selection to "e", then to nothing,
        ' then grows it leftwards over "h".
        B.Press(Keys.Left Or Keys.Shift, Keys.Left Or Keys.Shift, Keys.Left Or Keys.Shift)
        B.Copy()
        Assert.Equal("h", Clipboard.GetText())
        B.Press(Keys.Left, Keys.Right Or Keys.Shift, Keys.Right Or Keys.Shift)
        B.Copy()
        Assert.Equal("he", Clipboard.GetText())
        ' Deleting a Shift+Right selection ends it.
        B.Delete()
        ' After Delete the cursor is at 0, so Shift+Left selects nothing and Y goes in front:
        ' "Yllo".
        B.Press(Keys.Left Or Keys.Shift)
        B.Type("Y")
        Assert.Equal("Yllo", B.Text)
        ' So does typing over it, or Backspace.
        B.Press(Keys.Right Or Keys.Shift)
        B.Type("Z")
        B.Press(Keys.Left Or Keys.Shift)
        B.Type("W")
        B.Press(Keys.Right Or Keys.Shift)
        B.Type(vbBack)
        B.Press(Keys.Left Or Keys.Shift)
        B.Type("V")
        ' Trace from "Yllo" with the cursor at 1: Z replaces "l", W replaces Z, Backspace removes
        ' the next "l", and V replaces W, which gives "YVo".
        Assert.Equal("YVo", B.Text)
    End Sub

    <Fact>
    Public Sub TapAndDragInAScrolledBox()
        Dim B As New TestTextBox
        B.Text = "abcdefghijklmnopqrstuvwxyz0123456789"
        B.Refresh()
        B.Tap(B.Inside(33))
        B.Type("-")
        ' Index 33 is "7", so the dash goes in before it.
        Assert.Equal("abcdefghijklmnopqrstuvwxyz0123456-789", B.Text)
        B.Refresh()
        ' In the new text index 30 is "4", and dragging to the box's right edge selects from there
        ' to the end.
        B.Drag(B.Inside(30), B.Width)
        B.Copy()
        Assert.Equal("456-789", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub TabMovesTheFocusOn()
        Dim B As New TestTextBox
        Dim Other As New Button
        B.Parent.Controls.Add(Other)
        B.Focus()
        B.Type(vbTab)
        ' The Tab typed into B is expected to move focus to the Button on the same form.
        Assert.True(Other.Focused)
    End Sub

    <Fact>
    Public Sub DragSelectsAndCopyPasteGivesTheSelectedText()
        Dim B As New TestTextBox
        B.Text = "hello"
        B.Drag(B.Inside(2), 185)
        B.Copy()
        B.Tap(185)
        B.Paste()
        Assert.Equal("hellollo", B.Text)
    End Sub

    <Fact>
    Public Sub CutThenTyping()
        Dim B As New TestTextBox
        B.Text = "hello"
        ' The drag runs right to left, from past the end back to before "e", and still selects
        ' "ello".
        B.Drag(185, B.Inside(1))
        B.Cut()
        B.Type("i")
        Assert.Equal("hi", B.Text)
        Assert.Equal("ello", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub BackspaceAndTapInAnEmptyBoxDoNothing()
        Dim B As New TestTextBox
        B.Type(vbBack)
        B.Tap(100)
        B.Press(Keys.Left)
        ' Backspace, a tap and Left on empty text leave it empty, and typing afterwards still
        ' works.
        Assert.Equal("", B.Text)
        B.Type("a")
        Assert.Equal("a", B.Text)
    End Sub

    <Fact>
    Public Sub LeftAtTheStartStaysThere()
        Dim B As New TestTextBox
        B.Type("ab")
        B.Press(Keys.Left)
        B.Press(Keys.Left)
        B.Press(Keys.Left)
        ' The third Left at the start does nothing, so X goes in at index 0.
        B.Type("X")
        Assert.Equal("Xab", B.Text)
    End Sub

End Class
