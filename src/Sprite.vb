' Shows one animated sprite as a draggable control built from an AnimeSprite whose MagickImages
' are its frames. countAndDraw drives playback: each call first runs reload, which rebuilds the
' frames whenever the image file's write time changes, then counts down speedCount and lets draw
' put the next frame into output. The context menu, built in the constructor, changes scale and
' speed; both handlers end in fix, which rescales every frame and resizes the control. Dragging
' shows output as Image until the mouse is released. The output menu items open OutputAnimeForm
' and then write a GIF, a combined PNG or a trimmed PNG from cloned frames.
Imports System.Drawing.Drawing2D

Imports ImageMagick
Imports System.IO
<Serializable()> Partial Public Class Sprite


    ''' <summary>
    ''' Settings object handed out by getSettings and replaced by setSettings; it carries the save
    ''' path, the position and the pattern index.
    ''' </summary>
    Public sprite As SpriteSetting = New SpriteSetting
    ''' <summary>
    ''' Index of the next frame to draw; draw wraps it modulo MaxCount, and it is reset to 0 when
    ''' the frame count grows or the settings change.
    ''' </summary>
    Protected intCount As Integer = 0 'カウント
    ''' <summary>
    ''' Countdown of countAndDraw calls left before the next frame; it is refilled from
    ''' calcMaxSpeedCount(anime.Speed).
    ''' </summary>
    Private speedCount As Integer


    Protected img As System.Drawing.Bitmap
    ''' <summary>
    ''' Bitmap of the current frame; it is assigned to Image only during a drag.
    ''' </summary>
    Public output As System.Drawing.Bitmap

    ''' <summary>
    ''' Stays Nothing until the first reload, so that first reload always loads.
    ''' </summary>
    Private lastUpdated As Nullable(Of DateTime)

    Private anime As AnimeSprite
    'ドラッグ
    Private mousePoint As Point

    Public Sub New(ByRef anime As AnimeSprite)

        '' このメソッド呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.anime = anime
        ' Scaling happens before output is taken, so the first bitmap already has the current
        ' scale.
        Me.scaleSprite(anime.Scale)

        speedCount = Utilities.calcMaxSpeedCount(anime.Speed)

        output = anime.MagickImages(0).ToBitmap

        ' この呼び出しの後で初期化を追加します。
        Dim scaleMenuItem As New ToolStripMenuItem("表示倍率", Nothing, Nothing, "表示倍率")
        Me.SpriteMenu.Items.Insert(0, scaleMenuItem)
        ' The item at position i stands for scale i; Scale_Click relies on this and uses the
        ' 1-based position as the factor, so the third item "3倍" gives scaleSprite(3).
        For i = 1 To Common.SCALE_MAX
            Dim scalename As String
            If i = 1 Then
                scalename = "等倍"
            Else
                scalename = i & "倍"
            End If
            Dim scaleItem As New ToolStripMenuItem(scalename, Nothing,
             New EventHandler(AddressOf Scale_Click), scalename)
            ' The check mark mirrors anime.Scale; a value outside 1..SCALE_MAX leaves every item
            ' unchecked.
            If i = anime.Scale Then
                scaleItem.Checked = True
            End If
            scaleMenuItem.DropDownItems.Add(scaleItem)
        Next
        Dim speedContextMenuItem As New ToolStripMenuItem("動作速度", Nothing, Nothing, "動作速度")
        Me.SpriteMenu.Items.Insert(1, speedContextMenuItem)
        For i = 1 To Common.SPEED_MAX
            Dim speedItem As New ToolStripMenuItem("速度" & i, Nothing,
             New EventHandler(AddressOf Speed_Click), "速度" & i)
            If i = anime.Speed Then
                speedItem.Checked = True
            End If
            speedContextMenuItem.DropDownItems.Add(speedItem)
        Next
    End Sub

    Private Sub Speed_Click(source As Object, args As EventArgs)
        Dim rButton As ToolStripMenuItem = TryCast(source, ToolStripMenuItem)
        ' The key "動作速度" is the item name given when the speed menu was inserted.
        Dim itemCollection As ToolStripItemCollection = (TryCast(Me.SpriteMenu.Items("動作速度"), ToolStripMenuItem)).DropDownItems

        ' Every item is visited so that only the clicked one stays checked; its 1-based position
        ' is taken as the speed.
        For i As Integer = 1 To itemCollection.Count
            Dim item As ToolStripMenuItem = itemCollection(i - 1)
            If item.Equals(rButton) Then
                item.Checked = True
                Me.speedSprite(i)
                ' fix rescales all frames again and resets the control size.
                Me.fix()
            Else
                item.Checked = False
            End If
        Next i
    End Sub

    Friend Sub trimSprite(ByVal trim As TrimSetting)
        anime.Trim = trim
    End Sub

    Public Sub speedSprite(ByVal speed As Integer)
        anime.Speed = speed
    End Sub

    Private Sub Scale_Click(source As Object, args As EventArgs)
        Dim rButton As ToolStripMenuItem = TryCast(source, ToolStripMenuItem)
        Dim itemCollection As ToolStripItemCollection = (TryCast(Me.SpriteMenu.Items("表示倍率"), ToolStripMenuItem)).DropDownItems

        For i As Integer = 1 To itemCollection.Count
            Dim item As ToolStripMenuItem = itemCollection(i - 1)
            If item.Equals(rButton) Then
                item.Checked = True
                ' The item's position is the factor, so the second item "2倍" gives scaleSprite(2).
                Me.scaleSprite(i)
                Me.fix()
            Else
                item.Checked = False
            End If
        Next i
    End Sub

    Public Sub scaleSprite(scale As Integer)
        'メニュー更新
        anime.Scale = scale 'セーブなどに使われる
        For Each img As MagickImage In anime.MagickImages
            ' The target size comes from anime.Width and anime.Height times the factor, not from
            ' the image's current size; for a 32x48 frame at scale 2 it is 64x96.
            img.Scale(CUInt(anime.Width * scale), CUInt(anime.Height * scale))
        Next
        ' The control size is the same product, so a frame fills the control exactly.
        Me.Width = anime.Width * scale
        Me.Height = anime.Height * scale
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' 
    'Tips:
    'とりあえず最初に引っ張った時にGIF化する仕様
    'あとでSpriteフォルダにCacheをつくる
    Public Function init(ByVal strImgPath As String, ByVal point As Point) As Boolean
        ' Double buffering plus a transparent back colour let the sprite draw over whatever lies
        ' behind it.
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

        'メニュー初期化
        anime.Filepath = strImgPath
        Me.AllowDrop = True

        'マウス位置に移動
        Me.Left = point.X - (Me.Width / 2)
        Me.Top = point.Y - (Me.Height / 2)

        'シートとして読み込み
        sprite.intCurPattern = -1

        ' The item at index Scale-1 is checked, so Scale must lie between 1 and SCALE_MAX or the
        ' index lookup throws.
        DirectCast((TryCast(Me.SpriteMenu.Items("表示倍率"), ToolStripMenuItem)).DropDownItems(anime.Scale - 1), ToolStripMenuItem).Checked = True
        Return True
    End Function

    Friend Sub setCenter(ByVal cursor As Point)
        Me.Location = New Point(cursor.X - (Me.Width / 2), cursor.Y - (Me.Height / 2))
    End Sub

    Public Sub reload()
        Try
            ' Any exception here or in needLoad falls into the empty outer Catch, and reload then
            ' does nothing.
            Dim regainLastUpdated As DateTime = System.IO.File.GetLastWriteTime(anime.Filepath)

            If needLoad(regainLastUpdated) Then
                ' The time is stored before loading, so a failed load is not tried again until the
                ' file changes again.
                lastUpdated = regainLastUpdated

                Try
                    anime.setBitmap(anime.Filepath)
                    ' The count is taken before generate; the index resets only when the count
                    ' grows, and when it shrinks the modulo in draw wraps it.
                    Dim oldMaxCount As Integer = anime.MaxCount
                    'バックアップもある
                    anime.generate(True)
                    If oldMaxCount < anime.MaxCount Then
                        intCount = 0
                    End If
                    fix()
                    draw()

                Catch ex As Exception
                    ' A load failure is only written to the console, and the old frames stay.
                    Console.Write(ex.Message)
                    Return
                End Try
            End If
        Catch

        End Try

    End Sub
    Private Function needLoad(ByVal regainLastUpdated As DateTime) As Boolean
        ' Comparing with a Nothing lastUpdated yields Nothing rather than True, so the next line
        ' forces True for that case.
        Dim isChanged = lastUpdated <> regainLastUpdated
        isChanged = If(lastUpdated Is Nothing, True, isChanged)

        Return isChanged
    End Function

    ''' <summary>
    ''' Reapplies the current scale to every frame and to the control size; speedSprite only stores
    ''' the same speed again.
    ''' </summary>
    Public Sub fix()
        Me.scaleSprite(anime.Scale)
        Me.speedSprite(anime.Speed)

    End Sub

    ''' <summary>
    ''' With calcMaxSpeedCount returning n, speedCount runs n-1, …, 0, -1, so a frame is drawn on
    ''' every (n+1)th call.
    ''' </summary>
    Public Sub countAndDraw()
        reload()
        speedCount -= 1
        If speedCount < 0 Then
            draw()
            speedCount = Utilities.calcMaxSpeedCount(anime.Speed)
        End If
    End Sub


    Public Overridable Sub draw()
        ' With no frames, nothing is drawn and intCount is left as it is.
        If anime.MaxCount = 0 Then
            'スプライトの合計数が0
            Return
        End If
        ' The wrap keeps the index inside the frame list even after a reload made it shorter.
        intCount = intCount Mod anime.MaxCount

        ' The frame shown before is let go, unless a drag still shows it as the Image.
        If output IsNot Me.Image Then output.Dispose()
        ' Each draw converts the frame to a new Bitmap.
        output = anime.MagickImages(intCount).ToBitmap()

        ' After this step the index can equal MaxCount; the next draw wraps it to 0.
        intCount += 1
    End Sub

    'ImageLoadからもってきた
    ''' <summary>
    ''' 画像ファイルを読み込んで表示用のImageオブジェクトを作る
    ''' </summary>
    ''' <param name="filename">読み込む画像ファイルのパス</param>
    ''' <returns>画像オブジェクト（失敗した場合はNothingが返る）</returns>
    Public Shared Function CreateImage(ByVal filename As String) As System.Drawing.Image
        ' Any exception from reading the file passes to the caller.
        Return New MagickImage(filename).ToBitmap
    End Function


    Private Sub Sprite_MouseDown(ByVal sender As Object,
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

        'クリックされたときにドラッグの始点を記憶する
        Me.BringToFront()
        Form1.down()
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            ' Stores the grab point inside the control, so that during a move the same spot stays
            ' under the cursor.
            mousePoint = New Point(e.X, e.Y)
        End If
    End Sub


    Private Sub Sprite_MouseMove(ByVal sender As Object,
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        'マウスのボタンが押されている時だけ処理を行う
        If (e.Button And MouseButtons.Left) <> MouseButtons.Left Then
            Exit Sub
        End If

        ' With Shift held, the new position goes through Utilities.grid with GRIDX and GRIDY.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            'スナップ有り
            Me.Left = Utilities.grid(Me.Left + e.X - mousePoint.X, Common.GRIDX)
            Me.Top = Utilities.grid(Me.Top + e.Y - mousePoint.Y, Common.GRIDY)
        Else
            'マウスが動いた時にコントロールを移動させる
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If

        ' While Image holds output, draw keeps that bitmap from being disposed.
        Me.Image = output
        Form1.first(Me)
    End Sub

    Private Sub Sprite_Hover(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseHover
    End Sub
    Private Sub Sprite_MouseUp(ByVal sender As Object,
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp

        Form1.redraw()

        ' Once Image is cleared, the next draw can dispose the frame shown during the drag.
        Me.Image = Nothing
        Form1.hover()
    End Sub


    Public Sub Settings() Handles itemSettings.Click, MyBase.DoubleClick
        Dim editAnime As AnimeSprite = SpriteForm.ShowSettings(anime, Form1.TopMost, False, Nothing)

        ' A Nothing result leaves the sprite unchanged.
        If editAnime IsNot Nothing Then
            'mainの選別以降はアクセス可能になった模様
            anime = editAnime
            speedCount = Utilities.calcMaxSpeedCount(anime.Speed)

            intCount = 0
            fix()
            draw()
        End If
    End Sub
    Protected Sub Remove() Handles itemRemove.Click
        Dim rtn As Long

        rtn = MsgBox("本当に削除しますか？", vbYesNo, "スプライトの削除")
        If rtn = vbYes Then
            ' The control is hidden first and then handed to Form1.removeSprite.
            Me.Visible = False
            Form1.removeSprite(Me)
        End If
    End Sub

    Private Sub MenuOutputGIF() Handles itemOutputGIF.Click
        Dim frm2 As New OutputAnimeForm
        frm2.setMode("AnimeGIF")
        '既定値
        frm2.numFramerate.Value = Utilities.calcMaxSpeedCount(anime.Speed) * 3


        '表示
        frm2.ShowDialog(Me.Parent)
        'フォームの表示　中央:画面中央

        If frm2.result = DialogResult.None Then
            frm2.Dispose()
            Return
        End If
        Try
            ' Path and rate are read into locals before Dispose.
            Dim framerate = frm2.framerate
            Dim filepath = frm2.folderPath
            frm2.Dispose()

            Me.OutputGIF(filepath, framerate, frm2.enableOcptimization)
        Catch ex As Exception
            MsgBox("【ERROR!!】出力に失敗しました")
            Return
        End Try

        ' The message uses anime.Filename, the same name the file was written under.
        MsgBox(anime.Filename & ".gifを出力しました。")
    End Sub

    Private Sub MenuOutputHorizonalCombine() Handles Horizonal.Click
        Dim frm2 As New OutputAnimeForm
        frm2.setMode("CombinedPNG")
        ' Index 0 is fixed and locked to match mode 0, the horizontal layout in OutputPNG.
        frm2.cmbCombine.SelectedIndex = 0
        frm2.cmbCombine.Enabled = False
        frm2.ShowDialog(Me.Parent)
        'フォームの表示　中央:画面中央

        If frm2.result = DialogResult.None Then
            frm2.Dispose()
            Return
        End If
        Try

            Dim filepath = frm2.folderPath
            frm2.Dispose()

            Me.OutputPNG(filepath, 0)
        Catch ex As Exception
            MsgBox("【ERROR!!】出力に失敗しました")
            Return
        End Try

        MsgBox(anime.Filename & ".pngを出力しました。")
    End Sub

    Private Sub MenuOutputVerticalCombine() Handles Vertical.Click
        Dim frm2 As New OutputAnimeForm
        frm2.setMode("CombinedPNG")
        ' Index 1 is fixed and locked to match mode 1, the vertical layout in OutputPNG.
        frm2.cmbCombine.SelectedIndex = 1
        frm2.cmbCombine.Enabled = False
        frm2.ShowDialog(Me.Parent)
        'フォームの表示　中央:画面中央

        If frm2.result = DialogResult.None Then
            frm2.Dispose()
            Return
        End If
        Try

            Dim filepath = frm2.folderPath
            frm2.Dispose()

            Me.OutputPNG(filepath, 1)
        Catch ex As Exception
            MsgBox("【ERROR!!】出力に失敗しました")
            Return
        End Try

        MsgBox(anime.Filename & ".pngを出力しました。")
    End Sub

    Private Sub MenuOutputTrimed() Handles itemOutputTrimed.Click
        Dim frm2 As New OutputAnimeForm
        frm2.setMode("TrimedPNG")
        ' The combo is locked at 1, but OutputTrim takes no layout argument.
        frm2.cmbCombine.SelectedIndex = 1
        frm2.cmbCombine.Enabled = False
        frm2.ShowDialog(Me.Parent)
        'フォームの表示　中央:画面中央

        If frm2.result = DialogResult.None Then
            frm2.Dispose()
            Return
        End If
        Try

            Dim filepath = frm2.folderPath
            frm2.Dispose()

            Me.OutputTrim(filepath)
        Catch ex As Exception
            MsgBox("【ERROR!!】出力に失敗しました")
            Return
        End Try

        MsgBox(anime.Filename & ".pngを出力しました。")
    End Sub
    Public Sub OutputGIF(ByVal saveTo As String, ByVal framerate As Integer, ByVal ocptimization As Boolean)
        Dim chartGifMagickCollection As MagickImageCollection

        ' The default is (calcMaxSpeedCount + 1) × Common.INTERVAL / 10; the +1 matches the n+1
        ' calls per frame in countAndDraw, and AnimationDelay counts hundredths of a second.
        If framerate < 1 Then
            'デフォルト
            framerate = (Utilities.calcMaxSpeedCount(anime.Speed) + 1) * Common.INTERVAL / 10
        End If

        ' The frames are cloned, so delay and disposal settings never touch the frames on screen.
        chartGifMagickCollection = getOutputMagickCollection(anime.MagickImages)
        Using chartGifMagickCollection
            For Each currentMagick In chartGifMagickCollection
                currentMagick.AnimationDelay = framerate
                If Not ocptimization Then
                    ' Background disposal clears each frame before the next one; Previous restores
                    ' the prior frame, which lets Optimize keep only the regions that change.
                    currentMagick.GifDisposeMethod = GifDisposeMethod.Background
                Else
                    currentMagick.GifDisposeMethod = GifDisposeMethod.Previous
                End If

            Next
            If ocptimization Then
                chartGifMagickCollection.Optimize()
            End If
            Dim outputpath As String = Path.Combine(saveTo, anime.Filename & ".gif")
            chartGifMagickCollection.Write(outputpath)
        End Using
    End Sub

    Public Sub OutputPNG(ByVal saveTo As String, ByVal mode As Integer)
        Dim outputpath As String = Path.Combine(saveTo, anime.Filename & ".png")

        ' A mode other than 0 or 1 writes nothing.
        If mode = 0 Then
            '横並び
            Using chartGifMagickCollection As MagickImageCollection = getOutputMagickCollection(anime.MagickImages), joined = chartGifMagickCollection.AppendHorizontally()
                joined.Write(outputpath)
            End Using
        ElseIf mode = 1 Then
            '縦並び
            Using chartGifMagickCollection As MagickImageCollection = getOutputMagickCollection(anime.MagickImages), joined = chartGifMagickCollection.AppendVertically()
                joined.Write(outputpath)
            End Using
        End If

    End Sub

    Public Sub OutputTrim(ByVal saveTo As String)

        Dim outputpath As String = Path.Combine(saveTo, anime.Filename & ".png")

        Dim bitmaps(,) As System.Drawing.Bitmap
        ' Trimming cuts from the source sheet at the original frame size, not from the scaled
        ' frames.
        Using sheet As MagickImage = anime.SourceImage.ToMagickImage
            bitmaps = ImageLogic.getSprites(sheet, anime.OriginalFrameWidth, anime.OriginalFrameHeight, anime.Trim)
        End Using
        ' The sheet is FrameWidth×SplitX by FrameHeight×SplitY; with 4×2 cuts of 32x48 it is
        ' 128x96.
        Dim bitmapall As New Bitmap(anime.FrameWidth * anime.Format.Settings.SplitX, anime.FrameHeight * anime.Format.Settings.SplitY)
        Dim g As Graphics = Graphics.FromImage(bitmapall)
        For j As Integer = 0 To anime.Format.Settings.SplitX - 1
            For i As Integer = 0 To anime.Format.Settings.SplitY - 1
                ' bitmaps is indexed (column, row), and each cut is stretched to
                ' FrameWidth×FrameHeight; cut (2,1) lands at (64,48).
                g.DrawImage(bitmaps(j, i), j * anime.FrameWidth, i * anime.FrameHeight, anime.FrameWidth, anime.FrameHeight)
            Next
        Next
        g.Dispose()
        For Each cut As Bitmap In bitmaps
            cut.Dispose()
        Next
        ' Once the sheet has been converted to a MagickImage, the Bitmap is disposed and the
        ' MagickImage is written.
        Using allBitmap As MagickImage = bitmapall.ToMagickImage
            bitmapall.Dispose()
            allBitmap.Write(outputpath)
        End Using

    End Sub

    Public Function getOutputMagickCollection(ByVal magickimages As List(Of MagickImage)) As MagickImageCollection
        ' The caller owns the returned collection; every caller here disposes it through Using.
        Dim chartGifMagickCollection As New MagickImageCollection
        'データを追加
        For Each currentMagick In magickimages
            Dim newMagickData As MagickImage = currentMagick.Clone
            ' A transparent background lets the append fill and GIF background disposal show as
            ' clear.
            newMagickData.BackgroundColor = MagickColor.FromRgba(0, 0, 0, 0)
            chartGifMagickCollection.Add(newMagickData)
        Next
        Return chartGifMagickCollection
    End Function


    Public Function getSettings() As SpriteSetting
        ' Path and position are refreshed, and the same object is returned, not a copy.
        sprite.strSavePath = anime.Filepath
        sprite.intLeft = Me.Left
        sprite.intTop = Me.Top
        Return sprite
    End Function


    Public Sub setSettings(ByVal settings As SpriteSetting)
        ' Only the path and position are applied; the frames are rebuilt only when reload later
        ' sees a new write time.
        sprite = settings
        Me.anime.Filepath = sprite.strSavePath
        Me.Top = sprite.intTop
        Me.Left = sprite.intLeft
    End Sub

    ''' <summary>
    ''' Draws control c onto this control's background at c's offset from this control: c at
    ''' (120,80) with this control at (100,50) lands at (20,30).
    ''' </summary>
    Private Sub DrawBackControl(ByVal c As Control)
        Dim bgbmp As Bitmap
        If Me.BackgroundImage Is Nothing Then
            'もし背景画像が設定されていない時は、新規作成する
            bgbmp = New Bitmap(Me.Width, Me.Height)
        Else
            '背景画像が設定されているときはそれを取得する
            bgbmp = New Bitmap(Me.BackgroundImage)
        End If
        Dim g As Graphics = Graphics.FromImage(bgbmp)

        'PictureBox1をBitmapに描画する
        Using p As New Bitmap(c.Width, c.Height)
            c.DrawToBitmap(p, New Rectangle(0, 0, c.Width, c.Height))
            'Bitmapを背景画像の合った位置に描画する
            Dim x As Integer = c.Left - Me.Left
            Dim y As Integer = c.Top - Me.Top
            g.DrawImage(p, x, y, c.Width, c.Height)

            g.Dispose()

            '結果を背景画像とする
            Me.BackgroundImage = bgbmp
        End Using
    End Sub

End Class
