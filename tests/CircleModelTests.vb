Imports Leap
Imports Xunit

' Module1.Index and the stand-in's device are shared: the tests stay in this one class, which xunit runs in turn.
Public Class CircleModelTests

    ''' <summary>Plays a frame with a circle gesture and a hand with the given number of fingers for each count.</summary>
    Private Shared Sub PlayCircle(ParamArray fingerCounts() As Integer)
        Dim frame As New Frame
        For Each fingerCount In fingerCounts
            Dim hand As New Hand
            For f = 1 To fingerCount
                hand.Fingers.Add(New Pointable)
            Next
            frame.Hands.Add(hand)
        Next
        frame.AllGestures.Add(New Gesture With {.Type = Gesture.GestureType.TYPE_CIRCLE})
        Controller.Play(frame)
    End Sub

    <Fact>
    Public Sub CircleTurnsThePickedImageFromOneSharedCounter()
        Dim model As New CircleModel
        Module1.Index = 1
        PlayCircle(1)
        PlayCircle(1)
        Assert.Equal(10, model.ImageAngle)

        Module1.Index = 2
        PlayCircle(1)
        Assert.Equal(20, model.ImageAngle2)
        Assert.Equal(10, model.ImageAngle)
    End Sub

    <Fact>
    Public Sub CircleTurnsNothingUnlessTheFirstHandShowsOneFingerAndAnImageIsPicked()
        Dim model As New CircleModel
        Dim changes = 0
        AddHandler model.PropertyChanged, Sub(sender, e) changes += 1

        Module1.Index = 1
        PlayCircle()
        PlayCircle(2)
        PlayCircle(0)
        PlayCircle(2, 1)
        Module1.Index = 0
        PlayCircle(1)
        Assert.Equal(0, changes)

        ' The counter did not move either: the next turn starts from 0.
        Module1.Index = 2
        PlayCircle(1)
        PlayCircle(1)
        Assert.Equal(10, model.ImageAngle2)
    End Sub

End Class
