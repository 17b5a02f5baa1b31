' Folder entry attributes; expandAll stays a string until Common.init compares it.
Imports System.Xml.Serialization
Public Class XmlFolder
    <XmlAttribute("name")>
    Public Property name As String
    <XmlAttribute("expandAll")>
    Public Property expandAll As String
End Class
