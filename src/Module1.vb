''' <summary>
''' Holds the image index shared by the window and the model.
''' </summary>
Module Module1
    Public Index As Integer = 0
End Module
