' Loads an image file through ImageMagick and builds output images from it according to an XML
' format: either one window image stretched from a nine-part source, or a set of sprite images
' assembled from frames of a source grid. The constructor loads the file through setBitmap;
' attendFormat stores the format and calls generate, which runs initialize to work out frame size,
' trim and cell spacing and then fills MagickImages. initialize disposes and clears MagickImages
' and Frames, so each generate(True) rebuilds them from scratch; redraw and copy take the same
' path. Format must be set before generate, redraw or copy, because generate reads
' Format.Settings.
Imports ImageMagick

Public Class AnimeSprite
  Public Property Filename As String
  Public Property Filepath As String
  Public Property Trim As TrimSetting
  Public Property currentTime As Integer = 0
  Public Property Width As Integer
  Public Property Height As Integer
  ''' <summary>
  ''' Scale and Speed use 0 as unset: initialize copies them from the format settings only while
  ''' they are 0, so a value set on the sprite survives later rebuilds.
  ''' </summary>
  Public Property Scale As Integer = 0
  Public Property Speed As Integer = 0
  ''' <summary>
  ''' Frames and MagickImages hold the output of one generate pass; initialize disposes every
  ''' MagickImage and empties both lists before the next pass.
  ''' </summary>
  Public Property Frames As List(Of Frame) = New List(Of Frame)
  Public Property MagickImages As List(Of MagickImage) = New List(Of MagickImage)
  ''' <summary>
  ''' Number of output images made by generateCharachip; window mode sets it to 1.
  ''' </summary>
  Public Property MaxCount As Integer

  ''' <summary>
  ''' FrameWidth and FrameHeight are the trimmed frame size; the Original pair is the size of one
  ''' grid cell in the source before trimming.
  ''' </summary>
  Public Property FrameWidth As Integer
  Public Property FrameHeight As Integer
  Public Property OriginalFrameWidth As Integer
  Public Property OriginalFrameHeight As Integer
  Public Property SourceImage As Bitmap
  Public Property TrimedImage As Bitmap
  Public Property Format As XmlFormat
  Public Property Extention As String
  ''' <summary>
  ''' False for .psd files, so getBitmap flattens the layers instead of using the single image read
  ''' from the file.
  ''' </summary>
  Public Property enablePreviewLayer As Boolean
  Public Property psdLayers As MagickImageCollection
  Public Property previewLayer As MagickImage
  Public Property cell As Point
  ''' <summary>
  ''' Set by initialize: 1 in window mode, 0 otherwise.
  ''' </summary>
  Public Property disableTrims As Integer
  Public Property Window As Window = New Window
  Public Sub New(filepath As String)
    Me.Filepath = filepath
    Me.Filename = IO.Path.GetFileNameWithoutExtension(Me.Filepath)
    Me.Extention = IO.Path.GetExtension(filepath)
    ' Only the exact ".PSD" is folded to lower case; another mixing such as ".Psd" stays as it is
    ' and is treated as a non-PSD file.
    If Me.Extention.Equals(".PSD") Then Me.Extention = ".psd"
    Me.enablePreviewLayer = Not Me.Extention.Equals(".psd")
    Call setBitmap(filepath)
  End Sub

  Public Sub redraw()
    Me.SourceImage = getBitmap()
    Call generate(True)
  End Sub

  Public Sub setBitmap(filepath As String)
    ' Read as one image for the non-PSD path; transparent virtual pixels make reads outside its
    ' bounds come back transparent.
    Me.previewLayer = New MagickImage(filepath, READ_SETTINGS)
    Me.previewLayer.VirtualPixelMethod = VirtualPixelMethod.Transparent
    ' The same file read again as a layer collection, filtered by the two utility calls before it
    ' is kept as psdLayers.
    Dim imageCollection As MagickImageCollection = New MagickImageCollection(filepath, READ_SETTINGS)

    ImageCollectionUtility.RemovePreviewLayer(imageCollection, True)
    ImageCollectionUtility.RemoveInvisibleLayers(imageCollection)
    Me.psdLayers = imageCollection
    Me.SourceImage = getBitmap()
  End Sub

  Public Function getBitmap() As Bitmap
    Dim image As MagickImage
    ' PSD files get a fresh flatten of psdLayers on every call, so layer changes show up the next
    ' time initialize or redraw calls this.
    If Not Me.enablePreviewLayer Then
      image = Me.psdLayers.Flatten
    Else
      image = Me.previewLayer
    End If
    Dim bfore As Bitmap = image.ToBitmap()
    ' The flattened layers are made for this bitmap alone; the preview layer is kept.
    If image IsNot Me.previewLayer Then image.Dispose()
    getBitmap = bfore
  End Function

  ''' <summary>
  ''' A copy to edit apart from this sprite: its own trim and frames, made again from the image
  ''' already loaded.
  ''' </summary>
  Public Function copy() As AnimeSprite
    ' MemberwiseClone shares SourceImage, psdLayers, previewLayer, Window and Format with this
    ' sprite; only Trim and the two lists are replaced. Trim is copied before generate so
    ' initialize keeps it instead of reloading it from settings, and initialize gives the copy its
    ' own SourceImage.
    copy = CType(Me.MemberwiseClone(), AnimeSprite)
    copy.Trim = New TrimSetting With {.Top = Me.Trim.Top, .Left = Me.Trim.Left, .Right = Me.Trim.Right, .Bottom = Me.Trim.Bottom}
    copy.Frames = New List(Of Frame)
    copy.MagickImages = New List(Of MagickImage)
    Call copy.generate(True)
  End Function

  Public Sub attendFormat(xmlformat As XmlFormat)
    If Me.SourceImage Is Nothing Then
      Throw New Exception("元画像が存在しないため、XMLフォーマットを適用することができません。")
    End If
    ' Format is stored before generate, which reads Format.Settings and Format.Frames.
    Me.Format = xmlformat
    Call generate(True)
  End Sub

  ''' <summary>
  ''' Resets the output lists and derives the frame and cell geometry from the settings; in window
  ''' mode it sets the nine-part sizes and returns early.
  ''' </summary>
  Public Sub initialize(settings As FormatSettings)
    Me.SourceImage = Me.getBitmap()
    For Each img In Me.MagickImages
      img.Dispose()
    Next
    Me.MagickImages.Clear()
    Me.Frames.Clear()
    ' An empty Type is written back into the settings object as "sprite", so the later Type checks
    ' see it.
    If settings.Type.Equals("") Then settings.Type = "sprite"
    If Me.Scale = 0 Then Me.Scale = settings.Scale
    If Me.Speed = 0 Then Me.Speed = settings.Speed
    If settings.Type.Equals("window") Then
      ' Each corner is a third of the source, rounded by CInt and the edge gets the rest: a 100 px
      ' source gives corners of 33 and an edge of 34.
      Me.Window.CornerWidth = CInt(Me.SourceImage.Width / 3)
      Me.Window.EdgeWidth = Me.SourceImage.Width - Me.Window.CornerWidth * 2
      Me.Window.CornerHeight = CInt(Me.SourceImage.Height / 3)
      Me.Window.EdgeHeight = Me.SourceImage.Height - Me.Window.CornerHeight * 2
      Me.Width = settings.Cell.width
      Me.Height = settings.Cell.height
      ' The target must hold two corners side by side; with 33 px corners a Cell width under 66
      ' throws.
      If Me.Width < Me.Window.CornerWidth * 2 Or Me.Height < Me.Window.CornerHeight * 2 Then Throw New SystemException("ERR_SPLITSOURCE", "お手軽ウィンドウ生成サイズが横幅" & CStr(settings.Cell.width) & "px, 縦幅" & CStr(settings.Cell.height) & "pxですが、画像が大きすぎます。" & vbCrLf & "XMLドキュメントのCellのwidth、heightを確認してください。")
      Me.Trim = New TrimSetting
      Me.cell = New Point(Me.Width, Me.Height)
      Me.MaxCount = 1
      disableTrims = 1
      ' Window mode needs no frame split, so the grid and trim steps below are skipped.
      Exit Sub
    Else
      disableTrims = 0
    End If


    Dim splitMethod As EnumSplitMethod = New EnumSplitMethod

    If Not splitMethod.exists(settings.SplitMethod) Then
      Throw New SystemException("ERR_XMLFORMAT_SPLITERROR", settings.SplitMethod)
    ElseIf settings.SplitMethod = "分割" Then
      ' "分割" divides the source into SplitX columns and SplitY rows: 192 px across with SplitX 4
      ' gives 48 px frames.
      If settings.SplitX > 0 Then Me.OriginalFrameWidth = CInt(Me.SourceImage.Width / settings.SplitX)
      If settings.SplitY > 0 Then Me.OriginalFrameHeight = CInt(Me.SourceImage.Height / settings.SplitY)
    ElseIf settings.SplitMethod = "ピクセル単位" Then
      ' "ピクセル単位" takes SplitX and SplitY as pixel sizes, only when above 1; otherwise the earlier
      ' value stays.
      If settings.SplitX > 1 Then Me.OriginalFrameWidth = settings.SplitX
      If settings.SplitY > 1 Then Me.OriginalFrameHeight = settings.SplitY
    End If
    ' A split of 0 or less copies the other dimension, giving square frames; if both were 0 the
    ' sizes stay 0 and the check below throws.
    If settings.SplitX <= 0 Then
      Me.OriginalFrameWidth = Me.OriginalFrameHeight
    End If
    If settings.SplitY <= 0 Then
      Me.OriginalFrameHeight = Me.OriginalFrameWidth
    End If
    If Me.OriginalFrameWidth <= 0 Or Me.OriginalFrameHeight <= 0 Then Throw New SystemException("ERR_SPLITSOURCE", "画像を横幅" & CStr(Me.OriginalFrameWidth) & "px, 縦幅" & CStr(Me.OriginalFrameHeight) & "pxで分割することはできません。" & vbCrLf & "XMLドキュメントのSplitX, SplitY, SplitMethodを確認してください。")

    ' Trim is read from settings only when none is set yet; a nonzero side overrides left and
    ' right.
    If Me.Trim Is Nothing Then
      Me.Trim = New TrimSetting
      If Not settings.Trim Is Nothing Then
        Me.Trim.Top = settings.Trim.top
        If settings.Trim.side <> 0 Then
          Me.Trim.Right = settings.Trim.side
          Me.Trim.Left = settings.Trim.side
        Else
          Me.Trim.Right = settings.Trim.right
          Me.Trim.Left = settings.Trim.left
        End If
        Me.Trim.Bottom = settings.Trim.bottom
      End If
    End If
    ' A 48 px cell with left and right trim of 2 gives a 44 px frame.
    Me.FrameWidth = Me.OriginalFrameWidth - (Me.Trim.Left + Me.Trim.Right)
    Me.FrameHeight = Me.OriginalFrameHeight - (Me.Trim.Top + Me.Trim.Bottom)

    Me.cell = New Point(Me.FrameWidth, Me.FrameHeight)

    Dim cellWidth As Integer = 0
    Dim cellHeight As Integer = 0
    ' The output spacing between frames defaults to the trimmed frame size when the format gives
    ' no Cell size.
    If settings.Cell.width > 0 Then cellWidth = settings.Cell.width Else cellWidth = Me.FrameWidth
    If settings.Cell.height > 0 Then cellHeight = settings.Cell.height Else cellHeight = Me.FrameHeight

    Me.cell = New Point(cellWidth, cellHeight)
  End Sub


  Public Sub generate(requireInitialize As Boolean)
    If requireInitialize Then Call initialize(Me.Format.Settings)
    ' The window branch and the frame branch each add to MagickImages, which initialize has
    ' emptied when requireInitialize is True.
    If Me.Format.Settings.Type = "window" Then
      generateWindow()
    Else
      generateCharachip()
    End If
  End Sub

  ''' <summary>
  ''' Corners are copied at their own size; the edges and the centre are stretched to fill the rest.
  ''' Top and bottom edges are drawn nearest-neighbour, the left, right and centre bilinear, by the
  ''' order of the InterpolationMode switches.
  ''' </summary>
  Private Sub generateWindow()
    Dim bfore As Bitmap = New Bitmap(Me.Width, Me.Height)

    Dim g As Graphics = Graphics.FromImage(bfore)

    g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
    '左上角
    g.DrawImage(Me.SourceImage, _
            New Rectangle(0, 0, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            New Rectangle(0, 0, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            GraphicsUnit.Pixel)

    '上枠
    g.DrawImage(Me.SourceImage, _
            New Rectangle(Me.Window.CornerWidth, 0, Me.Width - Me.Window.CornerWidth * 2, Me.Window.CornerHeight), _
            New Rectangle(Me.Window.CornerWidth, 0, Me.Window.EdgeWidth, Me.Window.CornerHeight), _
            GraphicsUnit.Pixel)
    '右上角
    g.DrawImage(Me.SourceImage, _
            New Rectangle(Me.Width - Me.Window.CornerWidth, 0, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            New Rectangle(Me.Window.CornerWidth + Me.Window.EdgeWidth, 0, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            GraphicsUnit.Pixel)
    '左枠
    g.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
    g.DrawImage(Me.SourceImage, _
            New Rectangle(0, Me.Window.CornerHeight, Me.Window.CornerWidth, Me.Height - Me.Window.CornerHeight * 2), _
            New Rectangle(0, Me.Window.CornerHeight, Me.Window.CornerWidth, Me.Window.EdgeHeight), _
            GraphicsUnit.Pixel)
    '中央
    g.DrawImage(Me.SourceImage, _
            New Rectangle(Me.Window.CornerWidth, Me.Window.CornerHeight, Me.Width - Me.Window.CornerWidth * 2, Me.Height - Me.Window.CornerHeight * 2), _
            New Rectangle(Me.Window.CornerWidth, Me.Window.CornerHeight, Me.Window.EdgeWidth, Me.Window.EdgeHeight), _
            GraphicsUnit.Pixel)
    '右枠
    g.DrawImage(Me.SourceImage, _
            New Rectangle(Me.Width - Me.Window.CornerWidth, Me.Window.CornerHeight, Me.Window.CornerWidth, Me.Height - Me.Window.CornerHeight * 2), _
            New Rectangle(Me.Window.CornerWidth + Me.Window.EdgeWidth, Me.Window.CornerHeight, Me.Window.CornerWidth, Me.Window.EdgeHeight), _
            GraphicsUnit.Pixel)

    '左下角
    g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
    g.DrawImage(Me.SourceImage, _
            New Rectangle(0, Me.Height - Me.Window.CornerHeight, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            New Rectangle(0, Me.Window.CornerHeight + Me.Window.EdgeHeight, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            GraphicsUnit.Pixel)
    '下枠
    g.DrawImage(Me.SourceImage, _
            New Rectangle(Me.Window.CornerWidth, Me.Height - Me.Window.CornerHeight, Me.Width - Me.Window.CornerWidth * 2, Me.Window.CornerHeight), _
            New Rectangle(Me.Window.CornerWidth, Me.Window.CornerHeight + Me.Window.EdgeHeight, Me.Window.EdgeWidth, Me.Window.CornerHeight), _
            GraphicsUnit.Pixel)
    '右下角
    g.DrawImage(Me.SourceImage, _
            New Rectangle(Me.Width - Me.Window.CornerWidth, Me.Height - Me.Window.CornerHeight, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            New Rectangle(Me.Window.CornerWidth + Me.Window.EdgeWidth, Me.Window.CornerHeight + Me.Window.EdgeHeight, Me.Window.CornerWidth, Me.Window.CornerHeight), _
            GraphicsUnit.Pixel)

    Dim sprite_image As MagickImage = bfore.ToMagickImage
    g.Dispose()
    ' The one window image becomes the whole output list.
    Me.MagickImages.Add(sprite_image)
  End Sub

  Private Sub generateCharachip()
    For Each xmlframe In Me.Format.Frames
      ' Frames is emptied by initialize, so this refills it from the format on each pass.
      Me.Frames.Add(XmlFrameToFrame(xmlframe))
    Next

    Dim corner As Point = Utilities.getMaximunPoint(Me.Frames)
    ' The last frame ends one frame past its cell, so cell 48, frame 44 and right-most column 2
    ' give 48 * 3 + 44 - 48 = 140, and 4 rows give 48 * 4 - 4 = 188.
    Me.Width = Me.cell.X * (corner.X + 1) + Me.FrameWidth - Me.cell.X
    Me.Height = Me.cell.Y * (corner.Y + 1) + Me.FrameHeight - Me.cell.Y
    ' One output image per index from 0 to MaxCount - 1; a MaxCount of 0 adds none.
    Me.MaxCount = Utilities.getMaximunCount(Me.Frames)

    Dim sprites(,) As Bitmap = ImageLogic.getSprites(Me.SourceImage.ToMagickImage, Me.OriginalFrameWidth, Me.OriginalFrameHeight, Me.Trim)

    For i = 0 To Me.MaxCount - 1
      Me.MagickImages.Add(ImageLogic.MergeSprites(sprites, Me, i))
    Next
  End Sub

  Public Function XmlFrameToFrame(xmlframe As XmlFrame) As Frame
    Dim newFrame As Frame = New Frame
    newFrame.Name = xmlframe.name
    ' XML positions count from 1; frames use 0-based grid positions.
    newFrame.Location = New Point(xmlframe.x - 1, xmlframe.y - 1)
    newFrame.Move = New Point(xmlframe.moveX, xmlframe.moveY)
    newFrame.FramePoints = New List(Of Point)
    For Each framePart In xmlframe.FrameParts
      newFrame.FramePoints.AddRange(getAllPoints(framePart))
    Next
    Return newFrame
  End Function

  Public Function getAllPoints(xmlframepart As XmlFramePart) As List(Of Point)
    ' Any error from checkFormat is replaced by a new exception that drops its code and value.
    Try
      checkFormat(xmlframepart)
    Catch ex As Exception
      Throw New SystemException()
    End Try
    Dim points As List(Of Point) = New List(Of Point)

    Dim pitchX As Integer = 0
    Dim pitchY As Integer = 0
    If xmlframepart.direction = "横方向" Then
      ' A missing pattern becomes the column count divided by steps (192 px source, 48 px frames,
      ' steps 1 gives 4) and is written back into the part, so later passes reuse it.
      If xmlframepart.pattern <= 0 Then
        xmlframepart.pattern = CInt((Me.SourceImage.Width / Me.OriginalFrameWidth) / xmlframepart.steps)
      End If
      pitchX = xmlframepart.steps
    ElseIf xmlframepart.direction = "縦方向" Then
      If xmlframepart.pattern <= 0 Then
        xmlframepart.pattern = CInt((Me.SourceImage.Height / Me.OriginalFrameHeight) / xmlframepart.steps)
      End If
      pitchY = xmlframepart.steps
    End If

    Dim x = xmlframepart.x - 1
    Dim y = xmlframepart.y - 1

    ' "すべて" walks every row: each row yields pattern points stepping by steps, then x restarts at
    ' 0, not at the part's start, and y moves down one.
    If xmlframepart.method = "すべて" Then
      If xmlframepart.direction = "横方向" Then
        For py = 1 To CInt(Me.SourceImage.Height / Me.OriginalFrameHeight / xmlframepart.steps)
          For pat = 1 To xmlframepart.pattern
            If pat > 1 Then x = x + pitchX
            points.Add(New Point(x, y))
          Next
          x = 0
          y = y + 1
        Next
      ElseIf xmlframepart.direction = "縦方向" Then
        For px = 1 To CInt(Me.SourceImage.Width / Me.OriginalFrameWidth / xmlframepart.steps)
          For pat = 1 To xmlframepart.pattern
            If pat > 1 Then y = y + pitchY
            points.Add(New Point(x, y))
          Next
          y = 0
          x = x + 1
        Next
      End If
      Return points
    End If

    ' A pattern of 0 yields only the start point.
    If xmlframepart.pattern = 0 Then
      points.Add(New Point(x, y))
    Else
      For pat = 1 To xmlframepart.pattern
        If pat > 1 Then
          x = x + pitchX
          y = y + pitchY
        End If
        points.Add(New Point(x, y))
      Next
      ' "往復" walks back pattern - 2 steps so neither end repeats: pattern 4 from column 0 gives 0,
      ' 1, 2, 3, 2, 1. For pattern 1 or 2 the loop does not run.
      If xmlframepart.method = "往復" Then
        For pat = 1 To xmlframepart.pattern - 2
          x = x - pitchX
          y = y - pitchY
          points.Add(New Point(x, y))
        Next
      End If
    End If
    Return points
  End Function

  ''' <summary>
  ''' Checks method and direction against the known names and throws with the rejected value.
  ''' </summary>
  Public Sub checkFormat(xmlframepart As XmlFramePart)
    Dim direction As EnumDirections = New EnumDirections
    Dim methods As EnumMethods = New EnumMethods

    If Not methods.exists(xmlframepart.method) Then
      Throw New SystemException("ERR_XMLFORMAT_METHODERROR", xmlframepart.method)
    ElseIf Not direction.exists(xmlframepart.direction) Then
      Throw New SystemException("ERR_XMLFORMAT_DIRECTIONERROR", xmlframepart.direction)
    End If
  End Sub



End Class
