''' <summary>
''' Name, location, movement and point list of one frame; FramePoints.Count feeds getMaximunCount.
''' </summary>
Public Class Frame
    Public Property Name As String
    Public Property Location As Point
    Public Property Move As Point
    Public Property FramePoints As List(Of Point)
End Class
