<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabMenu = New System.Windows.Forms.TabControl()
        Me.tabSprite = New System.Windows.Forms.TabPage()
        Me.lblSpriteEx = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gplSprite = New System.Windows.Forms.GroupBox()
        Me.cmbAnime = New System.Windows.Forms.ComboBox()
        Me.txtCol = New System.Windows.Forms.TextBox()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.txtW = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblW = New System.Windows.Forms.Label()
        Me.lblAnimePattern = New System.Windows.Forms.Label()
        Me.lblH = New System.Windows.Forms.Label()
        Me.txtZoom = New System.Windows.Forms.TextBox()
        Me.txtOpacity = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabOption = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSprite = New System.Windows.Forms.CheckedListBox()
        Me.grp1 = New System.Windows.Forms.GroupBox()
        Me.chkLoading = New System.Windows.Forms.CheckedListBox()
        Me.btnNG = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tabMenu.SuspendLayout()
        Me.tabSprite.SuspendLayout()
        Me.gplSprite.SuspendLayout()
        Me.tabOption.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMenu
        '
        Me.tabMenu.Controls.Add(Me.tabSprite)
        Me.tabMenu.Controls.Add(Me.tabOption)
        Me.tabMenu.Location = New System.Drawing.Point(12, 12)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.SelectedIndex = 0
        Me.tabMenu.Size = New System.Drawing.Size(313, 194)
        Me.tabMenu.TabIndex = 0
        '
        'tabSprite
        '
        Me.tabSprite.Controls.Add(Me.lblSpriteEx)
        Me.tabSprite.Controls.Add(Me.Label3)
        Me.tabSprite.Controls.Add(Me.gplSprite)
        Me.tabSprite.Controls.Add(Me.txtZoom)
        Me.tabSprite.Controls.Add(Me.txtOpacity)
        Me.tabSprite.Controls.Add(Me.Label2)
        Me.tabSprite.Controls.Add(Me.Label7)
        Me.tabSprite.Controls.Add(Me.Label1)
        Me.tabSprite.Location = New System.Drawing.Point(4, 22)
        Me.tabSprite.Name = "tabSprite"
        Me.tabSprite.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSprite.Size = New System.Drawing.Size(305, 168)
        Me.tabSprite.TabIndex = 1
        Me.tabSprite.Text = "スプライト"
        Me.tabSprite.UseVisualStyleBackColor = True
        '
        'lblSpriteEx
        '
        Me.lblSpriteEx.AutoSize = True
        Me.lblSpriteEx.Location = New System.Drawing.Point(41, 16)
        Me.lblSpriteEx.Name = "lblSpriteEx"
        Me.lblSpriteEx.Size = New System.Drawing.Size(210, 12)
        Me.lblSpriteEx.TabIndex = 10
        Me.lblSpriteEx.Text = "スプライトのデフォルト設定を入力してください"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "拡大率"
        '
        'gplSprite
        '
        Me.gplSprite.Controls.Add(Me.cmbAnime)
        Me.gplSprite.Controls.Add(Me.txtCol)
        Me.gplSprite.Controls.Add(Me.txtH)
        Me.gplSprite.Controls.Add(Me.txtSpeed)
        Me.gplSprite.Controls.Add(Me.txtW)
        Me.gplSprite.Controls.Add(Me.Label4)
        Me.gplSprite.Controls.Add(Me.lblColumn)
        Me.gplSprite.Controls.Add(Me.Label6)
        Me.gplSprite.Controls.Add(Me.Label5)
        Me.gplSprite.Controls.Add(Me.lblW)
        Me.gplSprite.Controls.Add(Me.lblAnimePattern)
        Me.gplSprite.Controls.Add(Me.lblH)
        Me.gplSprite.Location = New System.Drawing.Point(6, 40)
        Me.gplSprite.Name = "gplSprite"
        Me.gplSprite.Size = New System.Drawing.Size(288, 96)
        Me.gplSprite.TabIndex = 12
        Me.gplSprite.TabStop = False
        Me.gplSprite.Text = "コマの設定"
        '
        'cmbAnime
        '
        Me.cmbAnime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnime.FormattingEnabled = True
        Me.cmbAnime.Items.AddRange(New Object() {"往復なし", "往復", "↓←→↑"})
        Me.cmbAnime.Location = New System.Drawing.Point(157, 58)
        Me.cmbAnime.Name = "cmbAnime"
        Me.cmbAnime.Size = New System.Drawing.Size(72, 20)
        Me.cmbAnime.TabIndex = 9
        '
        'txtCol
        '
        Me.txtCol.Location = New System.Drawing.Point(235, 21)
        Me.txtCol.Name = "txtCol"
        Me.txtCol.Size = New System.Drawing.Size(32, 19)
        Me.txtCol.TabIndex = 8
        '
        'txtH
        '
        Me.txtH.Location = New System.Drawing.Point(132, 21)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(32, 19)
        Me.txtH.TabIndex = 7
        '
        'txtSpeed
        '
        Me.txtSpeed.Location = New System.Drawing.Point(41, 58)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.Size = New System.Drawing.Size(32, 19)
        Me.txtSpeed.TabIndex = 6
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(41, 21)
        Me.txtW.Name = "txtW"
        Me.txtW.Size = New System.Drawing.Size(32, 19)
        Me.txtW.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "速さ"
        '
        'lblColumn
        '
        Me.lblColumn.AutoSize = True
        Me.lblColumn.Location = New System.Drawing.Point(197, 24)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Size = New System.Drawing.Size(32, 12)
        Me.lblColumn.TabIndex = 5
        Me.lblColumn.Text = "カラム"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(167, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 11)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "コマ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(75, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 11)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "コマ"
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
        'lblAnimePattern
        '
        Me.lblAnimePattern.AutoSize = True
        Me.lblAnimePattern.Location = New System.Drawing.Point(96, 61)
        Me.lblAnimePattern.Name = "lblAnimePattern"
        Me.lblAnimePattern.Size = New System.Drawing.Size(55, 12)
        Me.lblAnimePattern.TabIndex = 0
        Me.lblAnimePattern.Text = "アニメ方法"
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
        'txtZoom
        '
        Me.txtZoom.Location = New System.Drawing.Point(70, 142)
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.Size = New System.Drawing.Size(32, 19)
        Me.txtZoom.TabIndex = 14
        '
        'txtOpacity
        '
        Me.txtOpacity.Location = New System.Drawing.Point(219, 142)
        Me.txtOpacity.Name = "txtOpacity"
        Me.txtOpacity.Size = New System.Drawing.Size(32, 19)
        Me.txtOpacity.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(254, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 12)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "%"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(105, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 11)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "倍"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(160, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "不透明度"
        '
        'tabOption
        '
        Me.tabOption.Controls.Add(Me.GroupBox1)
        Me.tabOption.Controls.Add(Me.grp1)
        Me.tabOption.Location = New System.Drawing.Point(4, 22)
        Me.tabOption.Name = "tabOption"
        Me.tabOption.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOption.Size = New System.Drawing.Size(305, 168)
        Me.tabOption.TabIndex = 0
        Me.tabOption.Text = "そのほか"
        Me.tabOption.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSprite)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(291, 69)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "スプライト追加時"
        '
        'chkSprite
        '
        Me.chkSprite.FormattingEnabled = True
        Me.chkSprite.Items.AddRange(New Object() {"画像を読み込む毎にスプライト設定を開く"})
        Me.chkSprite.Location = New System.Drawing.Point(3, 15)
        Me.chkSprite.Name = "chkSprite"
        Me.chkSprite.Size = New System.Drawing.Size(282, 46)
        Me.chkSprite.TabIndex = 0
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.chkLoading)
        Me.grp1.Location = New System.Drawing.Point(8, 8)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(291, 64)
        Me.grp1.TabIndex = 0
        Me.grp1.TabStop = False
        Me.grp1.Text = "起動時"
        '
        'chkLoading
        '
        Me.chkLoading.FormattingEnabled = True
        Me.chkLoading.Items.AddRange(New Object() {"前回の作業を自動的に開く"})
        Me.chkLoading.Location = New System.Drawing.Point(6, 15)
        Me.chkLoading.Name = "chkLoading"
        Me.chkLoading.Size = New System.Drawing.Size(282, 18)
        Me.chkLoading.TabIndex = 0
        '
        'btnNG
        '
        Me.btnNG.Location = New System.Drawing.Point(12, 215)
        Me.btnNG.Name = "btnNG"
        Me.btnNG.Size = New System.Drawing.Size(75, 23)
        Me.btnNG.TabIndex = 1
        Me.btnNG.Text = "キャンセル"
        Me.btnNG.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(246, 215)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(337, 249)
        Me.Controls.Add(Me.btnNG)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabMenu)
        Me.Name = "Config"
        Me.Text = "環境設定"
        Me.tabMenu.ResumeLayout(False)
        Me.tabSprite.ResumeLayout(False)
        Me.tabSprite.PerformLayout()
        Me.gplSprite.ResumeLayout(False)
        Me.gplSprite.PerformLayout()
        Me.tabOption.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grp1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMenu As TabControl
    Friend WithEvents tabOption As TabPage
    Friend WithEvents tabSprite As TabPage
    Friend WithEvents grp1 As GroupBox
    Friend WithEvents btnNG As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkSprite As CheckedListBox
    Friend WithEvents chkLoading As CheckedListBox
    Friend WithEvents lblSpriteEx As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents gplSprite As GroupBox
    Friend WithEvents cmbAnime As ComboBox
    Friend WithEvents txtCol As TextBox
    Friend WithEvents txtH As TextBox
    Friend WithEvents txtSpeed As TextBox
    Friend WithEvents txtW As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblColumn As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblW As Label
    Friend WithEvents lblAnimePattern As Label
    Friend WithEvents lblH As Label
    Friend WithEvents txtZoom As TextBox
    Friend WithEvents txtOpacity As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label1 As Label
End Class
