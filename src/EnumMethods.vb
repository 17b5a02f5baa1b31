''' <summary>
''' Three method names, the same ones the method error message lists.
''' </summary>
Public Class EnumMethods
    Inherits EnumCustom

    Private _items As String() = New String() {"往復", "一周", "すべて"}

    Public Overrides ReadOnly Property items As String()
        Get
            Return _items
        End Get
    End Property


End Class
