''' <summary>
''' A Panel whose init turns on double buffering, so repaints draw off-screen first.
''' </summary>
Public Class Layer
    Inherits Panel
    Public Sub init()
        DoubleBuffered = True
    End Sub

End Class
