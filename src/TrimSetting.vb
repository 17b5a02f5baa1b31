''' <summary>
''' Plain holder for top, left, right and bottom trim amounts.
''' </summary>
Public Class TrimSetting
    Public Property Top As Integer
    Public Property Left As Integer
    Public Property Right As Integer
    Public Property Bottom As Integer
End Class
