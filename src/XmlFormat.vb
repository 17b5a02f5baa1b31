' Serializable description of one format: its settings plus the XmlFrame entries inside a Frames
' container element.
Imports System.Xml.Serialization

Public Class XmlFormat
    Public Property XMLfilepath As String
    Public Property Name As String
    Public Property Comment As String
    <XmlElement("Settings")>
    Public Property Settings As FormatSettings
    <XmlArray("Frames")> 'コンテナにつける
    <XmlArrayItem("Frame")> 'アイテムにつける
    Public Property Frames As List(Of XmlFrame)

End Class
