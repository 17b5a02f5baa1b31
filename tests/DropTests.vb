Imports System.IO

Public Class DropTests
    Inherits ProgramTest

    ''' <summary>
    ''' Integer division halves the size. A 128 x 128 sprite whose centre is (150, 120) must
    ''' therefore stand at (86, 56); the tests use this to check that a dropped sprite is centred on
    ''' the drop point.
    ''' </summary>
    Private Shared Function centre(sprite As Sprite) As Point
        Return New Point(sprite.Left + sprite.Width \ 2, sprite.Top + sprite.Height \ 2)
    End Function

    <Fact>
    Public Sub ImageThatARuleNamesPlaysWhereItWasDroppedWithoutDialog()
        Dim sprite As Sprite
        Using dialogs As New Dialogs()
            ' A sheet of three by four cells of 32 is the 96 x 128 sheet that the format tests
            ' split.
            sprite = drop(form, sheet("walk_drop.png", 3, 4, 32), New Point(150, 120))
            Assert.Empty(dialogs.Opened)
        End Using

        ' Two by two frames of 32 at the format's scale 2.
        Assert.Equal(New Size(128, 128), sprite.Size)
        Assert.Equal(New Point(150, 120), centre(sprite))
        ' The 下 frame walks row 1: 0, 1, 2, 1.
        Dim seen As New HashSet(Of Color)
        ' Twelve ticks pass through the whole four-step cycle. Pixel (32, 32) lies inside the 下
        ' frame, which fills the top-left 64 x 64 at scale 2.
        For tick As Integer = 1 To 12
            sprite.countAndDraw()
            seen.Add(sprite.output.GetPixel(32, 32))
        Next
        ' The set keeps column 1 once, although the walk shows it twice. Sorting by the red
        ' channel gives the set a fixed order to compare with the expected array.
        Assert.Equal({cellColor(0, 0), cellColor(1, 0), cellColor(2, 0)}, seen.OrderBy(Function(c) c.R))
    End Sub

    <Fact>
    Public Sub WindowFormatThatARuleNamesIsAddedWithoutDialog()
        ' The shipped rules file in the working directory is edited in place and restored in
        ' Finally, so a failing drop cannot leak the extra rule into later tests.
        Dim rules As String = Path.Combine(Directory.GetCurrentDirectory(), "autoformat.xml")
        Dim shipped As String = IO.File.ReadAllText(rules)
        Dim sprite As Sprite
        Try
            ' The rule is put directly after the opening tag, so it is the first rule checked. The
            ' first rule that matches wins.
            IO.File.WriteAllText(rules, shipped.Replace("<AutoFormat>",
                "<AutoFormat><Format><FolderPath></FolderPath><Directory></Directory><Name>^box</Name><Extension></Extension><FormatFile>ウィンドウ.xml</FormatFile></Format>"))
            Using dialogs As New Dialogs()
                sprite = drop(form, sheet("box.png", 3, 3, 10), New Point(150, 120))
                Assert.Empty(dialogs.Opened)
            End Using
        Finally
            IO.File.WriteAllText(rules, shipped)
        End Try

        ' The window format's step image is 160 x 96, so this size means the sprite is shown
        ' unscaled, which the checked 等倍 item confirms.
        Assert.Equal(New Size(160, 96), sprite.Size)
        Dim scales As ToolStripMenuItem = sprite.ContextMenuStrip.Items("表示倍率")
        Dim actualSize As ToolStripMenuItem = scales.DropDownItems("等倍")
        Assert.True(actualSize.Checked)
    End Sub

    <Fact>
    Public Sub FirstAutoformatRuleThatMatchesNameExtensionAndFoldersWins()
        Dim rules As String = Path.Combine(folder, "rules")
        Directory.CreateDirectory(Path.Combine(rules, "sub"))
        ' Each rule is built from its five fields in the order the Format element lists them. An
        ' empty field takes no part in the match.
        Dim rule = Function(folderPath As String, directory As String, name As String, extension As String, formatFile As String) _
            "<Format><FolderPath>" & folderPath & "</FolderPath><Directory>" & directory & "</Directory><Name>" & name &
            "</Name><Extension>" & extension & "</Extension><FormatFile>" & formatFile & "</FormatFile></Format>"
        ' The order matters: name plus extension, then name alone, then a directory ending in sub,
        ' then a folder path.
        IO.File.WriteAllText(Path.Combine(rules, "autoformat.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><XmlFormatAssessment><AutoFormat>" &
            rule("", "", "^hero", "\.psd$", "psd.xml") & rule("", "", "^hero", "", "hero.xml") &
            rule("", "sub$", "", "", "sub.xml") & rule("rules", "", "", "", "rules.xml") & "</AutoFormat></XmlFormatAssessment>")
        Dim current As String = Directory.GetCurrentDirectory()
        Dim found As AutoFormat
        Try
            ' AutoFormat is constructed while the rules folder is current, because the test relies
            ' on it reading the autoformat.xml written there. The directory is restored even if
            ' construction throws.
            Directory.SetCurrentDirectory(rules)
            found = New AutoFormat()
        Finally
            Directory.SetCurrentDirectory(current)
        End Try

        Assert.Equal("psd.xml", found.find(Path.Combine(rules, "hero.psd")))
        ' hero.png fails the \.psd$ rule. It still matches the second rule before the sub$ rule is
        ' reached, so order beats the more specific folder.
        Assert.Equal("hero.xml", found.find(Path.Combine(rules, "sub", "hero.png")))
        Assert.Equal("sub.xml", found.find(Path.Combine(rules, "sub", "villain.png")))
        ' The file is not in sub, so only the FolderPath rule naming rules matches.
        Assert.Equal("rules.xml", found.find(Path.Combine(rules, "villain.png")))
        ' A file outside the rules folder matches nothing, and find returns an empty string rather
        ' than Nothing.
        Assert.Equal("", found.find(Path.Combine(folder, "villain.png")))
    End Sub

    <Fact>
    Public Sub OtherImageOpensTheDialogAndOkAddsThePickedFormat()
        ' The callback receives each window that opens during the drop and scripts it before it
        ' returns.
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As SpriteForm = window
                Dim root As TreeNode = dialog.TreeView.Nodes(0)
                Assert.Equal("フォーマット", root.Text)
                Assert.True(root.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "キャラクター").IsExpanded)
                Assert.Contains(root.Nodes.Cast(Of TreeNode)(), Function(n) n.Text = "ウィンドウ.xml")
                ' Ok stays disabled until a format is selected.
                Assert.False(dialog.btnOk.Enabled)

                ' Nodes are found by key, and a node's key is its format file's full path (compare
                ' the lookup in the sprite tests).
                dialog.TreeView.SelectedNode = root.Nodes.Find(walkFormat, True).Single()
                Assert.Equal("歩行グラフィック", dialog.lblFormatTitle.Text)
                Assert.StartsWith("横3マス×縦4マスの歩行グラフィックです。" & vbLf & "下・左・右・上", dialog.lblFortmatComment.Text)
                ' The walk format makes a 64 x 64 step image, shown at the default scale 2.
                Assert.Equal(New Size(128, 128), dialog.previewPanel.Controls("picPreview").Size)
                ' Setting Value does not fire Scroll, so each bar's OnScroll is raised by hand so
                ' that the dialog reads the new value.
                dialog.scaleBar.Value = 3
                raise(dialog.scaleBar, "OnScroll", EventArgs.Empty)
                dialog.speedBar.Value = 4
                raise(dialog.speedBar, "OnScroll", EventArgs.Empty)
                Assert.Equal("3倍", dialog.lblScale.Text)
                ' The preview plays the 下 frame's walk, a step every 5 ticks at speed 4.
                Dim preview As PictureBox = dialog.previewPanel.Controls("picPreview")
                Dim shown As Bitmap = preview.Image
                Dim steps As Integer = 0
                Dim seen As New HashSet(Of Color)
                For tick As Integer = 1 To 15
                    raise(dialog.previewTimer, "OnTick", EventArgs.Empty)
                    ' A step is counted whenever the preview's Image is replaced by a different
                    ' object. Fifteen ticks at one step per five ticks give three steps.
                    If preview.Image IsNot shown Then steps += 1
                    shown = preview.Image
                    seen.Add(shown.GetPixel(48, 48))
                Next
                Assert.Equal(3, steps)
                Assert.True(seen.Count > 1)
                dialog.btnOk.PerformClick()
            End Sub)
            drop(form, sheet("hero_ok.png", 3, 4, 32), New Point(100, 100))
        End Using
        Dim sprite As Sprite = form.layer.Controls.Cast(Of Sprite)().Single()
        ' At scale 3, the 64 x 64 step becomes 192.
        Assert.Equal(New Size(192, 192), sprite.Size)
        Dim speeds As ToolStripMenuItem = sprite.ContextMenuStrip.Items("動作速度")
        Dim four As ToolStripMenuItem = speeds.DropDownItems("速度4")
        Assert.True(four.Checked)
        Assert.Equal(New Point(100, 100), centre(sprite))
    End Sub

    <Fact>
    Public Sub CancelledDialogAddsNothing()
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As SpriteForm = window
                dialog.TreeView.SelectedNode = dialog.TreeView.Nodes.Find(walkFormat, True).Single()
                ' Cancel makes ShowSettings return Nothing, so addSprite adds no control.
                dialog.btnCancel.PerformClick()
            End Sub)
            drop(form, sheet("hero_cancel.png", 3, 4, 32), New Point(100, 100))
        End Using
        Assert.Empty(form.layer.Controls)
    End Sub

    <Fact>
    Public Sub FormatThatMakesNoImageIsRefusedInTheDialog()
        ' Its frame walks to the fifth column of a sheet of three.
        Dim outside As String = Path.Combine(Directory.GetCurrentDirectory(), "フォーマット", "outside.xml")
        ' The file goes into the フォーマット folder so that the dialog's tree lists it. Its FramePart
        ' starts at x 5 on a sheet three cells wide, so no image can be made.
        IO.File.WriteAllText(outside, "<XmlFormat><Name>o</Name><Comment>o</Comment><Settings><Type>sprite</Type><SplitX>3</SplitX><SplitY>4</SplitY>" &
            "<SplitMethod>分割</SplitMethod></Settings><Frames><Frame name=""a"" x=""1"" y=""1""><FrameParts>" &
            "<FramePart x=""5"" y=""1"" direction=""横方向"" method=""一周"" steps=""1"" pattern=""1"" /></FrameParts></Frame></Frames></XmlFormat>")
        Dim messages As List(Of String)
        Try
            Using dialogs As New Dialogs(
                Sub(window)
                    Dim dialog As SpriteForm = window
                    ' The node is found by its text, the bare file name, under the root node.
                    dialog.TreeView.SelectedNode = dialog.TreeView.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "outside.xml")
                    Assert.False(dialog.btnOk.Enabled)
                    dialog.btnCancel.PerformClick()
                End Sub)
                ' A reference to the recorded messages is kept so they can be checked after the
                ' Using block ends.
                messages = dialogs.Messages
                drop(form, sheet("hero_outside.png", 3, 4, 32), New Point(100, 100))
            End Using
        Finally
            ' The file is deleted even on failure, so the trees of other tests never show it.
            IO.File.Delete(outside)
        End Try
        Assert.StartsWith("このXMLのフォーマットで画像を生成できませんでした。", messages.Single())
    End Sub

    <Fact>
    Public Sub TrimThatLeavesNothingIsRefusedAndAnotherIsApplied()
        Dim messages As List(Of String)
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As SpriteForm = window
                dialog.TreeView.SelectedNode = dialog.TreeView.Nodes.Find(walkFormat, True).Single()
                ' A trim of 16 on each side of a 32 cell leaves a width of 0. That trim is refused
                ' with the message checked below, and the second trim is applied.
                dialog.numTrimLeft.Value = 16
                dialog.numTrimRight.Value = 16
                dialog.btnTrim.PerformClick()
                dialog.numTrimLeft.Value = 2
                dialog.numTrimRight.Value = 2
                dialog.btnTrim.PerformClick()
                dialog.btnOk.PerformClick()
            End Sub)
            messages = dialogs.Messages
            drop(form, sheet("hero_trim.png", 3, 4, 32), New Point(100, 100))
        End Using
        Assert.StartsWith("トリミング後の画像が虚無になります。", messages.Single())
        ' Frames of 32 - 2 - 2, two side by side, at scale 2.
        Assert.Equal(New Size(112, 128), form.layer.Controls(0).Size)
    End Sub
End Class
