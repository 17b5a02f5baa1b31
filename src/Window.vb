''' <summary>
''' Corner and edge sizes, each as a width and a height.
''' </summary>
Public Class Window
    Public Property CornerWidth As Integer
    Public Property CornerHeight As Integer

    Public Property EdgeWidth As Integer
    Public Property EdgeHeight As Integer
End Class
