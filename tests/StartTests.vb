Imports System.IO

''' <summary>
''' Checks that the main window and Common's limits come from the program's config at startup, and
''' that Common.init keeps its current values when a config gives ones out of range.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub MainWindowTakesItsSettingsFromConfig()
        Assert.Equal(New Size(480, 360), form.Size)
        Assert.True(form.ShowInTaskbar)
        Assert.True(form.animeTimer.Enabled)
        Assert.Equal(50, form.animeTimer.Interval)
        Assert.Equal(New Point(16, 16), New Point(Common.GRIDX, Common.GRIDY))
        Assert.Equal(4, Common.SCALE_MAX)
        Assert.Equal(6, Common.SPEED_MAX)
        Assert.Equal(20, Common.GIF_FRAMERATE)
        ' An output folder that doesn't exist falls back to the current directory.
        Assert.Equal(Directory.GetCurrentDirectory(), Common.OUTPUT_PATH)
        Assert.Contains(Common.EXPANT_FOLDERS, Function(f) f.name = "キャラクター" AndAlso f.expandAll)
    End Sub

    <Fact>
    Public Sub ConfigValuesOutOfRangeKeepTheCurrentOnes()
        ' Each value here sits below what init accepts: a 195 x 127 window, an empty grid, and
        ' maxima of 1.
        Dim config As New XmlConfig With {
            .Window = New WindowSetting With {.Width = 195, .Height = 127},
            .Grid = New GridSetting, .maximunScale = 1, .maximunSpeed = 1,
            .Folders = New List(Of XmlFolder) From {New XmlFolder With {.name = "x", .expandAll = "True"}}}
        Try
            Common.init(config)
            Assert.Equal(New Point(480, 360), New Point(Common.WINDOW_WIDTH, Common.WINDOW_HEIGHT))
            Assert.Equal(New Point(16, 16), New Point(Common.GRIDX, Common.GRIDY))
            Assert.Equal(4, Common.SCALE_MAX)
            Assert.Equal(6, Common.SPEED_MAX)
            ' Unlike the sizes it rejects, init still turns the taskbar flag off for this config.
            Assert.False(Common.SHOWTASCBARICON)
            Assert.False(Common.EXPANT_FOLDERS.Last().expandAll)
        Finally
            ' Common is shared by every test through the one main window, so the flag is put back
            ' even when an assertion fails.
            Common.SHOWTASCBARICON = True
        End Try
    End Sub
End Class
