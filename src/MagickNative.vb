Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Under Mono on Linux, Magick.NET's native library carries its own GLib, cairo and fontconfig, and
''' they clash with the copies that libgdiplus loads, whichever comes first. So GDI+ is started
''' first, and the native library is then opened bound to its own copies (RTLD_DEEPBIND) before
''' Magick.NET opens it. Elsewhere this does nothing.
''' </summary>
Public Module MagickNative
    Private Declare Function dlopen Lib "libdl.so.2" (file As String, flags As Integer) As IntPtr
    Private Const RTLD_NOW As Integer = 2
    Private Const RTLD_DEEPBIND As Integer = 8

    Public Sub load()
        If Type.GetType("Mono.Runtime") Is Nothing OrElse Environment.OSVersion.Platform <> PlatformID.Unix Then
            Return
        End If
        Using New Bitmap(1, 1)
        End Using
        Dim native As String = "libMagick.Native-Q8-" & If(RuntimeInformation.ProcessArchitecture = Architecture.Arm64, "arm64", "x64") & ".dll.so"
        dlopen(Path.Combine(Path.GetDirectoryName(GetType(ImageMagick.MagickImage).Assembly.Location), native), RTLD_NOW Or RTLD_DEEPBIND)
    End Sub
End Module
