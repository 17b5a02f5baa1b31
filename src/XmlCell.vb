' Cell width and height attributes, both 0 when absent.
Imports System.Xml.Serialization
Public Class XmlCell
    <XmlAttribute("width")>
    Public Property width As Integer = 0
    <XmlAttribute("height")>
    Public Property height As Integer = 0
End Class
