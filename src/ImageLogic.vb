Imports ImageMagick
''' <summary>
''' Cuts a sheet into sprites and lays them out into the image of one animation step.
''' </summary>
Module ImageLogic

    ''' <summary>
    ''' Sprites indexed (column, row) over the whole sheet. Each cell of frameWidth x frameHeight has
    ''' its trim cut away, and what lies outside the sheet stays transparent.
    ''' </summary>
    Public Function getSprites(image As MagickImage, frameWidth As Integer, frameHeight As Integer, trim As TrimSetting) As Bitmap(,)
        Dim sheet As Bitmap = image.ToBitmap()
        Dim width As Integer = frameWidth - (trim.Left + trim.Right)
        Dim height As Integer = frameHeight - (trim.Top + trim.Bottom)
        Dim sprites(CInt(Math.Ceiling(sheet.Width / frameWidth)) - 1, CInt(Math.Ceiling(sheet.Height / frameHeight)) - 1) As Bitmap
        For column As Integer = 0 To sprites.GetUpperBound(0)
            For row As Integer = 0 To sprites.GetUpperBound(1)
                Dim source As New Rectangle(column * frameWidth + trim.Left, row * frameHeight + trim.Top, width, height)
                Dim inside As Rectangle = Rectangle.Intersect(source, New Rectangle(Point.Empty, sheet.Size))
                sprites(column, row) = New Bitmap(width, height)
                If Not inside.IsEmpty Then
                    Using g As Graphics = Graphics.FromImage(sprites(column, row))
                        g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                        g.DrawImage(sheet, New Rectangle(inside.X - source.X, inside.Y - source.Y, inside.Width, inside.Height), inside, GraphicsUnit.Pixel)
                    End Using
                End If
            Next
        Next
        sheet.Dispose()
        Return sprites
    End Function

    ''' <summary>
    ''' The image of step i: each frame draws the sprite at its FramePoints(i Mod count), placed at
    ''' its cell (Location times cell) plus Move. A frame with no points draws nothing.
    ''' </summary>
    Public Function MergeSprites(sprites As Bitmap(,), anime As AnimeSprite, i As Integer) As MagickImage
        Using merged As New Bitmap(anime.Width, anime.Height)
            Using g As Graphics = Graphics.FromImage(merged)
                For Each frame As Frame In anime.Frames.Where(Function(f) f.FramePoints.Count > 0)
                    Dim point As Point = frame.FramePoints(i Mod frame.FramePoints.Count)
                    Dim sprite As Bitmap = sprites(point.X, point.Y)
                    g.DrawImage(sprite, New Rectangle(frame.Location.X * anime.cell.X + frame.Move.X, frame.Location.Y * anime.cell.Y + frame.Move.Y, sprite.Width, sprite.Height))
                Next
            End Using
            Return merged.ToMagickImage
        End Using
    End Function
End Module
