' Draws one dot for each pointable the Leap device sees, redrawn on every WPF render pass.
' Positions come from the interaction box, normalized to 0..1 and scaled to a fixed 1000 by 500
' area, and the colour and opacity show the touch zone. A touching pointable also sets
' Module1.Index to the half of the area it is in, which picks the image the circle gesture turns.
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

        ' Rendering fires once per composed UI frame, so Update polls the controller on each one.
        AddHandler CompositionTarget.Rendering, AddressOf Update
        touchIndicator.Width = 30
        touchIndicator.Height = 30
        touchIndicator.StylusTip = StylusTip.Ellipse

    End Sub

    ''' <summary>
    ''' Draws each pointable as a dot; a touching one picks the image under it for the circle gesture.
    ''' </summary>
    Private Sub Update(sender As Object, e As EventArgs)
        paintCanvas.Strokes.Clear()
        Dim frame As Leap.Frame = leapController.Frame()
        For Each pointable As Pointable In frame.Pointables
            Dim normalized As Leap.Vector = frame.InteractionBox.NormalizePoint(pointable.StabilizedTipPosition)
            ' Leap's y grows upwards, the window's downwards.
            x = normalized.x * windowWidth
            y = windowHeight - normalized.y * windowHeight

            Dim dot As DrawingAttributes = touchIndicator.Clone()
            Select Case pointable.TouchZone
                Case Pointable.Zone.ZONE_HOVERING
                    dot.Color = Color.FromArgb(255 * (1 - pointable.TouchDistance), 0, 255, 0)
                Case Pointable.Zone.ZONE_TOUCHING
                    ' TouchDistance is negative while touching, so negating it gives a positive
                    ' alpha, for example -1 gives 255.
                    dot.Color = Color.FromArgb(-255 * pointable.TouchDistance, 255, 0, 0)
                    ' An x of 400 is left of 500, so Index becomes 1.
                    Module1.Index = If(x < windowWidth / 2, 1, 2)
                Case Else
                    dot.Color = Color.FromArgb(30, 0, 0, 255)
            End Select

            touchPoint = New StylusPoint(x, y)
            paintCanvas.Strokes.Add(New Stroke(New StylusPointCollection({touchPoint}), dot))
        Next
    End Sub

End Class
