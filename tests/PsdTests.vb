Imports System.IO
Imports ImageMagick

Public Class PsdTests
    Inherits ProgramTest

    ''' <summary>
    ''' A PSD whose merged preview is green, over a red layer and a blue one that is hidden and lies
    ''' over the red, each with its transparency. ImageMagick doesn't write a layer hidden, so the
    ''' PSD flag is set in the file.
    ''' </summary>
    Private Shared Function layeredPsd() As String
        Dim file As String = Path.Combine(folder, "layers.psd")
        Using layers As New MagickImageCollection()
            For Each layer As MagickImage In {New MagickImage(MagickColors.Lime, 40, 20), New MagickImage(MagickColors.Red, 40, 20), New MagickImage(MagickColors.Blue, 20, 20)}
                layer.Alpha(AlphaOption.Opaque)
                layers.Add(layer)
            Next
            layers.Write(file)
        End Using
        Dim bytes As Byte() = IO.File.ReadAllBytes(file)
        ' The blue layer's record: its blend signature, key, opacity and clipping, then its flags.
        Dim record As Integer = Text.Encoding.ASCII.GetString(bytes).LastIndexOf("8BIM", StringComparison.Ordinal)
        bytes(record + 10) = bytes(record + 10) Or CByte(2)
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    <Fact>
    Public Sub PsdShowsItsVisibleLayersOrItsMergedPreview()
        Dim anime As New AnimeSprite(layeredPsd())
        Assert.False(anime.enablePreviewLayer)
        Assert.Equal(Color.FromArgb(255, 255, 0, 0), anime.SourceImage.GetPixel(5, 5))

        anime.enablePreviewLayer = True
        Assert.Equal(Color.FromArgb(255, 0, 255, 0), anime.getBitmap().GetPixel(5, 5))

        ' A PSD of one image, with no layers, keeps it.
        Dim flat As String = Path.Combine(folder, "flat.psd")
        Using image As New MagickImage(MagickColors.Red, 8, 6)
            image.Settings.SetDefine(MagickFormat.Psd, "write-layers", "false")
            image.Write(flat)
        End Using
        Assert.Equal(New Size(8, 6), New AnimeSprite(flat).SourceImage.Size)
    End Sub

    <Fact>
    Public Sub DialogOffersThePreviewLayerForAPsdOnlyAndTheSpriteShowsIt()
        Dim visible As New List(Of Boolean)
        Using dialogs As New Dialogs(
            Sub(window)
                Dim dialog As SpriteForm = window
                visible.Add(dialog.enablePreviewLayer.Visible)
                If Not dialog.enablePreviewLayer.Visible Then
                    dialog.btnCancel.PerformClick()
                    Return
                End If
                dialog.TreeView.SelectedNode = dialog.TreeView.Nodes.Find(walkFormat, True).Single()
                dialog.enablePreviewLayer.Checked = True
                dialog.btnOk.PerformClick()
            End Sub)
            drop(form, sheet("hero_png.png", 3, 4, 32), New Point(50, 50))
            drop(form, layeredPsd(), New Point(50, 50))
        End Using
        Assert.Equal({False, True}, visible)
        ' The sprite shows the merged preview, green, instead of the red layer.
        Assert.Equal(Color.FromArgb(255, 0, 255, 0), form.layer.Controls.Cast(Of Sprite)().Single().output.GetPixel(2, 2))
    End Sub
End Class
