' Grid size from the x and y attributes, returned through XmlConfig.getGridSize.
Imports System.Xml.Serialization
Public Class GridSetting
    <XmlAttribute("x")>
    Public Property GridX As Integer
    <XmlAttribute("y")>
    Public Property GridY As Integer
End Class
