''' <summary>
''' Holds one member, Circle, which is also its default zero value.
''' </summary>
Public Enum CircleEnum
    Circle
End Enum
