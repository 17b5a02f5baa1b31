<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpriteForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpriteForm))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblFormatTitle = New System.Windows.Forms.Label()
        Me.TreeView = New System.Windows.Forms.TreeView()
        Me.lblFortmatComment = New System.Windows.Forms.Label()
        Me.pnlSetting = New System.Windows.Forms.Panel()
        Me.lblTrimRight = New System.Windows.Forms.Label()
        Me.numTrimRight = New System.Windows.Forms.NumericUpDown()
        Me.btnTrim = New System.Windows.Forms.Button()
        Me.lblTrimBottom = New System.Windows.Forms.Label()
        Me.numTrimBottom = New System.Windows.Forms.NumericUpDown()
        Me.lblTrimSide = New System.Windows.Forms.Label()
        Me.numTrimLeft = New System.Windows.Forms.NumericUpDown()
        Me.lblTrimTop = New System.Windows.Forms.Label()
        Me.numTrimTop = New System.Windows.Forms.NumericUpDown()
        Me.lblTrim = New System.Windows.Forms.Label()
        Me.enablePreviewLayer = New System.Windows.Forms.CheckBox()
        Me.LabelSpeed = New System.Windows.Forms.Label()
        Me.speedBar = New System.Windows.Forms.TrackBar()
        Me.lblScale = New System.Windows.Forms.Label()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.scaleBar = New System.Windows.Forms.TrackBar()
        Me.LabelScale = New System.Windows.Forms.Label()
        Me.previewPanel = New System.Windows.Forms.Panel()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.pnlXmlInfo = New System.Windows.Forms.Panel()
        Me.TreeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.previewTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSetting.SuspendLayout()
        CType(Me.numTrimRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTrimBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTrimLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTrimTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.speedBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scaleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.pnlXmlInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(306, 144)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(168, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblFormatTitle
        '
        Me.lblFormatTitle.AutoSize = True
        Me.lblFormatTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFormatTitle.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFormatTitle.Location = New System.Drawing.Point(4, 0)
        Me.lblFormatTitle.Name = "lblFormatTitle"
        Me.lblFormatTitle.Size = New System.Drawing.Size(0, 13)
        Me.lblFormatTitle.TabIndex = 14
        '
        'TreeView
        '
        Me.TreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView.Location = New System.Drawing.Point(0, 0)
        Me.TreeView.Name = "TreeView"
        Me.TreeView.Size = New System.Drawing.Size(194, 441)
        Me.TreeView.TabIndex = 1
        '
        'lblFortmatComment
        '
        Me.lblFortmatComment.AutoSize = True
        Me.lblFortmatComment.BackColor = System.Drawing.Color.Transparent
        Me.lblFortmatComment.Location = New System.Drawing.Point(10, 20)
        Me.lblFortmatComment.Name = "lblFortmatComment"
        Me.lblFortmatComment.Size = New System.Drawing.Size(0, 12)
        Me.lblFortmatComment.TabIndex = 21
        '
        'pnlSetting
        '
        Me.pnlSetting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSetting.Controls.Add(Me.lblTrimRight)
        Me.pnlSetting.Controls.Add(Me.numTrimRight)
        Me.pnlSetting.Controls.Add(Me.btnTrim)
        Me.pnlSetting.Controls.Add(Me.lblTrimBottom)
        Me.pnlSetting.Controls.Add(Me.numTrimBottom)
        Me.pnlSetting.Controls.Add(Me.lblTrimSide)
        Me.pnlSetting.Controls.Add(Me.numTrimLeft)
        Me.pnlSetting.Controls.Add(Me.lblTrimTop)
        Me.pnlSetting.Controls.Add(Me.numTrimTop)
        Me.pnlSetting.Controls.Add(Me.lblTrim)
        Me.pnlSetting.Controls.Add(Me.btnOk)
        Me.pnlSetting.Controls.Add(Me.btnCancel)
        Me.pnlSetting.Controls.Add(Me.enablePreviewLayer)
        Me.pnlSetting.Controls.Add(Me.LabelSpeed)
        Me.pnlSetting.Controls.Add(Me.speedBar)
        Me.pnlSetting.Controls.Add(Me.lblScale)
        Me.pnlSetting.Controls.Add(Me.lblSpeed)
        Me.pnlSetting.Controls.Add(Me.scaleBar)
        Me.pnlSetting.Controls.Add(Me.LabelScale)
        Me.pnlSetting.Location = New System.Drawing.Point(2, 262)
        Me.pnlSetting.Name = "pnlSetting"
        Me.pnlSetting.Size = New System.Drawing.Size(393, 176)
        Me.pnlSetting.TabIndex = 22
        '
        'lblTrimRight
        '
        Me.lblTrimRight.AutoSize = True
        Me.lblTrimRight.Location = New System.Drawing.Point(210, 12)
        Me.lblTrimRight.Name = "lblTrimRight"
        Me.lblTrimRight.Size = New System.Drawing.Size(17, 12)
        Me.lblTrimRight.TabIndex = 34
        Me.lblTrimRight.Text = "右"
        '
        'numTrimRight
        '
        Me.numTrimRight.Location = New System.Drawing.Point(232, 9)
        Me.numTrimRight.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.numTrimRight.Name = "numTrimRight"
        Me.numTrimRight.Size = New System.Drawing.Size(41, 19)
        Me.numTrimRight.TabIndex = 33
        '
        'btnTrim
        '
        Me.btnTrim.Location = New System.Drawing.Point(5, 6)
        Me.btnTrim.Name = "btnTrim"
        Me.btnTrim.Size = New System.Drawing.Size(65, 23)
        Me.btnTrim.TabIndex = 35
        Me.btnTrim.Text = "トリミング"
        Me.btnTrim.UseVisualStyleBackColor = True
        '
        'lblTrimBottom
        '
        Me.lblTrimBottom.AutoSize = True
        Me.lblTrimBottom.Location = New System.Drawing.Point(278, 12)
        Me.lblTrimBottom.Name = "lblTrimBottom"
        Me.lblTrimBottom.Size = New System.Drawing.Size(17, 12)
        Me.lblTrimBottom.TabIndex = 36
        Me.lblTrimBottom.Text = "下"
        '
        'numTrimBottom
        '
        Me.numTrimBottom.Location = New System.Drawing.Point(300, 9)
        Me.numTrimBottom.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.numTrimBottom.Name = "numTrimBottom"
        Me.numTrimBottom.Size = New System.Drawing.Size(41, 19)
        Me.numTrimBottom.TabIndex = 35
        '
        'lblTrimSide
        '
        Me.lblTrimSide.AutoSize = True
        Me.lblTrimSide.Location = New System.Drawing.Point(142, 12)
        Me.lblTrimSide.Name = "lblTrimSide"
        Me.lblTrimSide.Size = New System.Drawing.Size(17, 12)
        Me.lblTrimSide.TabIndex = 32
        Me.lblTrimSide.Text = "左"
        '
        'numTrimLeft
        '
        Me.numTrimLeft.Location = New System.Drawing.Point(164, 9)
        Me.numTrimLeft.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.numTrimLeft.Name = "numTrimLeft"
        Me.numTrimLeft.Size = New System.Drawing.Size(41, 19)
        Me.numTrimLeft.TabIndex = 31
        '
        'lblTrimTop
        '
        Me.lblTrimTop.AutoSize = True
        Me.lblTrimTop.Location = New System.Drawing.Point(74, 12)
        Me.lblTrimTop.Name = "lblTrimTop"
        Me.lblTrimTop.Size = New System.Drawing.Size(17, 12)
        Me.lblTrimTop.TabIndex = 30
        Me.lblTrimTop.Text = "上"
        '
        'numTrimTop
        '
        Me.numTrimTop.Location = New System.Drawing.Point(96, 9)
        Me.numTrimTop.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.numTrimTop.Name = "numTrimTop"
        Me.numTrimTop.Size = New System.Drawing.Size(41, 19)
        Me.numTrimTop.TabIndex = 29
        '
        'lblTrim
        '
        Me.lblTrim.AutoSize = True
        Me.lblTrim.Location = New System.Drawing.Point(6, 11)
        Me.lblTrim.Name = "lblTrim"
        Me.lblTrim.Size = New System.Drawing.Size(0, 12)
        Me.lblTrim.TabIndex = 28
        '
        'enablePreviewLayer
        '
        Me.enablePreviewLayer.AutoSize = True
        Me.enablePreviewLayer.Location = New System.Drawing.Point(7, 114)
        Me.enablePreviewLayer.Name = "enablePreviewLayer"
        Me.enablePreviewLayer.Size = New System.Drawing.Size(225, 16)
        Me.enablePreviewLayer.TabIndex = 99
        Me.enablePreviewLayer.Text = "クリッピングマスクを有効（透過状態を解除）"
        Me.enablePreviewLayer.UseVisualStyleBackColor = True
        '
        'LabelSpeed
        '
        Me.LabelSpeed.AutoSize = True
        Me.LabelSpeed.Location = New System.Drawing.Point(6, 74)
        Me.LabelSpeed.Name = "LabelSpeed"
        Me.LabelSpeed.Size = New System.Drawing.Size(55, 12)
        Me.LabelSpeed.TabIndex = 25
        Me.LabelSpeed.Text = "アニメ速度"
        '
        'speedBar
        '
        Me.speedBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.speedBar.LargeChange = 1
        Me.speedBar.Location = New System.Drawing.Point(70, 72)
        Me.speedBar.Maximum = 8
        Me.speedBar.Minimum = 1
        Me.speedBar.Name = "speedBar"
        Me.speedBar.Size = New System.Drawing.Size(304, 45)
        Me.speedBar.TabIndex = 10
        Me.speedBar.Value = 1
        '
        'lblScale
        '
        Me.lblScale.Location = New System.Drawing.Point(11, 57)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(53, 12)
        Me.lblScale.TabIndex = 23
        Me.lblScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpeed
        '
        Me.lblSpeed.Location = New System.Drawing.Point(11, 90)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(53, 12)
        Me.lblSpeed.TabIndex = 26
        Me.lblSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'scaleBar
        '
        Me.scaleBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scaleBar.LargeChange = 1
        Me.scaleBar.Location = New System.Drawing.Point(70, 40)
        Me.scaleBar.Maximum = 6
        Me.scaleBar.Minimum = 1
        Me.scaleBar.Name = "scaleBar"
        Me.scaleBar.Size = New System.Drawing.Size(304, 45)
        Me.scaleBar.TabIndex = 7
        Me.scaleBar.Value = 1
        '
        'LabelScale
        '
        Me.LabelScale.AutoSize = True
        Me.LabelScale.Location = New System.Drawing.Point(6, 43)
        Me.LabelScale.Name = "LabelScale"
        Me.LabelScale.Size = New System.Drawing.Size(53, 12)
        Me.LabelScale.TabIndex = 22
        Me.LabelScale.Text = "表示倍率"
        '
        'previewPanel
        '
        Me.previewPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.previewPanel.Location = New System.Drawing.Point(2, 48)
        Me.previewPanel.Name = "previewPanel"
        Me.previewPanel.Size = New System.Drawing.Size(393, 208)
        Me.previewPanel.TabIndex = 17
        '
        'SplitContainer
        '
        Me.SplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.Location = New System.Drawing.Point(12, 12)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.TreeView)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlXmlInfo)
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlSetting)
        Me.SplitContainer.Panel2.Controls.Add(Me.previewPanel)
        Me.SplitContainer.Size = New System.Drawing.Size(602, 441)
        Me.SplitContainer.SplitterDistance = 194
        Me.SplitContainer.TabIndex = 23
        '
        'pnlXmlInfo
        '
        Me.pnlXmlInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlXmlInfo.Controls.Add(Me.lblFortmatComment)
        Me.pnlXmlInfo.Controls.Add(Me.lblFormatTitle)
        Me.pnlXmlInfo.Location = New System.Drawing.Point(2, 0)
        Me.pnlXmlInfo.Name = "pnlXmlInfo"
        Me.pnlXmlInfo.Size = New System.Drawing.Size(393, 48)
        Me.pnlXmlInfo.TabIndex = 27
        '
        'TreeImageList
        '
        Me.TreeImageList.ImageStream = CType(resources.GetObject("TreeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeImageList.Images.SetKeyName(0, "icon_file.png")
        Me.TreeImageList.Images.SetKeyName(1, "icon_folder.png")
        '
        'previewTimer
        '
        Me.previewTimer.Interval = 30
        '
        'SpriteForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(635, 465)
        Me.Controls.Add(Me.SplitContainer)
        Me.MinimumSize = New System.Drawing.Size(480, 300)
        Me.Name = "SpriteForm"
        Me.ShowInTaskbar = False
        Me.Text = "スプライトの設定"
        Me.pnlSetting.ResumeLayout(False)
        Me.pnlSetting.PerformLayout()
        CType(Me.numTrimRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTrimBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTrimLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTrimTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.speedBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scaleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.pnlXmlInfo.ResumeLayout(False)
        Me.pnlXmlInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblFormatTitle As Label
    Friend WithEvents TreeView As TreeView
    Friend WithEvents lblFortmatComment As Label
    Friend WithEvents pnlSetting As Panel
    Friend WithEvents lblScale As Label
    Friend WithEvents lblSpeed As Label
    Friend WithEvents scaleBar As TrackBar
    Friend WithEvents LabelSpeed As Label
    Friend WithEvents LabelScale As Label
    Friend WithEvents speedBar As TrackBar
    Friend WithEvents previewPanel As Panel
    Friend WithEvents SplitContainer As SplitContainer
    Friend WithEvents pnlXmlInfo As Panel
    Friend WithEvents TreeImageList As ImageList
    Friend WithEvents previewTimer As Timer
    Friend WithEvents enablePreviewLayer As CheckBox
    Friend WithEvents lblTrim As Label
    Friend WithEvents lblTrimBottom As Label
    Friend WithEvents numTrimBottom As NumericUpDown
    Friend WithEvents lblTrimSide As Label
    Friend WithEvents numTrimLeft As NumericUpDown
    Friend WithEvents lblTrimTop As Label
    Friend WithEvents numTrimTop As NumericUpDown
    Friend WithEvents btnTrim As Button
    Friend WithEvents lblTrimRight As Label
    Friend WithEvents numTrimRight As NumericUpDown
End Class
