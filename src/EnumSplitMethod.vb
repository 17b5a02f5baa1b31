''' <summary>
''' Two split method names, the same ones the SplitMethod error message lists.
''' </summary>
Public Class EnumSplitMethod
    Inherits EnumCustom

    Private _items As String() = New String() {"分割", "ピクセル単位"}

    Public Overrides ReadOnly Property items As String()
        Get
            Return _items
        End Get
    End Property
End Class
