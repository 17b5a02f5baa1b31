<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.layer = New MaPreview.Layer()
        Me.animeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'layer
        '
        Me.layer.AllowDrop = True
        Me.layer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layer.Location = New System.Drawing.Point(0, 0)
        Me.layer.Name = "layer"
        Me.layer.Size = New System.Drawing.Size(304, 281)
        Me.layer.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(304, 281)
        Me.Controls.Add(Me.layer)
        Me.Name = "Form1"
        Me.Text = "MaPreview"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents layer As Layer
    Friend WithEvents animeTimer As Timer
End Class
