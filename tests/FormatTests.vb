Imports System.Drawing.Imaging
Imports System.IO
Imports ImageMagick

Public Class FormatTests
    Inherits ProgramTest

    ''' <summary>
    ''' The cell's colour at the centre of a frame of the given size placed at (x, y) in a step.
    ''' </summary>
    Private Shared Function shown(anime As AnimeSprite, stepIndex As Integer, x As Integer, y As Integer) As Color
        Return anime.MagickImages(stepIndex).ToBitmap().GetPixel(x, y)
    End Function

    <Fact>
    Public Sub WalkFormatPlaysEachRowInItsOwnFrame()
        Dim anime As New AnimeSprite(sheet("walk_rows.png", 3, 4, 32))
        anime.attendFormat(XmlModule.getFormat(walkFormat))

        ' 往復 over three columns: 0, 1, 2, 1.
        Assert.Equal(4, anime.MaxCount)
        Dim columns As Integer() = {0, 1, 2, 1}
        For stepIndex As Integer = 0 To 3
            Assert.Equal(64, anime.MagickImages(stepIndex).Width)
            Assert.Equal(64, anime.MagickImages(stepIndex).Height)
            ' 下, 左, 右 and 上 stand in a 2 x 2 grid and take rows 1 to 4.
            Assert.Equal(cellColor(columns(stepIndex), 0), shown(anime, stepIndex, 16, 16))
            Assert.Equal(cellColor(columns(stepIndex), 1), shown(anime, stepIndex, 48, 16))
            Assert.Equal(cellColor(columns(stepIndex), 2), shown(anime, stepIndex, 16, 48))
            Assert.Equal(cellColor(columns(stepIndex), 3), shown(anime, stepIndex, 48, 48))
        Next
    End Sub

    <Fact>
    Public Sub TrimCutsEachCellAndCellSpacesTheFrames()
        Dim anime As New AnimeSprite(sheet("walk_border.png", 3, 4, 32, border:=2))
        anime.attendFormat(trimmedFormat())

        Assert.Equal(28, anime.FrameWidth)
        ' Frames of 4 and 3 steps line up again after 12.
        Assert.Equal(12, anime.MaxCount)
        ' The second frame stands one cell (40) in and is 28 wide: 68 in all, nothing cut off.
        Dim image As Bitmap = anime.MagickImages(2).ToBitmap()
        Assert.Equal(New Size(68, 68), image.Size)
        ' The border is trimmed away: the frames' own corners show the cell's colour.
        Assert.Equal(cellColor(2, 0), image.GetPixel(0, 0))
        Assert.Equal(cellColor(2, 3), image.GetPixel(40, 40))
        Assert.Equal(cellColor(2, 3), image.GetPixel(67, 67))
        ' Between the frames lies nothing.
        Assert.Equal(0, image.GetPixel(34, 34).A)
    End Sub

    <Fact>
    Public Sub FramePartsWalkTheSheetByMethodAndDirection()
        Dim anime As New AnimeSprite(sheet("walk_parts.png", 3, 4, 32))
        anime.attendFormat(XmlModule.getFormat(walkFormat))
        Dim part = Function(x As Integer, y As Integer, direction As String, method As String, pattern As Integer) _
            New XmlFramePart With {.x = x, .y = y, .direction = direction, .method = method, .steps = 1, .pattern = pattern}

        ' 往復 walks back without repeating either end.
        Assert.Equal({New Point(0, 1), New Point(1, 1), New Point(2, 1), New Point(1, 1)}, anime.getAllPoints(part(1, 2, "横方向", "往復", 3)))
        ' 一周 goes once, and 縦方向 walks down the column.
        Assert.Equal({New Point(2, 0), New Point(2, 1), New Point(2, 2), New Point(2, 3)}, anime.getAllPoints(part(3, 1, "縦方向", "一周", 4)))
        ' An unset pattern takes the frames along the axis.
        Assert.Equal(3, anime.getAllPoints(part(1, 1, "横方向", "一周", 0)).Count)
        ' すべて walks every row of the sheet.
        Dim all As List(Of Point) = anime.getAllPoints(part(1, 1, "横方向", "すべて", 0))
        Assert.Equal(12, all.Count)
        Assert.Equal(New Point(0, 1), all(3))
        Assert.Equal(New Point(2, 3), all(11))
        ' 縦方向 すべて walks every column, each from the top.
        all = anime.getAllPoints(part(1, 1, "縦方向", "すべて", 0))
        Assert.Equal(12, all.Count)
        Assert.Equal(New Point(1, 0), all(4))
        Assert.Equal(New Point(2, 3), all(11))

        ' A trim counts nothing more: the sheet still holds four cells down and four rows.
        Dim trimmed As New AnimeSprite(sheet("walk_parts_trim.png", 3, 4, 32))
        trimmed.attendFormat(trimmedFormat())
        Assert.Equal(4, trimmed.getAllPoints(part(1, 1, "縦方向", "一周", 0)).Count)
        Assert.Equal(12, trimmed.getAllPoints(part(1, 1, "横方向", "すべて", 0)).Count)
    End Sub

    <Fact>
    Public Sub FrameWithoutPartsDrawsNothingBesideTheOthers()
        Dim anime As New AnimeSprite(sheet("no_parts.png", 3, 4, 32))
        anime.attendFormat(format("no_parts.xml",
            "<XmlFormat><Name>n</Name><Settings><Type>sprite</Type><SplitX>3</SplitX><SplitY>4</SplitY><SplitMethod>分割</SplitMethod></Settings><Frames>" &
            "<Frame name=""a"" x=""1"" y=""1""><FrameParts><FramePart x=""1"" y=""1"" direction=""横方向"" method=""往復"" steps=""1"" pattern=""3"" /></FrameParts></Frame>" &
            "<Frame name=""b"" x=""2"" y=""1""><FrameParts /></Frame></Frames></XmlFormat>"))

        Assert.Equal(4, anime.MaxCount)
        Assert.Equal(cellColor(2, 0), shown(anime, 2, 16, 16))
        Assert.Equal(0, shown(anime, 2, 48, 16).A)
    End Sub

    <Fact>
    Public Sub SplitMethodsTakeCountsOrPixelsAndTrimEachSide()
        Dim image As String = sheet("split.png", 3, 4, 32)
        Dim split = Function(name As String, method As String, x As Integer, y As Integer, trim As String)
                        Dim anime As New AnimeSprite(image)
                        ' A split that fails shows its message and throws.
                        Using New Dialogs()
                            anime.attendFormat(format(name, "<XmlFormat><Name>s</Name><Settings><Type>sprite</Type>" &
                                "<SplitX>" & x & "</SplitX><SplitY>" & y & "</SplitY><SplitMethod>" & method & "</SplitMethod>" & trim &
                                "</Settings><Frames><Frame name=""a"" x=""1"" y=""1""><FrameParts><FramePart x=""1"" y=""1"" direction=""横方向"" method=""一周"" steps=""1"" pattern=""1"" />" &
                                "</FrameParts></Frame></Frames></XmlFormat>"))
                        End Using
                        Return anime
                    End Function

        ' 分割 counts columns and rows of the 96 x 128 sheet.
        Dim counted As AnimeSprite = split("counted.xml", "分割", 3, 2, "")
        Assert.Equal(New Size(32, 64), New Size(counted.OriginalFrameWidth, counted.OriginalFrameHeight))
        ' ピクセル単位 takes sizes, and an axis left at 0 copies the other.
        Dim pixels As AnimeSprite = split("pixels.xml", "ピクセル単位", 24, 0, "")
        Assert.Equal(New Size(24, 24), New Size(pixels.OriginalFrameWidth, pixels.OriginalFrameHeight))
        ' With no side, left and right trim apart; with no Cell, frames lie at their trimmed size.
        Dim trimmed As AnimeSprite = split("sides.xml", "分割", 3, 4, "<Trim left=""1"" right=""3"" />")
        Assert.Equal(New Point(28, 32), trimmed.cell)
        Assert.Equal(New Size(28, 32), trimmed.MagickImages(0).ToBitmap().Size)
    End Sub

    <Fact>
    Public Sub WindowFormatStretchesTheEdgesAndKeepsTheCorners()
        ' Nine cells of 16: the corners, edges and middle of a 48 x 48 window.
        Dim anime As New AnimeSprite(sheet("window.png", 3, 3, 16))
        anime.attendFormat(XmlModule.getFormat(Directory.GetCurrentDirectory() & "\フォーマット\ウィンドウ.xml"))

        Assert.Equal(1, anime.MaxCount)
        Dim image As Bitmap = anime.MagickImages(0).ToBitmap()
        Assert.Equal(New Size(160, 96), image.Size)
        Assert.Equal(cellColor(0, 0), image.GetPixel(15, 15))
        Assert.Equal(cellColor(2, 0), image.GetPixel(144, 0))
        Assert.Equal(cellColor(0, 2), image.GetPixel(0, 80))
        Assert.Equal(cellColor(2, 2), image.GetPixel(159, 95))
        Assert.Equal(cellColor(1, 1), image.GetPixel(80, 48))
        ' The edges, stretched along one axis only, are left out: libgdiplus draws such a stretch
        ' unscaled (mono/libgdiplus#729).
    End Sub

    Private Shared Function spriteFormat(name As String, split As String, splitX As Integer, direction As String, method As String) As XmlFormat
        Return format(name, "<XmlFormat><Name>e</Name><Comment>e</Comment><Settings><Type>sprite</Type>" &
            "<SplitX>" & splitX & "</SplitX><SplitY>" & splitX & "</SplitY><SplitMethod>" & split & "</SplitMethod></Settings>" &
            "<Frames><Frame name=""a"" x=""1"" y=""1""><FrameParts><FramePart x=""1"" y=""1"" direction=""" & direction &
            """ method=""" & method & """ steps=""1"" pattern=""3"" /></FrameParts></Frame></Frames></XmlFormat>")
    End Function

    <Fact>
    Public Sub FormatMistakesShowTheProgramsOwnMessages()
        Dim image As String = sheet("mistakes.png", 3, 4, 32)
        Dim attend = Sub(f As XmlFormat) Call New AnimeSprite(image).attendFormat(f)
        Dim messages As List(Of String)
        Using dialogs As New Dialogs()
            messages = dialogs.Messages
            Assert.Throws(Of SystemException)(Sub() attend(spriteFormat("split.xml", "切る", 3, "横方向", "一周")))
            Assert.Throws(Of SystemException)(Sub() attend(spriteFormat("method.xml", "分割", 3, "横方向", "逆回り")))
            Assert.Throws(Of SystemException)(Sub() attend(spriteFormat("direction.xml", "分割", 3, "斜め", "一周")))
            ' Pixel sizes of 1 are not taken, so there is no frame size to split by.
            Assert.Throws(Of SystemException)(Sub() attend(spriteFormat("nosize.xml", "ピクセル単位", 1, "横方向", "一周")))
            Assert.Throws(Of SystemException)(Sub() attend(format("small.xml",
                "<XmlFormat><Name>w</Name><Settings><Type>window</Type><Cell width=""20"" height=""20"" /></Settings></XmlFormat>")))
            Assert.Throws(Of SystemException)(Sub() format("broken.xml", "<XmlFormat><Name>b</Name>"))
        End Using
        Assert.Equal(6, messages.Count)
        Assert.Contains("SplitMethodに「切る」は指定できません", messages(0))
        Assert.Contains("methodに「逆回り」は指定できません", messages(1))
        Assert.Contains("directionに「斜め」は指定できません", messages(2))
        Assert.StartsWith("画像を横幅0px, 縦幅0pxで分割することはできません。", messages(3))
        Assert.StartsWith("お手軽ウィンドウ生成サイズが横幅20px, 縦幅20pxですが", messages(4))
        Assert.StartsWith("XMLドキュメントを解析できませんでした。", messages(5))
    End Sub
End Class
