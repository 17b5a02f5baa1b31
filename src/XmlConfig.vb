' Root of the XML configuration read through XmlSerializer, mapping elements such as wait,
' maxScale and AnimeGIFframerate onto the properties Common.init reads. Missing integer elements
' stay 0, which init treats as keeping its defaults; a missing Window or Grid element leaves that
' property Nothing, and then getWindowSize or getGridSize throws.
Imports System.Xml.Serialization
<XmlRoot("Config")>
Public Class XmlConfig
    <XmlElement("Window")>
    Public Property Window As WindowSetting
    <XmlElement("Grid")>
    Public Property Grid As GridSetting
    <XmlElement("TaskBarIcon")>
    Public Property showTaskBar As Integer
    <XmlElement("wait")>
    Public Property Interval As Integer
    <XmlElement("maxScale")>
    Public Property maximunScale As Integer
    <XmlElement("maxSpeed")>
    Public Property maximunSpeed As Integer

    <XmlArray("Folders")>
    <XmlArrayItem("Folder")>
    Public Property Folders As List(Of XmlFolder)

    <XmlElement("AnimeGIFframerate")>
    Public Property Framerate As Integer

    <XmlElement("outputFolder")>
    Public Property outputPath As String

    Public Function getGridSize() As Point
        Return New Point(Grid.GridX, Grid.GridY)

    End Function
    Public Function getWindowSize() As Point
        Return New Point(Window.Width, Window.Height)
    End Function

End Class
