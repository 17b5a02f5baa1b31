' Per-format XML settings: type, cell size, split counts and method, scale, speed and trim; Scale
' and Speed default to 1, Cell and Trim start empty.
Imports System.Xml.Serialization

Public Class FormatSettings
    <XmlElement("Type")>
    Public Property [Type] As String = ""
    <XmlElement("Cell")>
    Public Property Cell As XmlCell = New XmlCell
    Public Property SplitX As Integer
    Public Property SplitY As Integer
    Public Property SplitMethod As String
    Public Property Scale As Integer = 1
    Public Property Speed As Integer = 1
    <XmlElement("Trim")>
    Public Property Trim As XmlTrim = New XmlTrim
End Class
