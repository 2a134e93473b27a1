' Stand-in for the Leap Motion SDK (namespace Leap), a device library that no registry serves: only what
' the program calls. Its device is always connected; whoever plays it (the tests) hands frames to Controller.Play.
' A real controller needs the SDK's own library in its place.

Public Class Controller
    Private Shared ReadOnly controllers As New List(Of Controller)
    Private ReadOnly listeners As New List(Of Listener)
    Private ReadOnly enabled As New List(Of Gesture.GestureType)
    Private newest As New Frame

    Public Sub New()
        controllers.Add(Me)
    End Sub

    Public Sub AddListener(listener As Listener)
        listeners.Add(listener)
        listener.OnConnect(Me)
    End Sub

    Public Sub EnableGesture(type As Gesture.GestureType)
        enabled.Add(type)
    End Sub

    Public Function Frame() As Frame
        Return newest
    End Function

    ''' <summary>Hands the frame to every Controller as its newest and calls OnFrame on each of its listeners.</summary>
    Public Shared Sub Play(frame As Frame)
        For Each ctlr In controllers.ToArray()
            ctlr.newest = frame.SeenWith(ctlr.enabled)
            For Each listener In ctlr.listeners.ToArray()
                listener.OnFrame(ctlr)
            Next
        Next
    End Sub
End Class

Public Class Listener
    Public Overridable Sub OnConnect(ctlr As Controller)
    End Sub

    Public Overridable Sub OnFrame(ctlr As Controller)
    End Sub
End Class

Public Class LeapList(Of T)
    Inherits List(Of T)

    Public ReadOnly Property Empty As Boolean
        Get
            Return Count = 0
        End Get
    End Property
End Class

Public Class HandList
    Inherits LeapList(Of Hand)
End Class

Public Class FingerList
    Inherits LeapList(Of Pointable)
End Class

Public Class PointableList
    Inherits LeapList(Of Pointable)
End Class

Public Class GestureList
    Inherits LeapList(Of Gesture)
End Class

Public Class Frame
    Public Hands As New HandList
    Public Pointables As New PointableList
    Public InteractionBox As New InteractionBox
    ''' <summary>Every gesture the device saw; Gestures() holds only the types enabled on the controller.</summary>
    Public AllGestures As New GestureList
    Private enabled As New List(Of Gesture.GestureType)

    Public Function Gestures() As GestureList
        Dim list As New GestureList
        list.AddRange(AllGestures.Where(Function(g) enabled.Contains(g.Type)))
        Return list
    End Function

    Friend Function SeenWith(enabledTypes As List(Of Gesture.GestureType)) As Frame
        Dim copy = DirectCast(MemberwiseClone(), Frame)
        copy.enabled = enabledTypes
        Return copy
    End Function
End Class

Public Class Hand
    Public Fingers As New FingerList
End Class

Public Class Gesture
    Public Enum GestureType
        TYPE_CIRCLE
    End Enum

    Public Type As GestureType
End Class

Public Class Pointable
    Public Enum Zone
        ZONE_NONE
        ZONE_HOVERING
        ZONE_TOUCHING
    End Enum

    Public StabilizedTipPosition As New Vector(0, 0, 0)
    ''' <summary>+1 entering the hover zone, 0 at the touch plane, towards -1 pushed through it.</summary>
    Public TouchDistance As Single
    Public TouchZone As Zone
End Class

Public Class InteractionBox
    ''' <summary>Centre and size of the box, in millimetres.</summary>
    Public Center As New Vector(0, 200, 0)
    Public Size As New Vector(200, 200, 200)

    ''' <summary>Maps the box to 0..1 on each axis, clamped.</summary>
    Public Function NormalizePoint(position As Vector) As Vector
        Return New Vector(Scale(position.x, Center.x, Size.x), Scale(position.y, Center.y, Size.y), Scale(position.z, Center.z, Size.z))
    End Function

    Private Shared Function Scale(value As Single, center As Single, size As Single) As Single
        Return Math.Clamp((value - center) / size + 0.5F, 0F, 1F)
    End Function
End Class

Public Class Vector
    Public x, y, z As Single

    Public Sub New(x As Single, y As Single, z As Single)
        Me.x = x
        Me.y = y
        Me.z = z
    End Sub
End Class
