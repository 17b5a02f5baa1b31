<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Sprite
    Inherits System.Windows.Forms.PictureBox

    ''' <summary>
    ''' 使用されているリソースをすべてクリーンアップします。
    ''' </summary>
    ''' <param name="disposing">マネージ リソースを破棄する場合は true を指定します。それ以外の場合は false を指定します。</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SpriteMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.itemSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.itemOutputGIF = New System.Windows.Forms.ToolStripMenuItem()
        Me.itemCombineOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.Horizonal = New System.Windows.Forms.ToolStripMenuItem()
        Me.Vertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.itemRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.itemOutputTrimed = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpriteMenu.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SpriteMenu
        '
        Me.SpriteMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.itemSettings, Me.ToolStripSeparator2, Me.itemOutputGIF, Me.itemCombineOutput, Me.itemOutputTrimed, Me.ToolStripSeparator3, Me.itemRemove})
        Me.SpriteMenu.Name = "ContextMenuStrip"
        Me.SpriteMenu.Size = New System.Drawing.Size(174, 132)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(170, 6)
        '
        'itemSettings
        '
        Me.itemSettings.Name = "itemSettings"
        Me.itemSettings.Size = New System.Drawing.Size(173, 22)
        Me.itemSettings.Text = "設定(&O)..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(170, 6)
        '
        'itemOutputGIF
        '
        Me.itemOutputGIF.Name = "itemOutputGIF"
        Me.itemOutputGIF.Size = New System.Drawing.Size(173, 22)
        Me.itemOutputGIF.Text = "アニメGIFの生成"
        '
        'itemCombineOutput
        '
        Me.itemCombineOutput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Horizonal, Me.Vertical})
        Me.itemCombineOutput.Name = "itemCombineOutput"
        Me.itemCombineOutput.Size = New System.Drawing.Size(173, 22)
        Me.itemCombineOutput.Text = "連結画像出力"
        '
        'Horizonal
        '
        Me.Horizonal.Name = "Horizonal"
        Me.Horizonal.Size = New System.Drawing.Size(122, 22)
        Me.Horizonal.Text = "水平方向"
        '
        'Vertical
        '
        Me.Vertical.Name = "Vertical"
        Me.Vertical.Size = New System.Drawing.Size(122, 22)
        Me.Vertical.Text = "垂直方向"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(170, 6)
        '
        'itemRemove
        '
        Me.itemRemove.Name = "itemRemove"
        Me.itemRemove.Size = New System.Drawing.Size(173, 22)
        Me.itemRemove.Text = "削除"
        '
        'itemOutputTrimed
        '
        Me.itemOutputTrimed.Name = "itemOutputTrimed"
        Me.itemOutputTrimed.Size = New System.Drawing.Size(173, 22)
        Me.itemOutputTrimed.Text = "トリミング画像の出力"
        '
        'Sprite
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.ContextMenuStrip = Me.SpriteMenu
        Me.SpriteMenu.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    '窓自体の情報
    Friend WithEvents SpriteMenu As ContextMenuStrip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents itemSettings As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents itemRemove As ToolStripMenuItem
    Friend WithEvents itemOutputGIF As ToolStripMenuItem
    Friend WithEvents itemCombineOutput As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents Horizonal As ToolStripMenuItem
    Friend WithEvents Vertical As ToolStripMenuItem
    Friend WithEvents itemOutputTrimed As ToolStripMenuItem
End Class
