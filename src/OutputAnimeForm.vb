''' <summary>
''' Options dialog for exporting frames as an animated GIF, a joined PNG of all frames, or the
''' trimmed source images as PNG. The caller calls setMode with "AnimeGIF", "CombinedPNG" or
''' "TrimedPNG" before showing the form, which picks the visible controls and captions. Clicking OK
''' copies the folder and the settings for that mode into the public fields, sets result to 1 and
''' closes. If the form closes any other way, result stays 0 and the other fields are not filled in.
''' </summary>
Public Class OutputAnimeForm

    ''' <summary>
    ''' Stays 0 unless btnOK was clicked.
    ''' </summary>
    Public result As Integer = 0
    Public folderPath As String
    Public combineMode As Integer
    Public framerate As Integer
    Public enableOcptimization As Boolean

    Private mode As String

    '//フォームの初期化
    Private Sub OutputAnimeForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        txtFolder.Text = OUTPUT_PATH
    End Sub

    ''' <summary>
    ''' Any other mode string is still stored, but no controls change and OK_Click then saves only
    ''' the folder.
    ''' </summary>
    Public Sub setMode(mode As String)
        Me.mode = mode

        If (Me.mode = "AnimeGIF") Then
            '------------------
            'アニメGIFの場合
            '------------------
            lblOptimization.Visible = True
            chkOptimization.Visible = True
            cmbCombine.Visible = False
            numFramerate.Visible = True
            lblFramerate.Visible = True
            chkDefaultSpeed.Visible = True

            lblCaption.Text = "アニメGIFを出力します。"
            lblParameter.Text = "ウェイト(ms)"
            numFramerate.Value = GIF_FRAMERATE

            ' Called directly because CheckedChanged only fires when the state changes, so this
            ' syncs framerate and the framerate controls with the current check state.
            chkDefaultSpeed_CheckedChanged()

        ElseIf (Me.mode = "CombinedPNG") Then
            '------------------
            'コマ割画像の場合
            '------------------
            lblOptimization.Visible = False
            chkOptimization.Visible = False
            cmbCombine.Visible = True
            numFramerate.Visible = False
            lblFramerate.Visible = False
            chkDefaultSpeed.Visible = False

            lblCaption.Text = "各コマの連結画像をPNG形式で出力します"
            lblParameter.Text = "連結方向"

            With cmbCombine
                .Items.Clear()
                .Items.Add("水平方向")
                .Items.Add("垂直方向")
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' The index is stored as combineMode on OK, so 0 means horizontal and 1 means
                ' vertical.
                .SelectedIndex = 0
            End With
        ElseIf (Me.mode = "TrimedPNG") Then
            '------------------
            'トリミング後の元画像の場合
            '------------------
            lblOptimization.Visible = False
            chkOptimization.Visible = False
            cmbCombine.Visible = False
            numFramerate.Visible = False
            lblFramerate.Visible = False
            chkDefaultSpeed.Visible = False

            lblCaption.Text = "トリミング後の元画像をPNG形式で出力します"
            lblParameter.Text = ""
        End If
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        result = 1
        folderPath = txtFolder.Text

        If (Me.mode = "AnimeGIF") Then
            enableOcptimization = chkOptimization.Checked

            ' An unchecked box stores -1; a checked box stores the numeric value, labelled as a
            ' wait in milliseconds.
            If (chkDefaultSpeed.Checked = False) Then
                framerate = -1
            Else
                framerate = numFramerate.Value
            End If
        ElseIf (Me.mode = "CombinedPNG") Then
            combineMode = cmbCombine.SelectedIndex
        End If

        Close()
    End Sub

    Private Sub Folder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click
        Dim fbd As New FolderBrowserDialog

        fbd.Description = "保存先フォルダを指定してください。"
        fbd.RootFolder = Environment.SpecialFolder.Desktop
        ' Browsing starts at the typed path, and cancelling leaves the text box unchanged.
        fbd.SelectedPath = txtFolder.Text
        fbd.ShowNewFolderButton = True

        If (fbd.ShowDialog(Me) = DialogResult.OK) Then
            txtFolder.Text = fbd.SelectedPath
        End If
    End Sub

    Private Sub chkDefaultSpeed_CheckedChanged() Handles chkDefaultSpeed.CheckedChanged
        If (chkDefaultSpeed.Checked = False) Then
            numFramerate.Visible = False
            lblFramerate.Visible = True
        Else
            ' OK_Click overwrites this with numFramerate.Value whenever the box is checked.
            framerate = GIF_FRAMERATE
            numFramerate.Visible = True
            lblFramerate.Visible = False
        End If
    End Sub
End Class
