Imports System
Imports System.Windows.Forms

Module Utility

    ''' <summary>
    ''' True on a VGA screen (480x640), False on QVGA (240x320): a shorter side of at least 480 px
    ''' is VGA.
    ''' </summary>
    Public Function ScreenIsVGA() As Boolean
        Dim B As Drawing.Rectangle = Screen.PrimaryScreen.Bounds
        Return Math.Min(B.Width, B.Height) >= 480
    End Function

    ''' <summary>
    ''' The clipboard's text, or "" when it holds none.
    ''' </summary>
    Public Function GetClipboardText() As String
        If Clipboard.ContainsText() Then
            Return Clipboard.GetText()
        End If
        Return ""
    End Function

End Module
