<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutputAnimeForm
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
        Me.lblParameter = New System.Windows.Forms.Label()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.numFramerate = New System.Windows.Forms.NumericUpDown()
        Me.cmbCombine = New System.Windows.Forms.ComboBox()
        Me.chkDefaultSpeed = New System.Windows.Forms.CheckBox()
        Me.lblFramerate = New System.Windows.Forms.Label()
        Me.lblOptimization = New System.Windows.Forms.Label()
        Me.chkOptimization = New System.Windows.Forms.CheckBox()
        CType(Me.numFramerate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblParameter
        '
        Me.lblParameter.Location = New System.Drawing.Point(12, 31)
        Me.lblParameter.Name = "lblParameter"
        Me.lblParameter.Size = New System.Drawing.Size(70, 23)
        Me.lblParameter.TabIndex = 1
        Me.lblParameter.Text = "フレームレート"
        Me.lblParameter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(12, 9)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(110, 12)
        Me.lblCaption.TabIndex = 2
        Me.lblCaption.Text = "アニメGIFを作成します"
        '
        'txtFolder
        '
        Me.txtFolder.Enabled = False
        Me.txtFolder.Location = New System.Drawing.Point(87, 97)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(358, 19)
        Me.txtFolder.TabIndex = 3
        '
        'btnFolder
        '
        Me.btnFolder.Location = New System.Drawing.Point(12, 93)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(69, 23)
        Me.btnFolder.TabIndex = 4
        Me.btnFolder.Text = "保存先(...)"
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(370, 146)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'numFramerate
        '
        Me.numFramerate.Location = New System.Drawing.Point(87, 33)
        Me.numFramerate.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numFramerate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numFramerate.Name = "numFramerate"
        Me.numFramerate.Size = New System.Drawing.Size(59, 19)
        Me.numFramerate.TabIndex = 0
        Me.numFramerate.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbCombine
        '
        Me.cmbCombine.AutoCompleteCustomSource.AddRange(New String() {"水平方向", "垂直方向"})
        Me.cmbCombine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCombine.FormattingEnabled = True
        Me.cmbCombine.Items.AddRange(New Object() {"水平方向", "垂直方向"})
        Me.cmbCombine.Location = New System.Drawing.Point(87, 33)
        Me.cmbCombine.Name = "cmbCombine"
        Me.cmbCombine.Size = New System.Drawing.Size(121, 20)
        Me.cmbCombine.TabIndex = 6
        Me.cmbCombine.Visible = False
        '
        'chkDefaultSpeed
        '
        Me.chkDefaultSpeed.AutoSize = True
        Me.chkDefaultSpeed.Location = New System.Drawing.Point(214, 36)
        Me.chkDefaultSpeed.Name = "chkDefaultSpeed"
        Me.chkDefaultSpeed.Size = New System.Drawing.Size(121, 16)
        Me.chkDefaultSpeed.TabIndex = 7
        Me.chkDefaultSpeed.Text = "ウェイトを手入力する"
        Me.chkDefaultSpeed.UseVisualStyleBackColor = True
        '
        'lblFramerate
        '
        Me.lblFramerate.AutoSize = True
        Me.lblFramerate.Location = New System.Drawing.Point(88, 36)
        Me.lblFramerate.Name = "lblFramerate"
        Me.lblFramerate.Size = New System.Drawing.Size(102, 12)
        Me.lblFramerate.TabIndex = 8
        Me.lblFramerate.Text = "プレビューと同じ速度"
        '
        'lblOptimization
        '
        Me.lblOptimization.Location = New System.Drawing.Point(12, 60)
        Me.lblOptimization.Name = "lblOptimization"
        Me.lblOptimization.Size = New System.Drawing.Size(70, 23)
        Me.lblOptimization.TabIndex = 9
        Me.lblOptimization.Text = "最適化"
        Me.lblOptimization.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkOptimization
        '
        Me.chkOptimization.AutoSize = True
        Me.chkOptimization.Location = New System.Drawing.Point(87, 64)
        Me.chkOptimization.Name = "chkOptimization"
        Me.chkOptimization.Size = New System.Drawing.Size(365, 16)
        Me.chkOptimization.TabIndex = 10
        Me.chkOptimization.Text = "最適化する（透過GIFをTwitterに投稿する場合、チェックを外してください）"
        Me.chkOptimization.UseVisualStyleBackColor = True
        '
        'OutputAnimeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 181)
        Me.Controls.Add(Me.chkOptimization)
        Me.Controls.Add(Me.lblOptimization)
        Me.Controls.Add(Me.lblFramerate)
        Me.Controls.Add(Me.chkDefaultSpeed)
        Me.Controls.Add(Me.cmbCombine)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnFolder)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblParameter)
        Me.Controls.Add(Me.numFramerate)
        Me.Name = "OutputAnimeForm"
        Me.Text = "画像出力"
        CType(Me.numFramerate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblParameter As Label
    Friend WithEvents lblCaption As Label
    Friend WithEvents txtFolder As TextBox
    Friend WithEvents btnFolder As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents numFramerate As NumericUpDown
    Friend WithEvents cmbCombine As ComboBox
    Friend WithEvents chkDefaultSpeed As CheckBox
    Friend WithEvents lblFramerate As Label
    Friend WithEvents lblOptimization As Label
    Friend WithEvents chkOptimization As CheckBox
End Class
