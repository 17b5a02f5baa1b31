''' <summary>
''' 文字列の選択肢を持つ列挙クラス
''' </summary>
''' <remarks></remarks>
Public Class EnumCustom

    Public Overridable ReadOnly Property items As String()

    ''' <summary>
    ''' Compares case-sensitively; a Nothing value returns True whenever items is nonempty, and an
    ''' empty items returns False.
    ''' </summary>
    Public Function exists(value As String) As Boolean
        For i As Integer = 0 To items.Length - 1
            If value Is Nothing Or items(i).Equals(value) Then
                Return True
            End If

        Next
        Return False
    End Function

End Class
