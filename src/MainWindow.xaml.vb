Imports System.Windows
Imports System.Windows.Ink
Imports System.Windows.Input
Imports System.Windows.Media
Imports Leap

Partial Class MainWindow
    Dim leapController As New Leap.Controller

    Dim windowWidth As Double = 1000
    Dim windowHeight As Double = 500
    Dim touchIndicator As New System.Windows.Ink.DrawingAttributes()
    Dim touchPoint As StylusPoint
    Dim x, y As Integer

    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        ' Update runs on every WPF render pass, so its work repeats every frame.
        AddHandler CompositionTarget.Rendering, AddressOf Update
        ' Touch points draw as a round 30-unit tip.
        touchIndicator.Width = 30
        touchIndicator.Height = 30
        touchIndicator.StylusTip = StylusTip.Ellipse

    End Sub

End Class
