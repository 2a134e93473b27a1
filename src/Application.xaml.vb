' Declares the application class, which adds no members of its own.
Imports System.Windows

Public Class Application

End Class
