Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports ValtaTia.ManilaDotNetSDK

''' <summary>
''' Shows both controls: the label follows the track bar's value, and the Edit menu calls the text
''' box's Cut, Copy, Paste and Delete.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Dim Box As New ManilaTextBox
    WithEvents Track As New ManilaTrackBar
    Dim ValueLabel As New Label

    Sub New()
        Text = "Example"
        Box.Location = New Point(10, 10)
        Track.Location = New Point(10, 70)
        ValueLabel.Location = New Point(10, 95)
        ValueLabel.Text = Track.Value.ToString()
        Controls.AddRange(New Control() {Box, Track, ValueLabel})

        Dim EditMenu As New MenuItem("Edit")
        EditMenu.MenuItems.Add("Cut", Sub() Box.Cut())
        EditMenu.MenuItems.Add("Copy", Sub() Box.Copy())
        EditMenu.MenuItems.Add("Paste", Sub() Box.Paste())
        EditMenu.MenuItems.Add("Delete", Sub() Box.Delete())
        Menu = New MainMenu(New MenuItem() {EditMenu})
    End Sub

    Sub Track_ValueChanged(ByVal Sender As Object, ByVal Value As Integer) Handles Track.ValueChanged
        ValueLabel.Text = Value.ToString()
    End Sub

    <STAThread()> Shared Sub Main()
        Application.Run(New ExampleForm)
    End Sub

End Class
