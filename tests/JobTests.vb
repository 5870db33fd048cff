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
        Assert.Equal({50}, T.Values)
        Dim P As Bitmap = T.Picture()
        Assert.Equal(Ball, P.GetPixel(99, 9))
        Assert.NotEqual(Ball, P.GetPixel(9, 9))
    End Sub

    <Fact>
    Public Sub DragFollowsTheBallAndATapPastTheEndChangesNothing()
        Dim T As New TestTrackBar
        T.Drag(5, 90)
        Assert.Equal({50}, T.Values)
        T.Tap(190)
        Assert.Equal({50}, T.Values)
    End Sub

End Class

Public Class TextBoxTests

    <Fact>
    Public Sub HeightIsHeldToTheVgaSkin()
        Dim B As New TestTextBox
        B.Height = 30
        Assert.Equal(50, B.Height)
    End Sub

    <Fact>
    Public Sub PasteTypesTheClipboardText()
        Dim B As New TestTextBox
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
        B.Tap(185)
        B.Type("!")
        Assert.Equal("Xhello!", B.Text)
    End Sub

    <Fact>
    Public Sub LeftAndRightMoveTheInsertionPoint()
        Dim B As New TestTextBox
        For Each K As Keys In {Keys.Left, Keys.Right, Keys.Left Or Keys.Shift, Keys.Right Or Keys.Shift}
            Assert.True(B.Claims(K))
        Next
        B.Type("abc")
        B.Press(Keys.Left)
        B.Press(Keys.Left)
        B.Type("X")
        B.Press(Keys.Right)
        B.Type("Y")
        Assert.Equal("aXbYc", B.Text)
    End Sub

    <Fact>
    Public Sub ShiftLeftSelectsAndDeleteRemovesTheSelection()
        Dim B As New TestTextBox
        B.Type("hello")
        B.Press(Keys.Left)
        B.Press(Keys.Left Or Keys.Shift)
        B.Press(Keys.Left Or Keys.Shift)
        B.Delete()
        Assert.Equal("heo", B.Text)
        B.Type("p")
        Assert.Equal("hepo", B.Text)
    End Sub

    <Fact>
    Public Sub DragSelectsAndCopyPasteGivesTheSelectedText()
        Dim B As New TestTextBox
        B.Text = "hello"
        B.Drag(B.Inside(0), 185)
        B.Copy()
        B.Tap(185)
        B.Paste()
        Assert.Equal("helloello", B.Text)
    End Sub

    <Fact>
    Public Sub CutThenTyping()
        Dim B As New TestTextBox
        B.Text = "hello"
        B.Drag(185, B.Inside(0))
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
        B.Type("X")
        Assert.Equal("Xab", B.Text)
    End Sub

End Class
