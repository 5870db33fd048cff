Imports System
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class ManilaTrackBar
    Inherits Control

    Dim _max As Integer = 100
    Dim _min As Integer = 0
    Dim _val As Integer = 0

    Dim BBuff As Bitmap
    Dim BBGraphic As Graphics
    Dim BallPosition As Integer = 0
    Dim _ispressed As Boolean = False
    Dim XWhenPress As Integer
    Dim BallSize As New Size(19, 18)

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds the off-screen buffer at the new size, releasing the old one first.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If BBGraphic IsNot Nothing Then
            BBGraphic.Dispose()
        End If
        If BBuff IsNot Nothing Then
            BBuff.Dispose()
        End If
        BBuff = New Bitmap(Width, Height)
        BBGraphic = Graphics.FromImage(BBuff)
    End Sub
    ''' <summary>
    ''' Left empty so background painting does not draw over the control; all drawing happens in
    ''' OnPaint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Public Property Maximum() As Integer
        Get
            Return _max
        End Get
        Set(ByVal Value As Integer)
            _max = Value
        End Set
    End Property
    Public Property Minimum() As Integer
        Get
            Return _min
        End Get
        Set(ByVal value As Integer)
            _min = value
        End Set
    End Property
    Public Property Value() As Integer
        Get
            Return _val
        End Get
        Set(ByVal Val As Integer)
            If _val = Val Then
                Return
            End If
            _val = Val
            ' Maps the value, counted from Minimum, onto the travel left for the ball. For example,
            ' Width 200 with a 19 px ball gives 180 px, so value 50 of 0..100 lands at 90. Maximum
            ' must differ from Minimum.
            BallPosition = (Width - BallSize.Width - 1) * (_val - _min) / (_max - _min)
            Invalidate()
        End Set
    End Property

    'trackbar_emptyvga    Fullvga Palla
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If BBuff Is Nothing Then
            Return
        End If
        Dim ImAtt As New Imaging.ImageAttributes

        ImAtt.SetColorKey(Color.Magenta, Color.Magenta)
        ' Layers are the empty track, then the filled track stretched up to the ball's left edge,
        ' then the ball. Magenta is transparent in all three.
        BBGraphic.DrawImage(My.Resources.ImagesTrackBar.trackbar_emptyvga, ClientRectangle, 0, 0, 324, 18, GraphicsUnit.Pixel, ImAtt)
        BBGraphic.DrawImage(My.Resources.ImagesTrackBar.Trackbar_fullvga, New Rectangle(0, 0, BallPosition, Height), 0, 0, 500, 18, GraphicsUnit.Pixel, ImAtt)
        BBGraphic.DrawImage(My.Resources.ImagesTrackBar.pallaverde, New Rectangle(BallPosition, 0, BallSize.Width, BallSize.Height), 0, 0, 19, 18, GraphicsUnit.Pixel, ImAtt)
        ImAtt.Dispose()

        e.Graphics.DrawImage(BBuff, 0, 0)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Grab area is the 19x18 ball at its current position. XWhenPress keeps where on the ball
        ' it was taken, so a drag keeps that point under the pointer.
        Dim R As New Rectangle(BallPosition, 0, BallSize.Width, BallSize.Height)

        If R.Contains(e.X, e.Y) Then
            _ispressed = True
            XWhenPress = e.X - BallPosition
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Releasing after a drag just ends it. A tap elsewhere jumps the ball there and reports
        ' the new value.
        If _ispressed Then
            _ispressed = False
            Return
        End If

        If e.X >= 0 Then
            If e.X + (BallSize.Width + 1) <= Width Then

                BallPosition = e.X
                Invalidate()
                ' Inverse of the Value mapping. x 90 of 180 px gives Minimum + 0.5 * 100, 50 for
                ' 0..100. Converting the Double to Integer rounds.
                _val = BallPosition / (Width - BallSize.Width - 1) * (_max - _min) + _min
                RaiseEvent ValueChanged(Me, _val)
            End If
        End If


    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _ispressed = False Then
            Return
        End If

        Dim XP As Integer = e.X - XWhenPress
        If BallPosition = XP Then
            Return
        End If
        ' The ball stays put outside the track, but the repaint and event still happen.
        If XP >= 0 And XP + (BallSize.Width + 1) <= Width Then
            BallPosition = XP
        End If
        Invalidate()
        _val = BallPosition / (Width - BallSize.Width - 1) * (_max - _min) + _min
        RaiseEvent ValueChanged(Me, _val)


    End Sub
    Public Event ValueChanged(ByVal Sender As Object, ByVal Value As Integer)

End Class
