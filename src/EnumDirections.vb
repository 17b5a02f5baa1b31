''' <summary>
''' Two axis direction names, the same ones the direction error message lists.
''' </summary>
Public Class EnumDirections
    Inherits EnumCustom
    '軸方向向けTypeモデル

    Private _items As String() = New String() {"横方向", "縦方向"}

    Public Overrides ReadOnly Property items As String()
        Get
            Return _items
        End Get
    End Property

End Class
