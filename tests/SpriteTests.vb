Imports System.IO
Imports ImageMagick

''' <summary>
''' Each test drops or builds a sprite and then works it through its own timer steps, menus and
''' mouse events rather than through the form's timer.
''' </summary>
Public Class SpriteTests
    Inherits ProgramTest

    ''' <summary>
    ''' Every sprite here is dropped centred at (100, 100). The blue value goes to sheet, and the
    ''' tests read the blue channel to tell sheets apart (90 by default).
    ''' </summary>
    Private Function walking(name As String, Optional blue As Integer = 90) As Sprite
        Return drop(form, sheet(name, 3, 4, 32, blue:=blue), New Point(100, 100))
    End Function

    ''' <summary>
    ''' The first name picks a top-level context-menu item by its Name, and each later name steps
    ''' one drop-down deeper.
    ''' </summary>
    Private Shared Function menu(sprite As Sprite, ParamArray names As String()) As ToolStripMenuItem
        Dim item As ToolStripMenuItem = sprite.ContextMenuStrip.Items(names(0))
        For Each name As String In names.Skip(1)
            item = item.DropDownItems(name)
        Next
        Return item
    End Function

    ''' <summary>
    ''' How often the shown frame changes over a number of timer ticks.
    ''' </summary>
    Private Shared Function changes(sprite As Sprite, ticks As Integer) As Integer
        ' Only pixel (10, 10) is compared, so a step that shows the same colour there is not
        ' counted as a change.
        Dim count As Integer = 0
        For tick As Integer = 1 To ticks
            Dim before As Color = sprite.output.GetPixel(10, 10)
            sprite.countAndDraw()
            If sprite.output.GetPixel(10, 10) <> before Then count += 1
        Next
        Return count
    End Function

    <Fact>
    Public Sub ScaleAndSpeedMenusResizeAndRetimeTheSprite()
        Dim sprite As Sprite = walking("walk_menu.png")
        ' A first draw makes sure output exists before the menus resize it.
        sprite.countAndDraw()

        menu(sprite, "表示倍率", "3倍").PerformClick()
        Assert.Equal(New Size(192, 192), sprite.Size)
        Assert.True(menu(sprite, "表示倍率", "3倍").Checked)
        Assert.False(menu(sprite, "表示倍率", "2倍").Checked)
        ' After a resize, a few steps must pass before output is drawn at the new 192 x 192 size.
        changes(sprite, 3)
        Assert.Equal(New Size(192, 192), sprite.output.Size)

        ' The fastest speed shows a frame for two ticks, the slowest for 26 + 1.
        menu(sprite, "動作速度", "速度6").PerformClick()
        ' The first two ticks after a speed change are discarded, so the count starts on a frame
        ' boundary.
        changes(sprite, 2)
        ' Two ticks per frame over ten ticks give five changes.
        Assert.Equal(5, changes(sprite, 10))
        menu(sprite, "動作速度", "速度1").PerformClick()
        changes(sprite, 2)
        ' At 27 ticks per frame, twenty ticks show no change.
        Assert.Equal(0, changes(sprite, 20))

        ' The frame shown before is let go once the next is drawn.
        Dim shown As Bitmap = sprite.output
        sprite.draw()
        ' draw disposes the old output, and the properties of a disposed GDI+ Bitmap throw
        ' ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() shown.Width)
    End Sub

    <Fact>
    Public Sub RemoveAsksFirst()
        Dim sprite As Sprite = walking("walk_remove.png")
        ' Answering No to the confirmation leaves the sprite on the layer.
        Using dialogs As New Dialogs() With {.Answer = DialogResult.No}
            menu(sprite, "itemRemove").PerformClick()
            Assert.Equal("本当に削除しますか？", dialogs.Messages.Single())
        End Using
        Assert.Contains(sprite, form.layer.Controls.Cast(Of Sprite)())

        Using dialogs As New Dialogs() With {.Answer = DialogResult.Yes}
            menu(sprite, "itemRemove").PerformClick()
        End Using
        Assert.Empty(form.layer.Controls)
        ' Confirmed removal goes through removeSprite, which also disposes the control.
        Assert.True(sprite.IsDisposed)
    End Sub

    <Fact>
    Public Sub DoubleClickReopensTheDialogOnTheSpritesFormat()
        Dim sprite As Sprite = walking("walk_settings.png")
        Dim selected As String = Nothing
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As SpriteForm = window
                ' The dialog opens with the sprite's current format already selected (the walk
                ' format's full path) and its current scale 2.
                selected = dialog.TreeView.SelectedNode.Name
                Assert.Equal(2, dialog.scaleBar.Value)
                dialog.TreeView.SelectedNode = dialog.TreeView.Nodes.Find(Directory.GetCurrentDirectory() & "\フォーマット\ウィンドウ.xml", True).Single()
                dialog.btnOk.PerformClick()
            End Sub)
            raise(sprite, "OnDoubleClick", EventArgs.Empty)
        End Using
        Assert.Equal(walkFormat, selected)
        ' Now the window format: 160 x 96 at the sprite's scale 2.
        Assert.Equal(New Size(320, 192), sprite.Size)
    End Sub

    <Fact>
    Public Sub CancelledSettingsLeaveTheSpriteAsItWas()
        ' Scale 3 and a trim of 8 on each side are set, then thrown away by Cancel.
        Dim trimAndCancel = Sub(window As Form)
                                Dim dialog As SpriteForm = window
                                dialog.scaleBar.Value = 3
                                raise(dialog.scaleBar, "OnScroll", EventArgs.Empty)
                                dialog.numTrimLeft.Value = 8
                                dialog.numTrimRight.Value = 8
                                dialog.btnTrim.PerformClick()
                                dialog.btnCancel.PerformClick()
                            End Sub
        ' A sprite whose format is in the tree: the cancelled trim doesn't come back with a reload.
        Dim sprite As Sprite = walking("walk_cancel.png")
        Using New Dialogs(trimAndCancel)
            raise(sprite, "OnDoubleClick", EventArgs.Empty)
        End Using
        ' Moving the write time forward makes the sheet look edited on disk, so the next
        ' countAndDraw reloads it from its format. The check is that the reload does not bring the
        ' cancelled trim or scale back.
        IO.File.SetLastWriteTime(Path.Combine(folder, "walk_cancel.png"), DateTime.Now.AddMinutes(1))
        sprite.countAndDraw()
        Assert.Equal(New Size(128, 128), sprite.Size)

        ' A format that the tree doesn't hold: the sprite's own frames stay as they were.
        Dim anime As New AnimeSprite(sheet("outside_cancel.png", 3, 4, 32))
        anime.attendFormat(trimmedFormat())
        ' This path is not in the dialog's tree, so a reload could not restore the format from a
        ' tree node. The sprite's own frames must survive the cancel.
        anime.Format.XMLfilepath = Path.Combine(folder, "trimmed.xml")
        Dim outside As New Sprite(anime)
        Using New Dialogs(trimAndCancel)
            raise(outside, "OnDoubleClick", EventArgs.Empty)
        End Using
        outside.draw()
        ' The output keeps the trimmed format's 68 x 68 step image.
        Assert.Equal(New Size(68, 68), outside.output.Size)
    End Sub

    <Fact>
    Public Sub OutputMenusWriteTheGifAndTheJoinedFrames()
        Dim sprite As Sprite = walking("walk_out.png")
        Dim output As String = Path.Combine(folder, "out")
        Directory.CreateDirectory(output)
        Dim messages As List(Of String)
        ' The same callback serves both GIF writes. The flag turns on the options only for the
        ' second write.
        Dim options As Boolean = False
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As OutputAnimeForm = window
                Assert.Equal(Common.OUTPUT_PATH, dialog.txtFolder.Text)
                dialog.txtFolder.Text = output
                If options Then
                    dialog.chkDefaultSpeed.Checked = True
                    dialog.numFramerate.Value = 7
                    dialog.chkOptimization.Checked = True
                End If
                dialog.btnOK.PerformClick()
            End Sub)
            messages = dialogs.Messages
            menu(sprite, "itemOutputGIF").PerformClick()
            Using gif As New MagickImageCollection(Path.Combine(output, "walk_out.gif"))
                ' One image per step of the 0, 1, 2, 1 walk, each 64 wide at scale 2.
                Assert.Equal(4, gif.Count)
                Assert.All(gif, Sub(frame) Assert.Equal(128UI, frame.Width))
                ' As fast as the preview: (2 + 1) ticks of 50 ms.
                Assert.Equal(15UI, gif(0).AnimationDelay)
            End Using
            ' From here on, the callback sets the default-speed option, a frame rate of 7 and
            ' optimisation.
            options = True
            menu(sprite, "itemOutputGIF").PerformClick()
            Using gif As New MagickImageCollection(Path.Combine(output, "walk_out.gif"))
                Assert.Equal(7UI, gif(0).AnimationDelay)
                ' Optimised, the last step, which repeats the second, keeps only a pixel.
                Assert.Equal(1UI, gif(3).Width)
            End Using
            menu(sprite, "itemCombineOutput", "Horizonal").PerformClick()
            ' Four steps of 128 joined side by side make 512. The item key Horizonal is used as it
            ' stands.
            Assert.Equal(New Size(512, 128), New Bitmap(Path.Combine(output, "walk_out.png")).Size)
            menu(sprite, "itemCombineOutput", "Vertical").PerformClick()
            Assert.Equal(New Size(128, 512), New Bitmap(Path.Combine(output, "walk_out.png")).Size)
        End Using
        ' Each successful write reports one message, in call order.
        Assert.Equal({"walk_out.gifを出力しました。", "walk_out.gifを出力しました。", "walk_out.pngを出力しました。", "walk_out.pngを出力しました。"}, messages)
    End Sub

    <Fact>
    Public Sub TrimmedOutputHoldsTheTrimmedCells()
        Dim anime As New AnimeSprite(sheet("border_out.png", 3, 4, 32, border:=2))
        ' The trim of 2 on every side leaves cells of 28, so the joined output is three cells
        ' across (84) and four down (112). Pixel (28, 0) is the first pixel of the second column.
        anime.attendFormat(trimmedFormat())
        Dim sprite As New Sprite(anime)
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As OutputAnimeForm = window
                dialog.txtFolder.Text = folder
                dialog.btnOK.PerformClick()
            End Sub)
            menu(sprite, "itemOutputTrimed").PerformClick()
        End Using
        Using trimmed As New Bitmap(Path.Combine(folder, "border_out.png"))
            Assert.Equal(New Size(84, 112), trimmed.Size)
            Assert.Equal(cellColor(0, 0), trimmed.GetPixel(0, 0))
            Assert.Equal(cellColor(1, 0), trimmed.GetPixel(28, 0))
            Assert.Equal(cellColor(2, 3), trimmed.GetPixel(83, 111))
        End Using
    End Sub

    <Fact>
    Public Sub OutputThatIsCancelledOrFailsWritesNothing()
        Dim sprite As Sprite = walking("walk_none.png")
        ' Closing the window without OK writes no file and shows no message.
        Using dialogs As New Dialogs(Sub(window) window.Close())
            menu(sprite, "itemOutputGIF").PerformClick()
            Assert.Empty(dialogs.Messages)
        End Using
        Assert.False(IO.File.Exists(Path.Combine(Common.OUTPUT_PATH, "walk_none.gif")))

        ' A folder that isn't there: the write fails, and says so.
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As OutputAnimeForm = window
                ' The chosen folder does not exist, so the write fails and only the error message
                ' is shown.
                dialog.txtFolder.Text = Path.Combine(folder, "missing")
                dialog.btnOK.PerformClick()
            End Sub)
            menu(sprite, "itemCombineOutput", "Vertical").PerformClick()
            Assert.Equal("【ERROR!!】出力に失敗しました", dialogs.Messages.Single())
        End Using
    End Sub

    <Fact>
    Public Sub DraggedSpriteMovesAndComesOnTop()
        Dim below As Sprite = walking("walk_below.png", blue:=10)
        ' Both sprites are dropped centred at (100, 100), so they overlap at (120, 120). The one
        ' added later is brought to the front.
        Dim above As Sprite = walking("walk_above.png", blue:=250)
        below.countAndDraw()
        above.countAndDraw()
        ' The layer's paint is raised into an offscreen bitmap. layer_Paint draws from the last
        ' control to the first, so the first control ends up on top.
        Dim drawn = Function()
                        Dim image As New Bitmap(form.layer.Width, form.layer.Height)
                        Using g As Graphics = Graphics.FromImage(image)
                            raise(form.layer, "OnPaint", New PaintEventArgs(g, form.layer.ClientRectangle))
                        End Using
                        Return image.GetPixel(120, 120)
                    End Function
        Assert.Equal(250, drawn().B)

        raise(below, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        ' Pressing a sprite stops the form's timer through down.
        Assert.False(form.animeTimer.Enabled)
        raise(below, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 30, 25, 0))
        ' The sprite first stood at (36, 36). The mouse moved from (10, 10) to (30, 25), a step of
        ' (20, 15), so it now stands at (56, 51).
        Assert.Equal(New Point(56, 51), below.Location)
        ' With Shift held the same move lands on the 16 px grid: 76, 66 rounds to 80, 64.
        holdShift(True)
        Try
            raise(below, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 30, 25, 0))
        Finally
            holdShift(False)
        End Try
        Assert.Equal(New Point(80, 64), below.Location)
        ' Dragging brings the sprite to the front, so it is now the first control.
        Assert.Same(below, form.layer.Controls(0))
        ' While dragged, the sprite shows its own Image, and layer_Paint skips it.
        Assert.NotNull(below.Image)
        raise(below, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 30, 25, 0))
        ' Releasing clears Image and restarts the timer through hover. The layer then paints the
        ' moved sprite again, now on top.
        Assert.Null(below.Image)
        Assert.True(form.animeTimer.Enabled)
        Assert.Equal(10, drawn().B)
    End Sub

    <Fact>
    Public Sub ImageEditedOnDiskIsReloaded()
        Dim sprite As Sprite = walking("walk_edit.png")
        sprite.countAndDraw()
        ' The first load shows the default blue of 90.
        Assert.Equal(90, sprite.output.GetPixel(10, 10).B)

        ' The same file is rewritten with blue 200. Its write time is then pushed forward, so it
        ' is newer than the loaded copy and the next countAndDraw reloads it.
        Dim file As String = sheet("walk_edit.png", 3, 4, 32, blue:=200)
        IO.File.SetLastWriteTime(file, DateTime.Now.AddMinutes(1))
        sprite.countAndDraw()
        Assert.Equal(200, sprite.output.GetPixel(10, 10).B)
    End Sub
End Class
