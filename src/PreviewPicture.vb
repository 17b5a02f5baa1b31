''' <summary>
''' Renders a preview frame of a sprite sheet into output, using two Sprite subclasses that work the
''' same way. setSize derives cell sizes from the sheet's pixel size and the settings on sprite.
''' Each draw call then advances the animation state, copies cells from img onto a bitmap at 1x,
''' scales that by sprite.intZoom with nearest-neighbour sampling into a new bitmap, and swaps the
''' new bitmap into output. MapSprite cuts square tiles into half-tile pieces and reassembles them
''' through lookup tables into a 3x3-tile block or the plain 1x5 strip. CharaSprite lays walking and
''' idle frames out on a 3x3 direction grid, or stacks them as strips in object mode, while it
''' bounces a frame index back and forth and rotates a center direction.
''' </summary>
Class MapSprite
    Inherits Sprite

    Public Overrides Sub draw()
        ' Each call moves to the next frame column and wraps after intColumn columns, a count that
        ' setSize derives from the sheet width.
        sprite.intCurPattern = (sprite.intCurPattern + 1) Mod sprite.intColumn

        Dim intSize As Integer = intHeight
        ' Modes 1 to 3 build a 3x3-tile block; mode 0 replaces this size further down.
        Height = intSize * 3 * sprite.intZoom
        Width = intSize * 3 * sprite.intZoom
        ' Source cells are cut into half-tile pieces, and the Integer assignment rounds the Double
        ' quotient.
        Dim intHalfSize As Integer = intSize / 2

        Dim intScCount As Integer = 20
        ' Index 0 stays unused so that a table value of 0 can mean an empty spot; pieces 1 to 20
        ' are numbered row by row, two per row, within the current frame's column.
        Dim r(intScCount) As Rectangle
        For i = 1 To intScCount
            ' xPos works out to 0 for odd i and 1 for even i, and yPos to (i-1)\2; e.g. i=20 with
            ' intHalfSize 16 and frame 2 gives column 5, row 9, so the piece is at (80, 144).
            Dim xPos As Integer = i Mod 2 + 1
            xPos = xPos Mod 2
            Dim yPos As Integer = (i - xPos - 1) \ 2
            xPos = xPos + sprite.intCurPattern * 2
            r(i) = New Rectangle(xPos * intHalfSize, yPos * intHalfSize, intHalfSize, intHalfSize)
        Next

        Dim sicC() As Integer = {01, 02, 03, 04, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
        ' The 36-entry tables each list a 6x6 grid of output pieces row by row; an entry picks a
        ' piece from r, and 0 leaves the spot empty. sicC copies all 20 pieces unchanged as a
        ' 2-wide strip.
        Dim sicF() As Integer = {1, 10, 9, 10, 9, 2, 7, 20, 19, 20, 19, 8, 5, 18, 17, 18, 17, 6, 7, 20, 19, 20, 19, 8, 5, 18, 17, 18, 17, 6, 3, 12, 11, 12, 11, 4}
        Dim sicF2() As Integer = {1, 10, 9, 10, 9, 2, 7, 16, 11, 12, 15, 8, 5, 6, 0, 0, 5, 6, 7, 8, 0, 0, 7, 8, 5, 14, 9, 10, 13, 6, 3, 12, 11, 12, 11, 4}
        Dim sicUd() As Integer = {0, 0, 1, 2, 0, 0, 0, 0, 7, 8, 0, 0, 1, 10, 13, 14, 9, 2, 3, 12, 15, 16, 11, 4, 0, 0, 5, 6, 0, 0, 0, 0, 3, 4, 0, 0}
        Dim si() As Integer

        If sprite.intPatternMode = 1 Then
            si = sicF
        ElseIf sprite.intPatternMode = 2 Then
            si = sicUd
        ElseIf sprite.intPatternMode = 3 Then
            si = sicF2
        Else
            ' Any other mode falls back to 0, and that 0 is written back to sprite. The output
            ' then becomes one tile wide and five tall, the frame's own shape.
            sprite.intPatternMode = 0
            Width = intSize * sprite.intZoom
            Height = intSize * 5 * sprite.intZoom
            si = sicC
        End If

        ' Both bitmaps are already sized with intZoom, while the pieces are drawn at 1x into the
        ' top-left corner of bmp.
        Dim bmp2 As New Bitmap(Width, Height)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)
        g2.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor


        Dim bmp As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmp)


        ' Starts at -1 because the first index of each row, including i=0, increments it before it
        ' is used.
        Dim tilePyVal As Integer = -1
        Dim tilePxVal As Integer

        For i = 0 To si.Length - 1

            tilePxVal = 0
            ' Mode 0 places two pieces per row and the other modes six, matching the widths of the
            ' tables.
            If sprite.intPatternMode = 0 Then
                tilePxVal = i Mod 2
                If i Mod 2 = 0 Then
                    tilePyVal = tilePyVal + 1
                End If

            Else
                tilePxVal = i Mod 6
                If i Mod 6 = 0 Then
                    tilePyVal = tilePyVal + 1
                End If
            End If

            Dim tilePx As Integer = tilePxVal
            Dim tilePy As Integer = tilePyVal
            If 0 < si(i) Then
                Dim srcRectangle As Rectangle = New Rectangle(tilePx * intHalfSize, tilePy * intHalfSize, intHalfSize, intHalfSize)
                ' Despite its name, srcRectangle is the destination on bmp; r(si(i)) is the area
                ' read from img.
                g.DrawImage(img, srcRectangle, r(si(i)), GraphicsUnit.Pixel)
            End If
        Next
        ' The 1x layout spans Width/intZoom by Height/intZoom, so scaling it by intZoom fills bmp2
        ' exactly and the rest falls outside; NearestNeighbor keeps pixel edges hard.
        g2.DrawImage(bmp, New Rectangle(0, 0, Width * sprite.intZoom, Height * sprite.intZoom), New Rectangle(0, 0, Width, Height), GraphicsUnit.Pixel)

        g2.Dispose()
        g.Dispose()
        bmp.Dispose()

        ' The frame shown before is let go, unless a drag still shows it as the Image.
        If output IsNot Me.Image Then output.Dispose()
        output = bmp2
    End Sub

    Public Overrides Sub setSize(width As Integer, height As Integer)
        ' The sheet is taken as five square tiles tall; e.g. a 96x160 sheet gives 32-pixel tiles
        ' and an intColumn of 3 frames.
        intHeight = height / 5
        intWidth = intHeight
        Me.Width = intHeight * sprite.intZoom
        Me.Height = Me.Width
        sprite.intColumn = Math.Ceiling(width / intHeight)
        sprite.intSprH = intHeight
        sprite.intSprW = intWidth
    End Sub

    Public Sub New()

    End Sub

End Class

Class CharaSprite
    Inherits Sprite


    ''' <summary>
    ''' Frames per direction, 3 or 5, reset from sprite.intAnime by both setSize and getDirection.
    ''' </summary>
    Public intMaxPattern As Integer = 3
    ''' <summary>
    ''' Either 4 or 8, taken from sprite.intPatternMode.
    ''' </summary>
    Public intDirection As Integer = 8
    ''' <summary>
    ''' Holds +1 or -1; getDirection flips it so that intPattern bounces between its bounds.
    ''' </summary>
    Private intPatternDiff As Integer = 1
    ''' <summary>
    ''' Counts draw calls and picks the direction shown in the grid center.
    ''' </summary>
    Private intTurnCount As Integer = 0
    Private currentDirection As Integer = 0

    ''' <summary>
    ''' The preview's size before zooming and the size of one source cell are set only in setSize,
    ''' so draw depends on setSize having run with the current settings.
    ''' </summary>
    Private width_notZoom As Integer
    Private height_notZoom As Integer

    Private comaWidth As Integer
    Private comaHeight As Integer

    Public Overrides Sub draw()

        Me.Width = width_notZoom * sprite.intZoom
        Me.Height = height_notZoom * sprite.intZoom


        ' Advances intPattern and currentDirection before anything is drawn, so each call shows
        ' the next frame.
        getDirection() '方向反映）

        ' ズーム等していないサイズの描画
        Dim bmp As New Bitmap(width_notZoom, height_notZoom)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim bmp2 As New Bitmap(Width, Height)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)
        g2.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor


        ' In each source row the walk frames sit after intTaiki idle columns, so this value is
        ' their x offset.
        Dim intTaikiSX As Integer = sprite.intTaiki * comaWidth


        ' intHow 0 uses the character-chip grid, and any other value uses the stacked object
        ' strips.
        If sprite.intHow = 0 Then
            drawCharachip(intTaikiSX, g)
        Else
            drawObject(intTaikiSX, g)
        End If


        g.Dispose()

        g2.DrawImage(bmp, New Rectangle(0, 0, width_notZoom * sprite.intZoom, height_notZoom * sprite.intZoom), New Rectangle(0, 0, width_notZoom, height_notZoom), GraphicsUnit.Pixel)

        g2.Dispose()
        g.Dispose()
        bmp.Dispose()
        If output IsNot Me.Image Then output.Dispose()
        output = bmp2
    End Sub

    ''' <summary>
    ''' With idle frames present, an idle grid fills columns 0 to 2 and the walk grid shifts to
    ''' columns 3 to 5; each direction index reads source row index Mod 4.
    ''' </summary>
    Public Sub drawCharachip(ByVal srcStart4WalkX As Integer, ByVal g_notZoom As Graphics)
        Dim intStartTaikiDX As Integer = 0  '第2待機が右の場合か？
        If sprite.intTaiki = 0 Then
            '第2待機は無し
            intStartTaikiDX = 0
        Else
            intStartTaikiDX = comaWidth * 3
        End If

        ' Direction indexes 0 to 7 map to grid cells in this order: bottom, left, right, top,
        ' bottom-left, bottom-right, top-left and top-right.
        Dim intOutPutPattern(,) As Integer = {{1, 2}, {0, 1}, {2, 1}, {1, 0}, {0, 2}, {2, 2}, {0, 0}, {2, 0}}     '見た目でのパターン

        '見た目でのループ

        If 0 < sprite.intTaiki Then
            For intOutPutPatternCount = 0 To intDirection - 1
                Dim startTaikiSY As Integer

                If 4 > intOutPutPatternCount Then   '上下左右なら
                    startTaikiSY = 0
                ElseIf 1 = sprite.intTaiki Then
                    '右側なら
                    startTaikiSY = comaWidth
                Else
                    startTaikiSY = comaWidth * intMaxPattern * 2
                End If

                'ソースから正しい位置を決定する

                Dim intSrcPatternCount As Integer  'ソース側でのパターン数

                ' With intTaiki 1 every direction shows the same idle column; otherwise the idle
                ' frame follows intPattern just as walking does.
                If 1 = sprite.intTaiki Then
                    intSrcPatternCount = 0  '第一待機なら左から二番目
                Else
                    intSrcPatternCount = intPattern   'それ以外は回し続ける
                End If

                Dim srcTaikiRectangle As Rectangle = New Rectangle(startTaikiSY + intSrcPatternCount * comaWidth, (intOutPutPatternCount Mod 4) * comaHeight, comaWidth, comaHeight)
                Dim dstTaikiRectangle As Rectangle = New Rectangle(intOutPutPattern(intOutPutPatternCount, 0) * comaWidth, intOutPutPattern(intOutPutPatternCount, 1) * comaHeight, comaWidth, comaHeight)

                g_notZoom.DrawImage(img, dstTaikiRectangle, srcTaikiRectangle, GraphicsUnit.Pixel)
            Next

            '非アクティブキャラの中心キャラを上書きする
            Dim startCenterTaikiSY As Integer

            ' The center cell has no direction of its own, so it shows the idle frame of
            ' currentDirection, which rotates on each call.
            If 4 > currentDirection Then  '上下左右なら
                startCenterTaikiSY = 0
            ElseIf 1 = sprite.intTaiki Then
                '右側なら
                startCenterTaikiSY = comaWidth
            Else
                startCenterTaikiSY = comaWidth * intMaxPattern * 2
            End If

            Dim srcTaikiRectangle2 As Rectangle = New Rectangle(startCenterTaikiSY, (currentDirection Mod 4) * comaHeight, comaWidth, comaHeight)
            Dim dstTaikiRectangle2 As Rectangle = New Rectangle(1 * comaWidth, 1 * comaHeight, comaWidth, comaHeight)

            g_notZoom.DrawImage(img, dstTaikiRectangle2, srcTaikiRectangle2, GraphicsUnit.Pixel)
        End If

        For intOutPutPatternCount = 0 To intDirection - 1
            Dim startPattern4WalkY As Integer
            If 4 > intOutPutPatternCount Then  '上下左右なら
                startPattern4WalkY = srcStart4WalkX

            Else
                '右以降なら
                If sprite.intTaiki = 0 Then
                    ' The diagonal block starts at a point that depends on intTaiki; e.g. intTaiki
                    ' 1, intMaxPattern 3 and comaWidth 32 give frames at 32 + intPattern*32 for
                    ' rows 0 to 3 and at 160 + intPattern*32 for diagonals, which is the 8-cell
                    ' row that setSize assumes.
                    startPattern4WalkY = srcStart4WalkX + comaWidth * intMaxPattern
                ElseIf sprite.intTaiki = 1 Then
                    startPattern4WalkY = srcStart4WalkX + comaWidth * (intMaxPattern + 1)
                Else
                    startPattern4WalkY = srcStart4WalkX + comaWidth * intMaxPattern * 2
                End If
            End If

            Dim srcRectangle As Rectangle = New Rectangle(startPattern4WalkY + intPattern * comaWidth, (intOutPutPatternCount Mod 4) * comaHeight, comaWidth, comaHeight)
            Dim dstRectangle As Rectangle = New Rectangle(intStartTaikiDX + intOutPutPattern(intOutPutPatternCount, 0) * comaWidth, intOutPutPattern(intOutPutPatternCount, 1) * comaHeight, comaWidth, comaHeight)

            g_notZoom.DrawImage(img, dstRectangle, srcRectangle, GraphicsUnit.Pixel)
        Next


        '非アクティブキャラの中心キャラを上書きする
        Dim startCenterPattern4WalkY As Integer
        ' The diagonal block starts where the walk loop above takes it from.
        If 4 > currentDirection Then  '上下左右なら
            startCenterPattern4WalkY = srcStart4WalkX

        ElseIf sprite.intTaiki = 0 Then
            startCenterPattern4WalkY = srcStart4WalkX + comaWidth * intMaxPattern
        ElseIf sprite.intTaiki = 1 Then
            startCenterPattern4WalkY = srcStart4WalkX + comaWidth * (intMaxPattern + 1)
        Else
            startCenterPattern4WalkY = srcStart4WalkX + comaWidth * intMaxPattern * 2
        End If

        ' The walk grid's center shows the middle frame of currentDirection,
        ' Floor(intMaxPattern/2), which is frame 1 of 3 or frame 2 of 5, not the animated one.
        Dim srcRectangle2 As Rectangle = New Rectangle(startCenterPattern4WalkY + Math.Floor(intMaxPattern / 2) * comaWidth, (currentDirection Mod 4) * comaHeight, comaWidth, comaHeight)
        Dim dstRectangle2 As Rectangle = New Rectangle(intStartTaikiDX + 1 * comaWidth, 1 * comaHeight, comaWidth, comaHeight)

        g_notZoom.DrawImage(img, dstRectangle2, srcRectangle2, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Each source row is one animation step chosen by intPattern, with idle cells and then walk
    ''' cells side by side; the output stacks the idle strip, the walk strip and, with 8 directions,
    ''' the next intMaxPattern cells.
    ''' </summary>
    Public Sub drawObject(ByVal srcStart4WalkX As Integer, ByVal g_notZoom As Graphics)

        '見た目でのループ

        If 0 < sprite.intTaiki Then
            Dim srcTaikiRectangle As Rectangle = New Rectangle(0, intPattern * comaHeight, comaWidth * sprite.intTaiki, comaHeight)
            Dim dstTaikiRectangle As Rectangle = New Rectangle(0, 0, comaWidth * sprite.intTaiki, comaHeight)

            g_notZoom.DrawImage(img, dstTaikiRectangle, srcTaikiRectangle, GraphicsUnit.Pixel)
        End If
        Dim startComaY As Integer
        ' The walk strip moves down one row when an idle strip sits above it.
        If sprite.intTaiki = 0 Then
            startComaY = 0
        Else
            startComaY = comaHeight
        End If
        Dim srcRectangle As Rectangle = New Rectangle(srcStart4WalkX, intPattern * comaHeight, comaWidth * intMaxPattern, comaHeight)
        Dim dstRectangle As Rectangle = New Rectangle(0, startComaY, comaWidth * intMaxPattern, comaHeight)

        g_notZoom.DrawImage(img, dstRectangle, srcRectangle, GraphicsUnit.Pixel)

        If 8 = intDirection Then
            startComaY = startComaY + comaHeight
            Dim srcRectangleNe As Rectangle = New Rectangle(srcStart4WalkX + comaWidth * intMaxPattern, intPattern * comaHeight, comaWidth * intMaxPattern, comaHeight)
            Dim dstRectangleNe As Rectangle = New Rectangle(0, startComaY, comaWidth * intMaxPattern, comaHeight)

            g_notZoom.DrawImage(img, dstRectangleNe, srcRectangleNe, GraphicsUnit.Pixel)
        End If
    End Sub

    Public Sub getDirection()
        If sprite.intPatternMode = 0 Then
            intDirection = 4
        Else
            intDirection = 8
        End If

        If sprite.intAnime = 0 Then
            intMaxPattern = 3
        Else
            intMaxPattern = 5
        End If
        Dim intCurrentMaxPattern As Integer
        ' Chip mode bounces over 0 to intMaxPattern-1, and object mode over 0 to 3, the four
        ' source rows made by comaHeight.
        If sprite.intHow = 0 Then
            intCurrentMaxPattern = intMaxPattern - 1
        Else
            intCurrentMaxPattern = 3
        End If
        If sprite.intHow = 0 Then
            ' Pulls intPattern back into range when intMaxPattern has shrunk, e.g. 4 with 3 frames
            ' becomes 1; adding intMaxPattern first keeps values down to -intMaxPattern
            ' non-negative.
            intPattern = ((intPattern + intMaxPattern) Mod intMaxPattern)
        End If
        ' The step reverses where it would pass either end, so frames run back and forth, such as
        ' 0,1,2,1,0.
        If intPattern + intPatternDiff > intCurrentMaxPattern Or intPattern + intPatternDiff < 0 Then
            intPatternDiff *= -1
        End If
        intPattern += intPatternDiff

        ' The center direction visits cells in this order: bottom, left, top, right with 4
        ' directions, and bottom, bottom-left, left, top-left, top, top-right, right, bottom-right
        ' with 8.
        Dim id4() As Integer = {0, 1, 3, 2}
        Dim id8() As Integer = {0, 4, 1, 6, 3, 7, 2, 5}

        Dim id() As Integer
        If 8 = intDirection Then
            id = id8
        Else
            id = id4
        End If

        ' The counter goes up before it is used, so the first draw shows id(1), not id(0).
        intTurnCount += 1

        currentDirection = id(intTurnCount Mod intDirection)
    End Sub
    Public Overrides Sub setSize(ByVal width As Integer, ByVal height As Integer)
        If sprite.intPatternMode = 0 Then
            intDirection = 4
        Else
            intDirection = 8
        End If
        If sprite.intAnime = 0 Then
            intMaxPattern = 3
        Else
            intMaxPattern = 5
        End If

        intWidth = width
        intHeight = height
        ' A source row holds intTaiki idle cells plus intMaxPattern walk cells, doubled when
        ' diagonals have their own block; e.g. 256/((1+3)*2) = 32. The sheet is four cells tall.
        comaWidth = intWidth / ((sprite.intTaiki + intMaxPattern) * (intDirection / 4)) '方向も反映してるはず
        comaHeight = intHeight / 4

        ' Chip mode uses a 3x3 grid widened to 6 columns for the idle grid, while object mode is
        ' intMaxPattern cells wide with one row for each strip that drawObject stacks.
        If sprite.intHow = 0 Then
            If sprite.intTaiki = 0 Then
                '第2待機は無し
                width_notZoom = comaWidth * 3
            Else
                width_notZoom = comaWidth * 6
            End If
            height_notZoom = comaHeight * 3
        Else
            Dim Yonly As Integer = 1
            If 0 < sprite.intTaiki Then
                Yonly = Yonly + 1
            End If
            If 8 = intDirection Then Yonly = Yonly + 1

            width_notZoom = comaWidth * intMaxPattern
            height_notZoom = comaHeight * Yonly
        End If
    End Sub

End Class
