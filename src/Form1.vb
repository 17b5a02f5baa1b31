Imports System.IO

''' <summary>
''' The main window: a Layer that takes dropped images and draws every sprite's current frame.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SystemException.setMessages()
        Common.init(XmlModule.getConfig(Directory.GetCurrentDirectory() & "\config.xml"))
        Me.Size = New Size(WINDOW_WIDTH, WINDOW_HEIGHT)
        Me.ShowInTaskbar = SHOWTASCBARICON
        layer.init()
        animeTimer.Interval = INTERVAL
        animeTimer.Start()
    End Sub

    Private Sub layer_DragEnter(sender As Object, e As DragEventArgs) Handles layer.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub layer_DragDrop(sender As Object, e As DragEventArgs) Handles layer.DragDrop
        For Each path As String In CType(e.Data.GetData(DataFormats.FileDrop), String())
            addSprite(path, layer.PointToClient(New Point(e.X, e.Y)))
        Next
    End Sub

    ''' <summary>
    ''' The autoformat rules pick the format first, and the settings dialog otherwise; a cancelled
    ''' dialog adds nothing.
    ''' </summary>
    Public Sub addSprite(path As String, point As Point)
        Dim anime As AnimeSprite = SpriteForm.ShowSettings(New AnimeSprite(path), Me.TopMost, True, Nothing)
        If anime IsNot Nothing Then
            Dim sprite As New Sprite(anime)
            sprite.init(path, point)
            layer.Controls.Add(sprite)
            first(sprite)
        End If
    End Sub

    Private Sub animeTimer_Tick(sender As Object, e As EventArgs) Handles animeTimer.Tick
        For Each sprite As Sprite In layer.Controls
            sprite.countAndDraw()
        Next
        redraw()
    End Sub

    ''' <summary>
    ''' The top sprite is the first control, so it is drawn last. A sprite that shows its own Image
    ''' (while dragged) is left to draw itself.
    ''' </summary>
    Private Sub layer_Paint(sender As Object, e As PaintEventArgs) Handles layer.Paint
        For i As Integer = layer.Controls.Count - 1 To 0 Step -1
            Dim sprite As Sprite = layer.Controls(i)
            If sprite.Image Is Nothing Then
                e.Graphics.DrawImage(sprite.output, sprite.Bounds)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A sprite was pressed: the animation waits until the press is over.
    ''' </summary>
    Public Sub down()
        animeTimer.Stop()
    End Sub

    Public Sub first(sprite As Sprite)
        sprite.BringToFront()
        redraw()
    End Sub

    Public Sub redraw()
        layer.Invalidate()
    End Sub

    Public Sub hover()
        animeTimer.Start()
    End Sub

    Public Sub removeSprite(sprite As Sprite)
        layer.Controls.Remove(sprite)
        sprite.Dispose()
        redraw()
    End Sub
End Class
