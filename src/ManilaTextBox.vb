' A single-line text box drawn entirely by hand. Each paint clears an off-screen bitmap, stretches
' a skin image over it, then draws the selection band, the visible tail of the text and a blinking
' cursor before copying the bitmap to the screen. The cursor is kept twice: as CursorIndex, the
' index of the character left of it with -1 before the first, and as cursorpos, its pixel x.
' SelectStart and SelectEnd use the same index terms, so characters SelectStart+1 through
' SelectEnd are selected and equal values mean none. Mouse and arrow-key releases turn pixels into
' indices through hit tests that measure one character at a time from FirstVisible. Edits change
' m_Text directly and then call SetCurrentPos to keep both cursor values in step.
Imports System
Imports System.Windows.Forms
Imports System.Drawing

<Obsolete("Use ManilaNewTextBox instead")> Partial Public Class ManilaTextBox

    Inherits Control

    ' attributo per blind
    Private m_Show As Boolean = True
    ''' <summary>
    ''' Each tick toggles m_Show through Blind. The timer runs only while the control has focus,
    ''' since OnGotFocus enables it and OnLostFocus disables it.
    ''' </summary>
    WithEvents BlinkTimer As New Timer
    ''' <summary>
    ''' Starts at 1x1 so BuffGraphics can be made in the constructor; OnResize replaces it with a
    ''' bitmap the size of the control.
    ''' </summary>
    Dim Buff As New Bitmap(1, 1)
    Dim BuffGraphics As Graphics

    ''' <summary>
    ''' The index of the leftmost character drawn. OnPaint sets it, and every hit test and pixel
    ''' conversion starts summing widths from it, so they all use the scroll from the most recent
    ''' paint.
    ''' </summary>
    Dim FirstVisible As Integer = 0

    Sub New()
        MyBase.New()
        ' With 500 ms per tick, the cursor is shown for half a second and hidden for the next.
        BlinkTimer.Interval = 500
        BuffGraphics = Drawing.Graphics.FromImage(Buff)
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Only the visibility flag changes here; OnPaint decides whether the cursor is drawn.
    ''' </summary>
    Public Sub Blind() Handles BlinkTimer.Tick
        m_Show = Not m_Show
        Invalidate()
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        ' Taking focus on click enables the blink timer, and no cursor is drawn without it.
        Focus()
    End Sub

    ''' <summary>
    ''' Paints into the buffer instead of the screen, replacing the default background fill; OnPaint
    ''' runs afterwards, draws over this skin and copies the whole buffer out.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        BuffGraphics.Clear(BackColor)

        Dim ImAtt As New Imaging.ImageAttributes

        ' Magenta pixels in the skin are skipped, so the back color cleared above shows through
        ' them.
        ImAtt.SetColorKey(Color.Magenta, Color.Magenta)

        If ScreenIsVGA() Then
            ' The whole source image, 448x50 here or 224x25 below, is stretched over the client
            ' rectangle.
            BuffGraphics.DrawImage(My.Resources.ImagesTextBox.TextBoxBack, ClientRectangle, 0, 0, 448, 50, GraphicsUnit.Pixel, ImAtt)
        Else
            BuffGraphics.DrawImage(My.Resources.ImagesTextBox.TextBoxBack_q, ClientRectangle, 0, 0, 224, 25, GraphicsUnit.Pixel, ImAtt)
        End If

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        If ScreenIsVGA() Then
            ' Clipping to the area inside the inset keeps the selection, text and cursor off the
            ' skin's border.
            BuffGraphics.Clip = New Region(New Rectangle(10, 10, Width - 20, Height - 20))
        Else
            BuffGraphics.Clip = New Region(New Rectangle(5, 5, Width - 10, Height - 10))
        End If

        'inserire il parametro con il testo da scrivire e rettangoli ..... 237 224 134
        If SelectStart <> SelectEnd Then
            Dim EndX As Integer
            Dim StartX As Integer

            ' GetPointByIndex gives a character's right edge. StartX is therefore the left edge of
            ' the first selected character, SelectStart+1, and EndX is the right edge of the last
            ' one, SelectEnd.
            StartX = GetPointByIndex(SelectStart, e.Graphics)
            EndX = GetPointByIndex(SelectEnd, e.Graphics)
            If ScreenIsVGA() Then
                ' The band is drawn before the text so the text stays on top of it.
                BuffGraphics.FillRectangle(New SolidBrush(System.Drawing.Color.Gray), StartX, 10, EndX - StartX, 30)
            Else
                BuffGraphics.FillRectangle(New SolidBrush(System.Drawing.Color.Gray), StartX, 5, EndX - StartX, 15)
            End If
        End If
        ' When the whole string fits, FirstVisible goes back to 0 below and the text is drawn from
        ' its start.
        Dim TextSize As SizeF = e.Graphics.MeasureString(m_Text, Font)
        ' Text too wide: walk back from the last character, adding widths while the total stays
        ' under Width - 20, and show only that tail. For example, Width 200 with 25 characters of
        ' 10 px each: 17 fit (170 px), so First = 8 and drawing starts at index 8.
        If TextSize.Width > Width - 20 Then
            Dim First As Integer = 0
            Dim TailWidth As Integer = 0
            Dim Y As Integer
            For Y = m_Text.Length - 1 To 0 Step -1
                If TailWidth + e.Graphics.MeasureString(m_Text.Substring(Y, 1), Font).Width < Width - 20 Then
                    TailWidth += e.Graphics.MeasureString(m_Text.Substring(Y, 1), Font).Width
                    First = Y
                Else
                    Exit For
                End If
            Next
            FirstVisible = First
            If ScreenIsVGA() Then
                BuffGraphics.DrawString(m_Text.Substring(First), Font, New SolidBrush(ForeColor), 10, 10)
            Else
                BuffGraphics.DrawString(m_Text.Substring(First), Font, New SolidBrush(ForeColor), 5, 5)
            End If
        Else
            FirstVisible = 0
            If ScreenIsVGA() Then
                BuffGraphics.DrawString(m_Text, Font, New SolidBrush(ForeColor), 10, 10)
            Else
                BuffGraphics.DrawString(m_Text, Font, New SolidBrush(ForeColor), 5, 5)
            End If
        End If

        ' The cursor is drawn only in the shown half of the blink and only while focused.
        If m_Show And BlinkTimer.Enabled Then
            If ScreenIsVGA() Then
                ' A cursorpos past the inner right edge is drawn pinned at Width - 11, or Width -
                ' 6 in the smaller layout.
                If cursorpos <= Width - 10 Then
                    BuffGraphics.DrawLine(New Pen(Color.Black), cursorpos, 10, cursorpos, Height - 10)
                Else
                    BuffGraphics.DrawLine(New Pen(Color.Black), Width - 11, 10, Width - 11, Height - 10)
                End If
            Else
                If cursorpos <= Width - 10 Then
                    BuffGraphics.DrawLine(New Pen(Color.Black), cursorpos, 5, cursorpos, Height - 5)
                Else
                    BuffGraphics.DrawLine(New Pen(Color.Black), Width - 6, 5, Width - 6, Height - 5)
                End If
            End If
        End If
        ' Only this call reaches the screen; the buffer is copied whole at the origin.
        e.Graphics.DrawImage(Buff, 0, 0)


    End Sub
    Private m_Text As String = ""
    ''' <summary>
    ''' Setting the text repaints but leaves CursorIndex, cursorpos and the selection as they were,
    ''' still indexing the previous string.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            If m_Text <> Value Then
                m_Text = Value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Converts an x coordinate to the index of the character before the one under it. Anything at
    ''' or left of x 10, or inside the first visible character, gives FirstVisible - 1. Past the last
    ''' character it gives m_Text.Length - 1.
    ''' </summary>
    Public Function GetIndexByPoint(ByVal XCoord As Integer, ByVal G As Graphics) As Integer
        Dim X As Integer

        Dim CharWidth, NextWidth As Integer
        Dim CharX As Integer = 10
        If Not ScreenIsVGA() Then
            CharX = 5
        End If

        ' In VGA with FirstVisible 0 and 8 px characters, x 15 falls inside the first character
        ' (10 to 18) and returns -1.
        If XCoord <= 10 OrElse (m_Text <> "" AndAlso XCoord < CharX + G.MeasureString(m_Text.Substring(FirstVisible, 1), Font).Width) Then
            Return FirstVisible - 1
        Else
            For X = FirstVisible To m_Text.Length - 2
                CharWidth = G.MeasureString(m_Text.Substring(X, 1), Font).Width
                NextWidth = G.MeasureString(m_Text.Substring(X + 1, 1), Font).Width
                ' Checks whether XCoord lies over the character after X, spanning CharX +
                ' CharWidth to that plus NextWidth; if so, X is returned. With 8 px characters, x
                ' 30 misses for X 0 (18 to 26), then hits for X 1 (26 to 34) and returns 1.
                If XCoord >= CharX + CharWidth And XCoord <= CharX + NextWidth + CharWidth Then
                    If X > 0 Then
                        Return X
                    Else
                        Return 0
                    End If
                Else
                    ' Moves CharX to the left edge of the next character.
                    CharX += CharWidth
                End If
            Next X
            Return m_Text.Length - 1
        End If
    End Function
    ''' <summary>
    ''' Every edit and arrow key reads this as the index of the character just left of the cursor.
    ''' </summary>
    Dim CursorIndex As Integer = -1
    ''' <summary>
    ''' Returns a pixel x for the cursor, not an index. When UpdateSelection is True, CursorIndex is
    ''' also moved to the matching index, that of the character before the hit one. A hit before or
    ''' inside the first visible character gives the left inset and index FirstVisible - 1.
    ''' </summary>
    Public Function GetCurrentPos(ByVal XCoord As Integer, ByVal G As Graphics, ByVal UpdateSelection As Boolean) As Integer
        Dim CharX As Integer = 10
        If Not ScreenIsVGA() Then
            CharX = 5
        End If
        ' An empty text returns the inset here, before any Substring call on it.
        If XCoord <= CharX OrElse m_Text = "" OrElse XCoord < CharX + G.MeasureString(m_Text.Substring(FirstVisible, 1), Font).Width Then
            If UpdateSelection Then
                CursorIndex = FirstVisible - 1
            End If
            Return CharX
        End If
        Dim X, CharWidth, NextWidth As Integer
        For X = 0 + FirstVisible To m_Text.Length - 2
            CharWidth = G.MeasureString(m_Text.Substring(X, 1), Font).Width
            NextWidth = G.MeasureString(m_Text.Substring(X + 1, 1), Font).Width
            If XCoord >= CharX + CharWidth And XCoord <= CharX + NextWidth + CharWidth Then
                If UpdateSelection Then
                    CursorIndex = X
                End If
                ' Gives the left edge of the hit character, the same x that GetPointByIndex(X)
                ' gives. In the 8 px example, x 30 returns 26 with CursorIndex 1, and
                ' GetPointByIndex(1) is 10 + 8 + 8 = 26.
                Return CharX + CharWidth
            Else
                CharX += CharWidth
            End If
        Next X
        If UpdateSelection Then
            CursorIndex = m_Text.Length - 1
        End If
        ' Past the last character, the cursor goes to the right edge of the text.
        Return CharX + G.MeasureString(m_Text(m_Text.Length - 1), Font).Width
    End Function


    ''' <summary>
    ''' CursorIndex (index) and cursorpos (pixel x) must always change together. This is the single
    ''' place that sets both.
    ''' </summary>
    Public Sub SetCurrentPos(ByVal NumChar As Integer, ByVal G As Graphics)
        CursorIndex = NumChar
        cursorpos = GetPointByIndex(NumChar, G)

    End Sub

    ''' <summary>
    ''' Sums widths from FirstVisible through NumChar inclusive, so the result is the right edge of that
    ''' character. For example, in VGA with FirstVisible 0 and 8 px characters, NumChar 2 gives 10 + 24
    ''' = 34. An index past the end stops at the end of the text.
    ''' </summary>
    Public Function GetPointByIndex(ByVal NumChar As Integer, ByVal G As Graphics) As Integer
        Dim CharX As Integer = 10
        If Not ScreenIsVGA() Then
            CharX = 5
        End If
        If m_Text = "" Then
            Return CharX
        End If
        Dim X As Integer
        If NumChar <= m_Text.Length - 1 Then
            ' When NumChar is below FirstVisible, as -1 is, the loop body never runs and the inset
            ' is returned, placing the cursor before the first visible character.
            For X = 0 + FirstVisible To NumChar
                CharX += G.MeasureString(m_Text.Substring(X, 1), Font).Width
            Next X
        Else
            For X = 0 + FirstVisible To m_Text.Length - 1
                CharX += G.MeasureString(m_Text.Substring(X, 1), Font).Width
            Next X
        End If
        Return CharX
    End Function

    ''' <summary>
    ''' The pixel x of the cursor line. It is set through SetCurrentPos, or directly from
    ''' GetCurrentPos on a click.
    ''' </summary>
    Dim cursorpos As Integer = 0

    ''' <summary>
    ''' The point of the last mouse press, compared with the release point in OnMouseUp to tell a
    ''' click from a drag.
    ''' </summary>
    Dim whendown As New Point()
    Public Sub Copy()
        If SelectStart <> SelectEnd Then

            ' Copies the same range that Delete removes: SelectStart 2 and SelectEnd 5 copy three
            ' characters.
            Clipboard.SetDataObject(m_Text.Substring(SelectStart + 1, SelectEnd - SelectStart))
        End If
    End Sub
    Public Sub Delete()
        If SelectStart <> SelectEnd Then
            ' Removes the characters after SelectStart up to and including SelectEnd. For example,
            ' 2 and 5 remove indices 3, 4 and 5. The selection is then cleared and the cursor put
            ' where the removed text began.
            m_Text = m_Text.Remove(SelectStart + 1, SelectEnd - SelectStart)
            ' A 1x1 bitmap supplies a Graphics for measuring text outside a paint. The mouse and
            ' key handlers use the same pattern and dispose both afterwards.
            Dim MeasureBitmap As New Bitmap(1, 1)
            Dim Measure As Graphics = Drawing.Graphics.FromImage(MeasureBitmap)
            SetCurrentPos(SelectStart, Measure)
            Measure.Dispose()
            MeasureBitmap.Dispose()
            SelectStart = 0
            SelectEnd = 0
            ' With the direction reset, the next Shift+arrow starts a new selection.
            SelectDirection = -1
        End If
        Invalidate()
    End Sub
    Public Sub Cut()
        ' Copy must run first, because Delete clears the selection indices it reads.
        Copy()
        Delete()
    End Sub
    Public Sub Paste()
        ' Any selection is removed first, so the pasted text replaces it.
        Delete()
        Dim ClipText As String = GetClipboardText()
        Dim X As Integer
        For X = 0 To ClipText.Length - 1
            Dim E As New KeyPressEventArgs(ClipText.Chars(X))
            ' Each character takes the typing path, so it is inserted after the cursor and the
            ' cursor advances; a tab or backspace in the clipboard acts as that key.
            OnKeyPress(E)
        Next
    End Sub

    ''' <summary>
    ''' SelectStart and SelectEnd both 0 is what the key handlers test for before starting a new
    ''' selection.
    ''' </summary>
    Private SelectStart As Integer = 0
    Private SelectEnd As Integer = 0

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        whendown = e.Location
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)

        Dim MeasureBitmap As New Bitmap(1, 1)
        Dim Measure As Graphics = Drawing.Graphics.FromImage(MeasureBitmap)
        ' UpdateSelection False leaves CursorIndex alone while deciding. Equal results mean press
        ' and release map to the same cursor slot, so this is handled as a click that places the
        ' cursor and clears the selection.
        If GetCurrentPos(e.X, Measure, False) = GetCurrentPos(whendown.X, Measure, False) Then
            cursorpos = GetCurrentPos(e.X, Measure, True)
            SelectStart = 0
            SelectEnd = 0
            SelectDirection = -1
        Else
            ' Orders the two x values so SelectStart gets the left one, whichever way the drag
            ' went.
            If e.X < whendown.X Then
                SelectStart = e.X
                SelectEnd = whendown.X
            Else
                SelectStart = whendown.X
                SelectEnd = e.X
            End If
            SelectStart = GetIndexByPoint(SelectStart, Measure)
            SelectEnd = GetIndexByPoint(SelectEnd, Measure)
            ' After a drag, the cursor sits at the right end of the selection.
            SetCurrentPos(SelectEnd, Measure)
        End If
        Measure.Dispose()
        MeasureBitmap.Dispose()
        Invalidate()
    End Sub

    ''' <summary>
    ''' -1 means none, 0 means grown with Shift+Left and 1 means grown with Shift+Right. The
    ''' opposite arrow then shrinks the selection from the side it grew on.
    ''' </summary>
    Dim SelectDirection As Integer = -1

    ''' <summary>
    ''' Left and Right, with or without Shift, move the cursor here instead of the focus.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Left, Keys.Right, Keys.Left Or Keys.Shift, Keys.Right Or Keys.Shift
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>
    ''' Arrow keys act on release, one step per key up.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        Dim MeasureBitmap As New Bitmap(1, 1)
        Dim Measure As Graphics = Drawing.Graphics.FromImage(MeasureBitmap)
        If e.Shift = False Then
            If e.KeyData = Keys.Left Then
                If CursorIndex <> -1 Then
                    SetCurrentPos(CursorIndex - 1, Measure)
                Else
                    SetCurrentPos(-1, Measure)
                End If
                SelectStart = 0
                SelectEnd = 0
            ElseIf e.KeyData = Keys.Right Then
                ' Right stops at the last index, where the cursor is after the final character.
                If CursorIndex <> m_Text.Length - 1 Then
                    SetCurrentPos(CursorIndex + 1, Measure)
                End If
                SelectStart = 0
                SelectEnd = 0
            End If

            SelectDirection = -1
        ElseIf e.KeyData = Keys.Left + Keys.Shift Then
            If SelectDirection <> 1 Then
                ' With the cursor at 4 and no selection, this gives SelectStart 3 and SelectEnd 4,
                ' selecting index 4; the next press moves SelectStart to 2. The cursor does not
                ' move in this branch, and growth stops once SelectStart is -1.
                If CursorIndex <> -1 And SelectStart <> -1 Then
                    If SelectStart = 0 And SelectEnd = 0 Then
                        SelectStart = CursorIndex - 1
                    Else
                        SelectStart = SelectStart - 1
                    End If
                    If SelectEnd = 0 Then
                        SelectEnd = CursorIndex
                    End If
                    SelectDirection = 0
                End If
            Else
                ' Shrinks a rightward selection from its right end, moving the cursor with it;
                ' when the ends meet, the selection is cleared.
                SelectEnd = SelectEnd - 1
                SetCurrentPos(CursorIndex - 1, Measure)
                If SelectEnd = SelectStart Then
                    SelectStart = 0
                    SelectEnd = 0
                    SelectDirection = -1
                End If
            End If
        ElseIf e.KeyData = Keys.Right + Keys.Shift Then
            If SelectDirection <> 0 Then
                ' With the cursor at 2 and no selection, SelectStart and SelectEnd become 2 and
                ' then SelectEnd 3, selecting index 3, and the cursor moves to 3.
                If CursorIndex <> m_Text.Length - 1 Then
                    If SelectStart = 0 And SelectEnd = 0 Then
                        SelectStart = CursorIndex
                    End If
                    If SelectEnd = 0 And SelectStart = CursorIndex Then
                        SelectEnd = SelectStart
                    End If
                    SelectEnd = SelectEnd + 1
                    SetCurrentPos(CursorIndex + 1, Measure)
                    SelectDirection = 1
                End If
            Else
                ' Shrinks a leftward selection from its left end without moving the cursor.
                SelectStart = SelectStart + 1
                If SelectStart = SelectEnd Then
                    SelectStart = 0
                    SelectEnd = 0
                    SelectDirection = -1
                End If
            End If
        End If
        Invalidate()
        Measure.Dispose()
        MeasureBitmap.Dispose()
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        Dim Inset As Integer
        If ScreenIsVGA() Then
            Inset = 10
        Else
            Inset = 5
        End If

        If e.KeyChar = vbBack Then
            ' A cursor at or left of the inset is before the first visible character, so backspace
            ' does nothing.
            If cursorpos <= Inset Then
                Return
            End If
            Dim MeasureBitmap As New Bitmap(1, 1)
            Dim Measure As Graphics = Drawing.Graphics.FromImage(MeasureBitmap)

            If SelectStart <> SelectEnd Then
                Dim Si, Se As Integer
                Si = SelectStart
                Se = SelectEnd
                m_Text = m_Text.Remove(Si + 1, Se - Si)
                SelectStart = 0
                SelectEnd = 0
                SelectDirection = -1
                If CursorIndex > Si Then
                    ' The cursor moves back only if it was after the removed range.
                    SetCurrentPos(Si, Measure)
                End If
            Else
                ' Removes the character at CursorIndex, the one just left of the cursor, then
                ' steps the cursor back one index.
                m_Text = m_Text.Remove(CursorIndex, 1)
                SetCurrentPos(CursorIndex - 1, Measure)
            End If
            Measure.Dispose()
            MeasureBitmap.Dispose()
        ElseIf e.KeyChar = vbCr Then
            ' Enter is dropped, so the text stays on one line.
            Return
        ElseIf e.KeyChar = vbTab Then
            ' Moves focus to the parent's next control, forward and wrapping around, so Tab is
            ' never inserted into the text.
            Parent.SelectNextControl(Me, True, False, False, True)
        Else
            Dim MeasureBitmap As New Bitmap(1, 1)
            Dim Measure As Graphics = Drawing.Graphics.FromImage(MeasureBitmap)
            If SelectStart <> SelectEnd Then
                Dim Si, Se As Integer
                Si = SelectStart
                Se = SelectEnd
                ' Typing over a selection removes it first, the same way backspace does, before
                ' the new character is inserted.
                m_Text = m_Text.Remove(Si + 1, Se - Si)
                SelectStart = 0
                SelectEnd = 0
                SelectDirection = -1
                If CursorIndex > Si Then
                    SetCurrentPos(Si, Measure)
                End If
            End If
            ' Inserts after CursorIndex, or appends at the last index. The cursor advances one place.
            If CursorIndex <> m_Text.Length - 1 Then
                If CursorIndex + 1 <= m_Text.Length - 1 Then
                    m_Text = m_Text.Insert(CursorIndex + 1, e.KeyChar)

                Else
                    m_Text += e.KeyChar
                End If
                SetCurrentPos(CursorIndex + 1, Measure)
            Else
                m_Text += e.KeyChar
                SetCurrentPos(CursorIndex + 1, Measure)
            End If
            Measure.Dispose()
            MeasureBitmap.Dispose()
        End If
        Invalidate()

    End Sub

    ''' <summary>
    ''' The height is forced to 50 or 25 whatever size is requested, and the buffer is rebuilt at
    ''' the new size.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If ScreenIsVGA() Then
            Height = 50
        Else
            Height = 25
        End If
        ' The Graphics is released before the bitmap it draws onto.
        If BuffGraphics IsNot Nothing Then
            BuffGraphics.Dispose()
        End If
        If Buff IsNot Nothing Then
            Buff.Dispose()
        End If
        Buff = New Bitmap(Width, Height)
        BuffGraphics = Drawing.Graphics.FromImage(Buff)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' The cursor shows at once on focus instead of waiting for the first tick.
        m_Show = True
        BlinkTimer.Enabled = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Moving the mouse does nothing beyond the base call; a drag selection is worked out only on
    ''' release.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        m_Show = False
        BlinkTimer.Enabled = False
        Invalidate()
    End Sub

End Class
