' Holds application-wide settings as shared fields with built-in defaults, which init overwrites
' from a loaded XmlConfig. Each value is taken only when it passes its own test (above 1, above 0,
' or a minimum window size), so out-of-range entries keep the default. READ_SETTINGS gives
' ImageMagick reads a transparent background. A second init call appends the configured folders to
' EXPANT_FOLDERS again.
Imports ImageMagick
Public Class Common
    Public Shared OUTPUT_PATH As String
    Public Shared SPEED_MAX As Integer = 8
    Public Shared SCALE_MAX As Integer = 6
    Public Shared INTERVAL As Integer = 60
    Public Shared GRIDX As Integer = 32
    Public Shared GRIDY As Integer = 32
    'ウィンドウ
    Public Shared WINDOW_WIDTH As Integer = 320
    Public Shared WINDOW_HEIGHT As Integer = 320
    Public Shared EXPANT_FOLDERS As New List(Of Folder)
    Public Shared SHOWTASCBARICON As Boolean = True

    Public Shared GIF_FRAMERATE As Integer = 30

    Public Shared READ_SETTINGS As New MagickReadSettings

    ''' <summary>
    ''' config.Grid and config.Window must be set, because getGridSize and getWindowSize read their
    ''' properties directly.
    ''' </summary>
    Friend Shared Sub init(config As XmlConfig)
        READ_SETTINGS.BackgroundColor = MagickColor.FromRgba(0, 0, 0, 0)

        If config.maximunSpeed > 1 Then
            SPEED_MAX = config.maximunSpeed
        End If
        If config.maximunScale > 1 Then
            SCALE_MAX = config.maximunScale
        End If
        If config.Folders IsNot Nothing Then
            For Each folderSetting As XmlFolder In config.Folders
                Dim f As New Folder
                f.name = folderSetting.name
                ' Only the exact lowercase "true" expands; "True" or a missing attribute gives
                ' False.
                f.expandAll = "true".Equals(folderSetting.expandAll)
                EXPANT_FOLDERS.Add(f)
            Next
        End If
        If config.getGridSize.X > 0 Then
            GRIDX = config.getGridSize.X
        End If
        If config.getGridSize.Y > 0 Then
            GRIDY = config.getGridSize.Y
        End If
        If config.Interval > 0 Then
            INTERVAL = config.Interval
        End If
        If config.Framerate > 0 Then
            GIF_FRAMERATE = config.Framerate
        End If
        ' Unlike the other fields, this always overwrites the default, so a missing TaskBarIcon
        ' element (read as 0) hides the icon.
        SHOWTASCBARICON = IIf(config.showTaskBar > 0, True, False)
        ' A width of 150 is below 196 and leaves WINDOW_WIDTH at 320; heights below 128 are
        ' ignored the same way.
        If config.getWindowSize.X >= 196 Then
            WINDOW_WIDTH = config.getWindowSize.X
        End If
        If config.getWindowSize.Y >= 128 Then
            WINDOW_HEIGHT = config.getWindowSize.Y
        End If

        If System.IO.Directory.Exists(config.outputPath) Then
            OUTPUT_PATH = config.outputPath
        Else
            OUTPUT_PATH = System.IO.Directory.GetCurrentDirectory()
        End If
    End Sub
End Class
