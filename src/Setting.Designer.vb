<Global.System.Serializable()> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setting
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
        Me.lblH = New System.Windows.Forms.Label()
        Me.gplSprite = New System.Windows.Forms.GroupBox()
        Me.txtCol = New System.Windows.Forms.TextBox()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.txtW = New System.Windows.Forms.TextBox()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblW = New System.Windows.Forms.Label()
        Me.btnNG = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbTaiki = New System.Windows.Forms.ComboBox()
        Me.lblTaiki = New System.Windows.Forms.Label()
        Me.cmbHow = New System.Windows.Forms.ComboBox()
        Me.lblHow = New System.Windows.Forms.Label()
        Me.cmbAnime = New System.Windows.Forms.ComboBox()
        Me.lblAnime = New System.Windows.Forms.Label()
        Me.cmbPattern = New System.Windows.Forms.ComboBox()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPattern = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtZoom = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gplSprite.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblH
        '
        Me.lblH.AutoSize = True
        Me.lblH.Location = New System.Drawing.Point(109, 24)
        Me.lblH.Name = "lblH"
        Me.lblH.Size = New System.Drawing.Size(17, 12)
        Me.lblH.TabIndex = 4
        Me.lblH.Text = "縦"
        '
        'gplSprite
        '
        Me.gplSprite.Controls.Add(Me.txtCol)
        Me.gplSprite.Controls.Add(Me.txtH)
        Me.gplSprite.Controls.Add(Me.txtW)
        Me.gplSprite.Controls.Add(Me.lblColumn)
        Me.gplSprite.Controls.Add(Me.Label6)
        Me.gplSprite.Controls.Add(Me.Label5)
        Me.gplSprite.Controls.Add(Me.lblW)
        Me.gplSprite.Controls.Add(Me.lblH)
        Me.gplSprite.Location = New System.Drawing.Point(12, 12)
        Me.gplSprite.Name = "gplSprite"
        Me.gplSprite.Size = New System.Drawing.Size(307, 47)
        Me.gplSprite.TabIndex = 1
        Me.gplSprite.TabStop = False
        Me.gplSprite.Text = "画像の情報"
        '
        'txtCol
        '
        Me.txtCol.Location = New System.Drawing.Point(258, 21)
        Me.txtCol.Name = "txtCol"
        Me.txtCol.ReadOnly = True
        Me.txtCol.Size = New System.Drawing.Size(32, 19)
        Me.txtCol.TabIndex = 8
        '
        'txtH
        '
        Me.txtH.Location = New System.Drawing.Point(132, 21)
        Me.txtH.Name = "txtH"
        Me.txtH.ReadOnly = True
        Me.txtH.Size = New System.Drawing.Size(32, 19)
        Me.txtH.TabIndex = 7
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(41, 21)
        Me.txtW.Name = "txtW"
        Me.txtW.ReadOnly = True
        Me.txtW.Size = New System.Drawing.Size(32, 19)
        Me.txtW.TabIndex = 6
        '
        'lblColumn
        '
        Me.lblColumn.AutoSize = True
        Me.lblColumn.Location = New System.Drawing.Point(197, 24)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Size = New System.Drawing.Size(55, 12)
        Me.lblColumn.TabIndex = 5
        Me.lblColumn.Text = "アニメ枚数"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(167, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 11)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "px"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(75, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 11)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "px"
        '
        'lblW
        '
        Me.lblW.AutoSize = True
        Me.lblW.Location = New System.Drawing.Point(18, 24)
        Me.lblW.Name = "lblW"
        Me.lblW.Size = New System.Drawing.Size(17, 12)
        Me.lblW.TabIndex = 3
        Me.lblW.Text = "横"
        '
        'btnNG
        '
        Me.btnNG.Location = New System.Drawing.Point(12, 181)
        Me.btnNG.Name = "btnNG"
        Me.btnNG.Size = New System.Drawing.Size(75, 23)
        Me.btnNG.TabIndex = 10
        Me.btnNG.Text = "キャンセル"
        Me.btnNG.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Location = New System.Drawing.Point(241, 181)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbTaiki)
        Me.GroupBox1.Controls.Add(Me.lblTaiki)
        Me.GroupBox1.Controls.Add(Me.cmbHow)
        Me.GroupBox1.Controls.Add(Me.lblHow)
        Me.GroupBox1.Controls.Add(Me.cmbAnime)
        Me.GroupBox1.Controls.Add(Me.lblAnime)
        Me.GroupBox1.Controls.Add(Me.cmbPattern)
        Me.GroupBox1.Controls.Add(Me.txtSpeed)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblPattern)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtZoom)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 101)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "プレビュー設定"
        '
        'cmbTaiki
        '
        Me.cmbTaiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaiki.FormattingEnabled = True
        Me.cmbTaiki.Items.AddRange(New Object() {"なし", "静止(T)", "アニメ(TX)"})
        Me.cmbTaiki.Location = New System.Drawing.Point(56, 69)
        Me.cmbTaiki.Name = "cmbTaiki"
        Me.cmbTaiki.Size = New System.Drawing.Size(72, 20)
        Me.cmbTaiki.TabIndex = 33
        '
        'lblTaiki
        '
        Me.lblTaiki.AutoSize = True
        Me.lblTaiki.Location = New System.Drawing.Point(8, 73)
        Me.lblTaiki.Name = "lblTaiki"
        Me.lblTaiki.Size = New System.Drawing.Size(29, 12)
        Me.lblTaiki.TabIndex = 32
        Me.lblTaiki.Text = "待機"
        '
        'cmbHow
        '
        Me.cmbHow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHow.FormattingEnabled = True
        Me.cmbHow.Items.AddRange(New Object() {"キャラ（往復）", "オブジェクト（4方向回転）"})
        Me.cmbHow.Location = New System.Drawing.Point(213, 69)
        Me.cmbHow.Name = "cmbHow"
        Me.cmbHow.Size = New System.Drawing.Size(72, 20)
        Me.cmbHow.TabIndex = 31
        '
        'lblHow
        '
        Me.lblHow.AutoSize = True
        Me.lblHow.Location = New System.Drawing.Point(134, 72)
        Me.lblHow.Name = "lblHow"
        Me.lblHow.Size = New System.Drawing.Size(73, 12)
        Me.lblHow.TabIndex = 30
        Me.lblHow.Text = "プレビュー方法"
        '
        'cmbAnime
        '
        Me.cmbAnime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnime.FormattingEnabled = True
        Me.cmbAnime.Items.AddRange(New Object() {"3パターン", "5パターン"})
        Me.cmbAnime.Location = New System.Drawing.Point(213, 43)
        Me.cmbAnime.Name = "cmbAnime"
        Me.cmbAnime.Size = New System.Drawing.Size(72, 20)
        Me.cmbAnime.TabIndex = 29
        '
        'lblAnime
        '
        Me.lblAnime.AutoSize = True
        Me.lblAnime.Location = New System.Drawing.Point(165, 47)
        Me.lblAnime.Name = "lblAnime"
        Me.lblAnime.Size = New System.Drawing.Size(31, 12)
        Me.lblAnime.TabIndex = 28
        Me.lblAnime.Text = "アニメ"
        '
        'cmbPattern
        '
        Me.cmbPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPattern.FormattingEnabled = True
        Me.cmbPattern.Items.AddRange(New Object() {"4方向対応", "8方向対応"})
        Me.cmbPattern.Location = New System.Drawing.Point(213, 18)
        Me.cmbPattern.Name = "cmbPattern"
        Me.cmbPattern.Size = New System.Drawing.Size(72, 20)
        Me.cmbPattern.TabIndex = 27
        '
        'txtSpeed
        '
        Me.txtSpeed.Location = New System.Drawing.Point(75, 44)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.Size = New System.Drawing.Size(32, 19)
        Me.txtSpeed.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 12)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "ウェイト"
        '
        'lblPattern
        '
        Me.lblPattern.AutoSize = True
        Me.lblPattern.Location = New System.Drawing.Point(165, 22)
        Me.lblPattern.Name = "lblPattern"
        Me.lblPattern.Size = New System.Drawing.Size(42, 12)
        Me.lblPattern.TabIndex = 24
        Me.lblPattern.Text = "パターン"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "拡大率"
        '
        'txtZoom
        '
        Me.txtZoom.Location = New System.Drawing.Point(74, 18)
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.Size = New System.Drawing.Size(32, 19)
        Me.txtZoom.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(109, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 11)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "倍"
        '
        'Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 216)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnNG)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gplSprite)
        Me.Name = "Setting"
        Me.Text = "スプライトの設定"
        Me.gplSprite.ResumeLayout(False)
        Me.gplSprite.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblH As Label
    Friend WithEvents gplSprite As GroupBox
    Friend WithEvents txtH As TextBox
    Friend WithEvents lblColumn As Label
    Friend WithEvents txtCol As TextBox
    Friend WithEvents btnOK As Button
    Public WithEvents btnNG As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtW As TextBox
    Friend WithEvents lblW As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmbPattern As ComboBox
    Friend WithEvents txtSpeed As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblPattern As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtZoom As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbAnime As ComboBox
    Friend WithEvents lblAnime As Label
    Friend WithEvents cmbHow As ComboBox
    Friend WithEvents lblHow As Label
    Friend WithEvents cmbTaiki As ComboBox
    Friend WithEvents lblTaiki As Label
End Class
