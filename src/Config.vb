' The constructor builds the designer-generated parts and leaves room for extra setup after them.
Partial Public Class Config

    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
End Class
