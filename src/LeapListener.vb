' Reduces Leap frames to circle gestures made with a single finger and reports them through the
' LeapCircle event. OnConnect enables circle gestures so that frames carry them. OnFrame looks
' only at the first hand, and each circle gesture in a frame raises one event when that hand shows
' exactly one finger.
Imports Leap
Imports System

Public Class LeapListener
    Inherits Listener
    Private fingersCount As Integer
    Public Overrides Sub OnConnect(ByVal ctlr As Controller)
        ctlr.EnableGesture(Gesture.GestureType.TYPE_CIRCLE)
    End Sub

    Public Overrides Sub OnFrame(ByVal ctlr As Controller)
        Dim frame As Frame = ctlr.Frame()

        If Not frame.Hands.Empty Then
            Dim hand As Hand = frame.Hands(0)

            Dim fingers As FingerList = hand.Fingers
            If Not fingers.Empty Then
                Dim gestures As GestureList = frame.Gestures()

                For Each g As Gesture In gestures
                    If g.Type = Gesture.GestureType.TYPE_CIRCLE Then
                        CircleAction(fingers, CircleEnum.Circle)
                    End If
                Next
            End If
        End If
    End Sub

    Delegate Sub CircleEvent(kind As CircleEnum)
    Event LeapCircle As CircleEvent

    Private Sub CircleAction(fingers As FingerList, kind As CircleEnum)
        fingersCount = fingers.Count

        ' Two or more fingers suppress the event.
        If fingersCount = 1 Then


            Select Case kind
                Case CircleEnum.Circle
                    RaiseEvent LeapCircle(CircleEnum.Circle)
            End Select
        End If
    End Sub
End Class
