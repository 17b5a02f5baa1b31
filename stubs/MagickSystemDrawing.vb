' Stand-in for Magick.NET.SystemDrawing, which no registry here serves: the conversions between
' System.Drawing bitmaps and Magick.NET images that the program calls, done through an in-memory PNG.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.CompilerServices
Imports ImageMagick

Public Module MagickSystemDrawing

    <Extension()>
    Public Function ToBitmap(image As IMagickImage(Of Byte)) As Bitmap
        Using stream As New MemoryStream(image.ToByteArray(MagickFormat.Png32))
            Using decoded As New Bitmap(stream)
                Return New Bitmap(decoded)
            End Using
        End Using
    End Function

    <Extension()>
    Public Function ToMagickImage(bitmap As Bitmap) As MagickImage
        Using stream As New MemoryStream()
            bitmap.Save(stream, ImageFormat.Png)
            stream.Position = 0
            Return New MagickImage(stream)
        End Using
    End Function
End Module
