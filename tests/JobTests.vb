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

End Class
