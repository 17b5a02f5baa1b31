''' <summary>
''' Edits one sprite's settings through a modal dialog. ShowSettings fills the boxes from the given
''' SpriteSetting, keeps it in the settings field and blocks on ShowDialog. OK validates the inputs
''' and writes them back into that field, Cancel closes without writing, and the field is returned
''' either way. The speed and zoom boxes are also range-checked as each loses focus. For sprite type
''' 0 the form becomes an auto-tile editor that hides the animation, method and wait controls and
''' offers four tile patterns.
''' </summary>
Public Class Setting
    Dim settings As SpriteSetting

    Private Sub Setting_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' 設定情報をセットする
    ''' </summary>
    ''' <param name="sprite">設定対象のスプライト</param>
    Public Shared Function ShowSettings(ByVal sprite As SpriteSetting) As SpriteSetting
        Dim dlg As Setting = New Setting()
        dlg.settings = sprite

        dlg.txtH.Text = sprite.intSprH
        dlg.txtW.Text = sprite.intSprW
        dlg.txtCol.Text = sprite.intColumn
        dlg.txtSpeed.Text = sprite.intInterval
        dlg.txtZoom.Text = sprite.intZoom

        ' Only type 0 changes the layout; any other type keeps the designer's controls and pattern
        ' list.
        If (sprite.intSpriteType = 0) Then
            dlg.Text = "オートタイルの設定"

            dlg.lblAnime.Visible = False
            dlg.cmbAnime.Visible = False
            dlg.lblHow.Visible = False
            dlg.cmbHow.Visible = False
            dlg.lblTaiki.Visible = False
            dlg.cmbTaiki.Visible = False

            dlg.lblPattern.Text = "タイル"
            dlg.cmbPattern.Items.Clear()
            dlg.cmbPattern.Items.Add("元画像")
            dlg.cmbPattern.Items.Add("四角")
            dlg.cmbPattern.Items.Add("十字")
            dlg.cmbPattern.Items.Add("リング")
        End If

        ' Each stored value is used directly as a list index, so it must be -1 or within that
        ' combo's items, or the assignment throws.
        dlg.cmbPattern.SelectedIndex = sprite.intPatternMode
        dlg.cmbAnime.SelectedIndex = sprite.intAnime
        dlg.cmbHow.SelectedIndex = sprite.intHow
        ' Wait values above 1 share the third entry. For example, a stored 5 shows index 2, and OK
        ' turns index 2 back into 3 or 5 depending on the pattern mode.
        If sprite.intTaiki <= 1 Then
            dlg.cmbTaiki.SelectedIndex = sprite.intTaiki
        Else
            dlg.cmbTaiki.SelectedIndex = 2
        End If



        dlg.ShowDialog()
        Dim retSet As SpriteSetting = dlg.settings
        ' The form is disposed only after its settings field has been read.
        dlg.Dispose()
        Return retSet
    End Function


    Private Sub btnNG_Click(sender As Object, e As EventArgs) Handles btnNG.Click
        Me.Close()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Each text is converted to the Integer it is stored as, so 0.3 counts as 0. Empty or
        ' non-numeric text throws, so every failure reaches the catch and the dialog stays open.
        Try
            'データ妥当性チェック
            If 0 >= CInt(txtH.Text) Or 0 >= CInt(txtW.Text) Or 0 >= CInt(txtCol.Text) Or 0 >= CInt(txtSpeed.Text) Or 0 >= CInt(txtZoom.Text) Then
                Throw New Exception
            End If

            settings.intSprH = txtH.Text
            settings.intSprW = txtW.Text
            settings.intColumn = txtCol.Text
            settings.intPatternMode = cmbPattern.SelectedIndex
            settings.intAnime = cmbAnime.SelectedIndex
            settings.intHow = cmbHow.SelectedIndex
            If (cmbTaiki.SelectedIndex <= 1) Then
                settings.intTaiki = cmbTaiki.SelectedIndex
            Else
                ' Index 2 with a pattern mode other than 0 or 1 leaves intTaiki as it was loaded.
                If settings.intPatternMode = 0 Then
                    settings.intTaiki = 3
                Else
                    If settings.intPatternMode = 1 Then
                        settings.intTaiki = 5
                    End If

                End If
            End If
            settings.intInterval = txtSpeed.Text
            settings.intZoom = txtZoom.Text
            Me.Close()
        Catch ex As Exception
            MsgBox("入力値が不正です")
        End Try


    End Sub

    ''' <summary>
    ''' An empty box is left empty here and is rejected by OK.
    ''' </summary>
    Private Sub txtSpeed_Leave(sender As Object, e As EventArgs) Handles txtSpeed.Leave
        checkNum(txtSpeed, 1, 9999)
    End Sub

    Private Sub checkNum(ByVal txtBox As TextBox, ByVal min As Integer, ByVal max As Integer)
        Dim num As Integer
        If "" = txtBox.Text Then
            Exit Sub
        End If
        Try
            ' Converting the text rounds a decimal, so typing 3.7 in the zoom box passes the range
            ' check and is rewritten as 4.
            num = txtBox.Text
            If min > num Or max < num Then
                Throw New Exception
            End If
            txtBox.Text = num
        Catch ex As Exception
            ' Clearing the box and returning focus keeps the user on it. For zoom, entering 9
            ' shows the message with the range 1～8.
            txtBox.Text = ""
            txtBox.Focus()
            MsgBox(min & "～" & max & "の整数を入力してください")
        End Try

    End Sub

    Private Sub txtZoom_Leave(sender As Object, e As EventArgs) Handles txtZoom.Leave
        checkNum(txtZoom, 1, 8)
    End Sub


End Class
