Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports Xunit
Imports ValtaTia.ManilaDotNetSDK

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The controls with their protected event methods reachable, shown on a Form as the example
''' holds them.
''' </summary>
Public Class TestTrackBar
    Inherits ManilaTrackBar

    ''' <summary>
    ''' Each value that ValueChanged reports is appended in order, so a test can check the whole
    ''' sequence and also see that an action raised nothing.
    ''' </summary>
    Public Values As New List(Of Integer)

    Sub New()
        AddHandler ValueChanged, Sub(S, V) Values.Add(V)
        ' The form gives the control a parent and shows it; TextBoxTests reaches this same form
        ' through Parent to add a second control.
        Dim F As New Form
        F.Controls.Add(Me)
        F.Show()
    End Sub

    Public Sub Tap(ByVal X As Integer)
        ' A tap is a press and a release at the same X, both on row 9 with a click count of 1.
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, X, 9, 0))
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, X, 9, 0))
    End Sub

    Public Sub Drag(ByVal FromX As Integer, ByVal ToX As Integer)
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, FromX, 9, 0))
        ' The move carries a click count of 0 and jumps straight to ToX, so the control sees no
        ' positions in between.
        OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, ToX, 9, 0))
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, ToX, 9, 0))
    End Sub

    ''' <summary>
    ''' Paints the control into a bitmap of its size.
    ''' </summary>
    Public Function Picture() As Bitmap
        Dim B As New Bitmap(Width, Height)
        Using G As Graphics = Graphics.FromImage(B)
            ' OnPaint is called directly with the bitmap's Graphics, so the pixels are only what
            ' the control's own paint code draws over its client rectangle.
            OnPaint(New PaintEventArgs(G, ClientRectangle))
        End Using
        Return B
    End Function
End Class

Public Class TestTextBox
    Inherits ManilaTextBox

    Sub New()
        Dim F As New Form
        F.Controls.Add(Me)
        F.Show()
    End Sub

    Public Sub Type(ByVal Keys As String)
        For Each C As Char In Keys
            ' Each character goes through KeyPress, so control characters such as vbBack and vbTab
            ' take the same path as letters.
            OnKeyPress(New KeyPressEventArgs(C))
        Next
    End Sub

    Public Sub Press(ByVal ParamArray Keys As Keys())
        For Each K As Keys In Keys
            ' Only KeyUp is raised, and Shift arrives combined into the key value, as in Keys.Left
            ' Or Keys.Shift.
            OnKeyUp(New KeyEventArgs(K))
        Next
    End Sub

    Public Function Claims(ByVal Key As Keys) As Boolean
        Return IsInputKey(Key)
    End Function

    Public Sub Drag(ByVal FromX As Integer, ByVal ToX As Integer)
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, FromX, 25, 0))
        ' The text box gets no MouseMove, so a selection comes from the press and release points
        ' alone, on row 25.
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, ToX, 25, 0))
    End Sub

    Public Sub Tap(ByVal X As Integer)
        Drag(X, X)
    End Sub

    ''' <summary>
    ''' The middle of the character at Index, from the box's own measure of its right edge.
    ''' </summary>
    Public Function Inside(ByVal Index As Integer) As Integer
        Using B As New Bitmap(1, 1), G As Graphics = Graphics.FromImage(B)
            ' Inside(3) averages GetPointByIndex(2) and GetPointByIndex(3), the right edges of
            ' characters 2 and 3; integer division rounds down, and the 1x1 bitmap only supplies a
            ' Graphics to measure with.
            Return (GetPointByIndex(Index - 1, G) + GetPointByIndex(Index, G)) \ 2
        End Using
    End Function
End Class
