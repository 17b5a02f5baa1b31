' Trim margins from the top, side, left, right and bottom attributes, each 0 when absent.
Imports System.Xml.Serialization
Public Class XmlTrim
    <XmlAttribute("top")>
    Public Property top As Integer = 0
    <XmlAttribute("side")>
    Public Property side As Integer = 0
    <XmlAttribute("left")>
    Public Property left As Integer = 0
    <XmlAttribute("right")>
    Public Property right As Integer = 0
    <XmlAttribute("bottom")>
    Public Property bottom As Integer = 0
End Class
