Imports ImageMagick
''' <summary>
''' A layered file (PSD) reads as its merged preview followed by its layers; a hidden layer has
''' Compose set to No.
''' </summary>
Module ImageCollectionUtility

    ''' <summary>
    ''' Drops the merged preview, the first image. With keepSingleImage, a file of one image (a PNG)
    ''' keeps it.
    ''' </summary>
    Public Sub RemovePreviewLayer(images As MagickImageCollection, keepSingleImage As Boolean)
        If images.Count > 1 Or Not keepSingleImage Then
            images(0).Dispose()
            images.RemoveAt(0)
        End If
    End Sub

    Public Sub RemoveInvisibleLayers(images As MagickImageCollection)
        For Each layer In images.Where(Function(image) image.Compose = CompositeOperator.No).ToList()
            images.Remove(layer)
            layer.Dispose()
        Next
    End Sub
End Module
