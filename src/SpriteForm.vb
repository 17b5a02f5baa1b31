' A modal settings dialog for an AnimeSprite. ShowSettings either applies an XML format straight
' away and returns without a window, or builds the form, fills the format tree from the フォーマット
' folder and shows it. Choosing a tree node loads that format into a fresh sprite made from the
' same file, carries over the trim, scale and speed being edited, and starts a timer that cycles
' through the scaled frames. The controls write into the working sprite, but only OK stores it in
' ResultSprite, which ShowSettings returns once the dialog closes, so Cancel or closing the window
' returns Nothing.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class SpriteForm
    Public Shared Function ShowSettings(anime As AnimeSprite, mustTop As Boolean, avilableAutoformat As Boolean, format As XmlFormat) As AnimeSprite
        ' When autoformat is allowed, a format passed in takes priority over searching. Either
        ' path returns a new sprite without ever showing the form.
        If avilableAutoformat Then
            If format IsNot Nothing Then
                Dim sp As New AnimeSprite(anime.Filepath)
                sp.attendFormat(format)
                ShowSettings = sp
                Exit Function
            End If
            Try
                Dim af As New AutoFormat()
                ' The name found for the sprite's file is resolved under the same フォーマット root that
                ' SearchFiles uses, so the stored path can match a tree node's Name later.
                Dim path As String = Directory.GetCurrentDirectory() + "\フォーマット\" + af.find(anime.Filepath)
                If path <> "" Then
                    Dim fmt As XmlFormat = Nothing
                    fmt = XmlModule.getFormat(path)
                    Try
                        fmt = XmlModule.getFormat(path)
                    Catch ex1 As SystemException
                        Console.Write(ex1.StackTrace)
                    Catch ex As Exception
                        Console.Write(ex.StackTrace)
                        Dim e As New SystemException("ERR_XMLERROR", path)
                    End Try
                    Dim sp As New AnimeSprite(anime.Filepath)
                    sp.attendFormat(fmt)
                    ' The path is kept so that opening the dialog again for this sprite can find
                    ' and select its node through Nodes.Find.
                    sp.Format.XMLfilepath = path
                    ShowSettings = sp
                    Exit Function
                End If
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        End If
        Dim form As New SpriteForm()
        ' A sprite with no frames yet opens with its editing controls disabled, and AfterSelect
        ' enables them once a format loads.
        form.isInitializing = anime.MagickImages.Count = 0
        form.argAnime = anime
        form.TopMost = mustTop
        form.speedBar.Maximum = Common.SPEED_MAX
        form.scaleBar.Maximum = Common.SCALE_MAX
        form.previewTimer.Interval = Common.INTERVAL
        form.previewPanel.AutoScroll = True
        form.pnlXmlInfo.AutoScroll = True
        form.TreeView.ImageList = form.TreeImageList
        SearchFiles(form.TreeView)
        ' Mono raises AfterSelect as soon as SelectedNode is set below, and AfterSelect draws into
        ' picPreview.
        form.picPreview = New PictureBox()
        Dim isVisibleLayerCheck As Boolean = False
        If form.isInitializing Then
            form.btnTrim.Enabled = False
            form.speedBar.Enabled = False
            form.scaleBar.Enabled = False
            form.btnOk.Enabled = False
            form.enablePreviewLayer.Enabled = False

            form.sprite = New AnimeSprite(anime.Filepath)
        Else
            ' The dialog edits a copy, so that Cancel leaves the caller's sprite as it was.
            form.sprite = anime.copy()
            ' argAnime is pointed at the copy, so AfterSelect reapplies the copy's trim, scale and
            ' speed to each newly chosen format.
            form.argAnime = form.sprite
            form.scaleBar.Value = anime.Scale
            form.speedBar.Value = anime.Speed
            If form.sprite.disableTrims = 1 Then
                form.btnTrim.Enabled = False
                form.speedBar.Enabled = False
            End If
            isVisibleLayerCheck = anime.enablePreviewLayer
            ' Find with True searches the whole tree by node key, which addFormats sets to the
            ' full file path. Setting SelectedNode raises AfterSelect, which loads that format,
            ' and if several nodes match, the last one stays selected.
            Dim items As TreeNode() = form.TreeView.Nodes.Find(anime.Format.XMLfilepath, True)
            For i As Integer = 0 To items.Length - 1
                form.TreeView.SelectedNode = items(i)
                form.expandParents(items(i).Parent)
            Next

        End If
        form.TreeView.Nodes(0).Expand()
        form.expandFolders(form.TreeView.Nodes(0))


        ' The trim fields start out empty, and AfterSelect later fills them from the loaded
        ' sprite.
        form.changeTrim(New TrimSetting())
        ' The current bar values are passed through the clamping setters so that the labels and
        ' the sprite agree with the bars.
        form.changeScale(form.scaleBar.Value)
        form.changeSpeed(form.speedBar.Value)
        form.picPreview.Name = "picPreview"
        form.picPreview.SizeMode = PictureBoxSizeMode.AutoSize

        form.picPreview.Location = form.getCenter(form.sprite.SourceImage, form.previewPanel)
        ' Under Mono, AfterSelect has already shown the selected format's first frame; it is let go.
        If form.picPreview.Image IsNot Nothing Then form.picPreview.Image.Dispose()
        ' The whole source sheet is shown first, and PreviewTimer_Tick never disposes it because
        ' the sprite owns it.
        form.picPreview.Image = form.sprite.SourceImage
        form.previewPanel.Controls.Add(form.picPreview)

        ' The layer option appears only for .psd sources.
        form.enablePreviewLayer.Visible = form.sprite.Extention.Equals(".psd")
        If form.sprite.Extention.Equals(".psd") Then
            form.enablePreviewLayer.Checked = isVisibleLayerCheck
        End If

        ' ShowDialog blocks until OK or Cancel closes the form, and ResultSprite is still readable
        ' after Dispose.
        form.ShowDialog()

        form.Dispose()
        ShowSettings = form.ResultSprite
    End Function
    ''' <summary>
    ''' Fills the tree with the フォーマット folder: a node per subfolder (image 1) and per XML file
    ''' (image 0), whose Name is the file's path written as the autoformat path writes it.
    ''' </summary>
    Shared Sub SearchFiles(tree As TreeView)
        tree.Nodes.Clear()
        addFormats(tree.Nodes.Add("", "フォーマット", 1, 1), Directory.GetCurrentDirectory() + "\フォーマット\")
    End Sub
    ''' <summary>
    ''' Subfolders are added first, recursively and sorted by name, and then the folder's XML files.
    ''' Folder nodes get an empty key, so Nodes.Find never returns them.
    ''' </summary>
    Private Shared Sub addFormats(node As TreeNode, folder As String)
        Dim info As New DirectoryInfo(folder)
        For Each subfolder In info.GetDirectories().OrderBy(Function(d) d.Name)
            addFormats(node.Nodes.Add("", subfolder.Name, 1, 1), folder + subfolder.Name + "\")
        Next
        For Each file In info.GetFiles("*.xml").OrderBy(Function(f) f.Name)
            node.Nodes.Add(folder + file.Name, file.Name, 0, 0)
        Next
    End Sub
    Dim ResultSprite As AnimeSprite = Nothing
    Private sprite As AnimeSprite
    Private picPreview As PictureBox

    ''' <summary>
    ''' Count is the index of the frame being shown, and SpeedCount is the number of timer ticks
    ''' left before the next frame.
    ''' </summary>
    Dim Count As Integer
    Dim SpeedCount As Integer
    Dim argAnime As AnimeSprite = Nothing
    Dim isInitializing As Boolean

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ResultSprite = sprite
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Matches each node's Text, at any depth, against Common.EXPANT_FOLDERS. A matched folder is
    ''' opened either fully or one level, and its ancestors are opened too so that it is visible.
    ''' </summary>
    Sub expandFolders(treeNode As TreeNode)
        'ツリーのノードの配下の全てのノードについて処理する
        Dim child As TreeNode
        For Each child In treeNode.Nodes
            '自分対象のフォルダなら開く
            For Each folder In Common.EXPANT_FOLDERS
                If child.Text.Equals(folder.name) Then
                    If folder.expandAll Then
                        child.ExpandAll()
                    Else
                        child.Expand()
                    End If
                    expandParents(child.Parent)
                End If
            Next
            If child.Nodes.Count > 0 Then
                '子がいるなら再帰的に処理
                expandFolders(child)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks up to the root and expands every ancestor on the way.
    ''' </summary>
    Sub expandParents(treeNode As TreeNode)
        treeNode.Expand()
        If treeNode.Parent IsNot Nothing Then
            expandParents(treeNode.Parent)
        End If
    End Sub

    Private Sub TreeView_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView.AfterSelect
        ' Folder nodes carry an empty Name, so only file nodes give a usable path.
        Dim path As String = TreeView.SelectedNode.Name
        Dim fmt As XmlFormat = Nothing
        Try
            fmt = XmlModule.getFormat(path)
        Catch ex1 As SystemException
            Console.Write(ex1.StackTrace)
        Catch ex As Exception
            Console.Write(ex.StackTrace)
            Dim e2 As New SystemException("ERR_XMLERROR", path)
        End Try
        If fmt Is Nothing Then
            Exit Sub
        End If
        fmt.XMLfilepath = path

        lblFormatTitle.Text = fmt.Name
        ' Strips whitespace, full-width spaces included, from the start and end of the comment and
        ' from each run that follows a CR or LF character.
        lblFortmatComment.Text = Regex.Replace(fmt.Comment, "^[\s　]+|(?<=[\r\n])[\s　]+|[\s　]+$", "")


        Try
            ' A fresh sprite is built for each format, so if the format fails, the previous
            ' working sprite remains in place.
            Dim result As New AnimeSprite(sprite.Filepath)
            If enablePreviewLayer.Visible Then
                result.enablePreviewLayer = enablePreviewLayer.Checked
            End If

            result.attendFormat(fmt)
            sprite = result
        Catch ex2 As SystemException
            Exit Sub
        Catch ex3 As Exception
            Console.Write(ex3.StackTrace)
            MsgBox("このXMLのフォーマットで画像を生成できませんでした。" + vbCrLf + "XMLのパラメータ等を確認してください。")
            Exit Sub
        End Try
        enablePreviewLayer.Enabled = True
        'Trimの値を反映
        If Not isInitializing Then
            ' A window's trim is an empty one of its own, so a sprite format keeps the trim it sets.
            If argAnime.disableTrims = 0 Then sprite.Trim = argAnime.Trim
            sprite.Scale = argAnime.Scale
            sprite.Speed = argAnime.Speed
        End If
        ' A format with disableTrims = 1 locks both trimming and speed, and only scale stays
        ' editable.
        If sprite.disableTrims = 1 Then
            btnTrim.Enabled = False
            speedBar.Enabled = False
        Else
            btnTrim.Enabled = True
            speedBar.Enabled = True
            changeTrim(sprite.Trim)

            '少し無様だけどまぁいいでしょう
            If sprite IsNot Nothing Then
                ' The trim values shown in the fields are written back so that the sprite and the
                ' fields hold the same numbers.
                sprite.Trim.Top = Convert.ToInt32(numTrimTop.Value)
                sprite.Trim.Left = Convert.ToInt32(numTrimLeft.Value)
                sprite.Trim.Right = Convert.ToInt32(numTrimRight.Value)
                sprite.Trim.Bottom = Convert.ToInt32(numTrimBottom.Value)
            End If
            changeSpeed(sprite.Speed)

        End If
        scaleBar.Enabled = True
        changeScale(sprite.Scale)
        ' The old bitmap is captured before it is replaced and disposed afterwards, so the
        ' PictureBox never points at a disposed image.
        Dim shown As Image = picPreview.Image
        Using m_Base = CType(sprite.MagickImages(0).Clone, ImageMagick.MagickImage)
            ' Each dimension is multiplied by Scale, so a 32x48 frame at scale 3 becomes 96x144.
            m_Base.Scale((sprite.MagickImages(0).Width) * CUInt(sprite.Scale), (sprite.MagickImages(0).Height) * CUInt(sprite.Scale))
            picPreview.Image = m_Base.ToBitmap()
        End Using
        If shown IsNot Nothing Then shown.Dispose()
        picPreview.Location = getCenter(picPreview.Image, previewPanel)
        previewTimer.Enabled = True
        btnOk.Enabled = True
    End Sub

    Private Sub scaleBar_Scroll(sender As Object, e As EventArgs) Handles scaleBar.Scroll
        changeScale(scaleBar.Value)
    End Sub
    ''' <summary>
    ''' Only the numeric fields are updated here; the sprite's trim changes only in AfterSelect or
    ''' when Trim is pressed.
    ''' </summary>
    Private Sub changeTrim(trim As TrimSetting)
        numTrimTop.Value = trim.Top
        numTrimRight.Value = trim.Right
        numTrimLeft.Value = trim.Left
        numTrimBottom.Value = trim.Bottom
    End Sub

    Private Sub changeScale(scale As Integer)
        ' Clamps the value to 1..SCALE_MAX, so 0 becomes 1, which is shown as 等倍, and any other
        ' value is shown as the number followed by 倍.
        If scale > Common.SCALE_MAX Then
            scale = Common.SCALE_MAX
        ElseIf scale < 1 Then
            scale = 1
        End If
        scaleBar.Value = scale
        If scale = 1 Then
            lblScale.Text = "等倍"
        Else
            lblScale.Text = scale & "倍"
        End If
        If sprite IsNot Nothing Then
            sprite.Scale = scale
            ' Resetting SpeedCount to 0 makes the next tick redraw straight away at the new scale.
            SpeedCount = 0
        End If
    End Sub
    Private Sub speedBar_Scroll(sender As Object, e As EventArgs) Handles speedBar.Scroll
        changeSpeed(speedBar.Value)
    End Sub

    Private Sub changeSpeed(speed As Integer)
        ' Clamps the value to 1..SPEED_MAX in the same way as changeScale.
        If speed > Common.SPEED_MAX Then
            speed = Common.SPEED_MAX
        ElseIf speed < 1 Then
            speed = 1
        End If
        speedBar.Value = speed
        lblSpeed.Text = "速度" & speed
        If sprite IsNot Nothing Then
            sprite.Speed = speed
            SpeedCount = Utilities.calcMaxSpeedCount(sprite.Speed)
        End If
        ' With SpeedCount at 0, the next tick advances a frame at once.
        SpeedCount = 0
    End Sub

    Public Sub windowResize() Handles Me.Resize
        ' Resize can fire before ShowSettings has created picPreview.
        If picPreview IsNot Nothing Then
            picPreview.Location = getCenter(picPreview.Image, previewPanel)
        End If
    End Sub

    ''' <summary>
    ''' Centres the image in the panel, clamping to 0 when the image is larger than the panel. For
    ''' example, a 300-pixel panel and a 100-pixel image give X = 100, while a 400-pixel image gives
    ''' X = 0. The point is then shifted by the scroll position, because an AutoScroll panel places
    ''' its children relative to the visible area.
    ''' </summary>
    Function getCenter(img As Bitmap, panel As Panel) As Point
        Dim pointX As Integer = CInt((panel.Width - img.Width) / 2)
        Dim pointY As Integer = CInt((panel.Height - img.Height) / 2)
        If pointX < 0 Then
            pointX = 0
        End If
        If pointY < 0 Then
            pointY = 0
        End If


        Dim point As New Point(pointX, pointY)
        point.Offset(-panel.HorizontalScroll.Value, -panel.VerticalScroll.Value)
        getCenter = point
    End Function

    Private Sub PreviewTimer_Tick(sender As Object, e As EventArgs) Handles previewTimer.Tick
        If sprite Is Nothing Then
            Exit Sub
        End If
        ' Each tick counts down, and a new frame is drawn only when the count reaches 0.
        SpeedCount -= 1
        If SpeedCount <= 0 Then
            If sprite.MaxCount > 1 Then
                ' The frame index wraps around, so with MaxCount 4 it runs 0, 1, 2, 3, 0.
                Count = (Count + 1) Mod sprite.MaxCount
            Else
                Count = 0
            End If

            Dim shown As Image = picPreview.Image
            Using m_Base = CType(sprite.MagickImages(Count).Clone, ImageMagick.MagickImage)
                m_Base.Scale((sprite.MagickImages(Count).Width) * CUInt(sprite.Scale), (sprite.MagickImages(Count).Height) * CUInt(sprite.Scale))
                picPreview.Image = m_Base.ToBitmap()
            End Using
            ' The frame shown before is let go; the whole sheet, shown first, belongs to the sprite.
            If shown IsNot sprite.SourceImage Then shown.Dispose()

            picPreview.Location = getCenter(picPreview.Image, previewPanel)
            ' The countdown is reloaded so that each frame stays on screen for the number of ticks
            ' the speed gives.
            SpeedCount = Utilities.calcMaxSpeedCount(sprite.Speed)

        End If

    End Sub

    Private Sub enablePreviewLayer_CheckedChanged(sender As Object, e As EventArgs) Handles enablePreviewLayer.CheckedChanged
        ' Redraws the sprite with or without the preview layer, as chosen by the check box.
        sprite.enablePreviewLayer = enablePreviewLayer.Checked
        sprite.redraw()
    End Sub

    Private Sub btnTrim_Click(sender As Object, e As EventArgs) Handles btnTrim.Click
        ' Rejects a trim whose left plus right, or top plus bottom, reaches the original frame
        ' size. For example, a 32-pixel-wide frame with 16 trimmed from each side would leave
        ' nothing.
        If (numTrimLeft.Value + numTrimRight.Value) >= sprite.OriginalFrameWidth Or (numTrimTop.Value + numTrimBottom.Value) >= sprite.OriginalFrameHeight Then
            MsgBox("トリミング後の画像が虚無になります。" & vbCrLf & "元画像の横幅・縦幅以下になるように数値を指定しなおしてください。")
            Exit Sub
        End If
        sprite.Trim.Top = Convert.ToInt32(numTrimTop.Value)
        sprite.Trim.Left = Convert.ToInt32(numTrimLeft.Value)
        sprite.Trim.Right = Convert.ToInt32(numTrimRight.Value)
        sprite.Trim.Bottom = Convert.ToInt32(numTrimBottom.Value)
        ' redraw rebuilds the sprite's frames with the new trim, and the timer then shows them.
        sprite.redraw()
    End Sub
End Class
