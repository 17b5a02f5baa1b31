' Window size from width and height attributes, read through XmlConfig.getWindowSize.
Imports System.Xml.Serialization
Public Class WindowSetting
    <XmlAttribute("width")>
    Public Property Width As Integer
    <XmlAttribute("height")>
    Public Property Height As Integer
End Class
