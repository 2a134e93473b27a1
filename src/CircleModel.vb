' Turns Leap circle gestures into rotation angles that WPF bindings can observe. The constructor
' attaches its listener to a private controller and subscribes to the listener's circle event.
' Each event writes the running angle to one of two properties, picked by Module1.Index. The
' setters raise PropertyChanged so bound views redraw.
Imports System.ComponentModel
Imports Leap

Public Class CircleModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' One counter serves both images, so image 1 gets 0 and then 10, and a switch gives image 2
    ''' the value 20.
    ''' </summary>
    Private nextAngle As Integer = 0

    Private ctlr As New Controller
    Private listener As New LeapListener
    Public Sub New()
        ctlr.AddListener(listener)
        AddHandler listener.LeapCircle, AddressOf CircleAction
    End Sub


    Private myImageAngle As Integer
    Public Property ImageAngle As Integer
        Get
            Return myImageAngle
        End Get
        Set(ByVal value As Integer)
            myImageAngle = value
            OnPropertyChanged("ImageAngle")
        End Set
    End Property

    Private myImageAngle2 As Integer
    Public Property ImageAngle2 As Integer
        Get
            Return myImageAngle2
        End Get
        Set(ByVal value As Integer)
            myImageAngle2 = value
            OnPropertyChanged("ImageAngle2")
        End Set
    End Property

    Private Sub CircleAction(kind As CircleEnum)
        Select Case kind
            Case CircleEnum.Circle
                ' Index 0, which holds before any touch, matches no case, so nothing moves and the
                ' counter holds.
                Select Case Module1.Index
                    Case 1
                        ImageAngle = nextAngle
                        nextAngle += 10
                    Case 2
                        ImageAngle2 = nextAngle
                        nextAngle += 10
                End Select

        End Select
    End Sub

    Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Private Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
