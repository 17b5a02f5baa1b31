' Plain data classes map to and from XML through XmlSerializer. A frame carries a name, a
' position, a move offset and a list of parts, and each part carries a position, direction,
' method, steps and pattern. Frame and part values are written as XML attributes. An assessment
' holds a list of auto-format records whose path pieces and format file name are written as child
' elements. No class holds logic or checks its values.
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' XmlSerializer needs the public parameterless constructor below to create instances while
''' reading.
''' </summary>
Public Class XmlFrame
    Private _name As String
    Private _x As Integer
    Private _y As Integer
    Private _moveX As Integer
    Private _moveY As Integer

    ''' <summary>
    ''' Integer fields already start at zero, so these assignments add nothing. FrameParts is left
    ''' as Nothing, so code that builds a frame by hand must assign a list before adding parts.
    ''' </summary>
    Public Sub New()
        moveX = 0
        moveY = 0
    End Sub

    ''' <summary>
    ''' XmlSerializer leaves out an attribute whose string is Nothing, so an unnamed frame is
    ''' written with no name attribute.
    ''' </summary>
    <XmlAttribute("name")>
    Public Property name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    <XmlAttribute("x")>
    Public Property x As Integer
        Get
            Return _x
        End Get
        Set(value As Integer)
            _x = value
        End Set
    End Property
    <XmlAttribute("y")>
    Public Property y As Integer
        Get
            Return _y
        End Get
        Set(value As Integer)
            _y = value
        End Set
    End Property
    ''' <summary>
    ''' Integer attributes are always written, including zeros, because no default value is
    ''' declared.
    ''' </summary>
    <XmlAttribute("moveX")>
    Public Property moveX As Integer
        Get
            Return _moveX
        End Get
        Set(value As Integer)
            _moveX = value
        End Set
    End Property
    <XmlAttribute("moveY")>
    Public Property moveY As Integer
        Get
            Return _moveY
        End Get
        Set(value As Integer)
            _moveY = value
        End Set
    End Property
    ''' <summary>
    ''' XmlArray and XmlArrayItem nest each part inside a wrapper, as in a FrameParts element
    ''' containing FramePart elements.
    ''' </summary>
    Private _FrameParts As List(Of XmlFramePart)
    <XmlArray("FrameParts")>
    <XmlArrayItem("FramePart")>
    Public Property FrameParts As List(Of XmlFramePart)
        Get
            Return _FrameParts
        End Get
        Set(value As List(Of XmlFramePart))
            _FrameParts = value
        End Set
    End Property
End Class
''' <summary>
''' Every value is an attribute of the FramePart element. The direction and method strings pass
''' through unchecked.
''' </summary>
Public Class XmlFramePart
    Private _x As Integer
    Private _y As Integer
    Private _direction As String
    Private _method As String
    Private _steps As Integer
    Private _pattern As Integer

    <XmlAttribute("x")>
    Public Property x As Integer
        Get
            Return _x
        End Get
        Set(value As Integer)
            _x = value
        End Set
    End Property
    <XmlAttribute("y")>
    Public Property y As Integer
        Get
            Return _y
        End Get
        Set(value As Integer)
            _y = value
        End Set
    End Property
    <XmlAttribute("direction")>
    Public Property direction As String
        Get
            Return _direction
        End Get
        Set(value As String)
            _direction = value
        End Set
    End Property
    <XmlAttribute("method")>
    Public Property method As String
        Get
            Return _method
        End Get
        Set(value As String)
            _method = value
        End Set
    End Property
    <XmlAttribute("steps")>
    Public Property steps As Integer
        Get
            Return _steps
        End Get
        Set(value As Integer)
            _steps = value
        End Set
    End Property
    <XmlAttribute("pattern")>
    Public Property pattern As Integer
        Get
            Return _pattern
        End Get
        Set(value As Integer)
            _pattern = value
        End Set
    End Property
End Class
''' <summary>
''' With no root attribute, the root element takes the class name, and it contains an AutoFormat
''' wrapper of Format items.
''' </summary>
Public Class XmlFormatAssessment
    Private _Formats As List(Of XmlAutoFormat)
    <XmlArray("AutoFormat")>
    <XmlArrayItem("Format")>
    Public Property Formats As List(Of XmlAutoFormat)
        Get
            Return _Formats
        End Get
        Set(value As List(Of XmlAutoFormat))
            _Formats = value
        End Set
    End Property
End Class
''' <summary>
''' Unlike the frame classes, every value here is a child element rather than an attribute.
''' </summary>
Public Class XmlAutoFormat
    Private _FullPath As String
    Private _Directory As String
    Private _FileName As String
    Private _FileExtension As String
    Private _FormatFileName As String
    ''' <summary>
    ''' The element name differs from the property name, so XML read into FullPath must use
    ''' FolderPath.
    ''' </summary>
    <XmlElement("FolderPath")>
    Public Property FullPath As String
        Get
            Return _FullPath
        End Get
        Set(value As String)
            _FullPath = value
        End Set
    End Property
    <XmlElement("Directory")>
    Public Property Directory As String
        Get
            Return _Directory
        End Get
        Set(value As String)
            _Directory = value
        End Set
    End Property
    ''' <summary>
    ''' The FileName and FileExtension properties map to the Name and Extension elements.
    ''' </summary>
    <XmlElement("Name")>
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value
        End Set
    End Property
    <XmlElement("Extension")>
    Public Property FileExtension As String
        Get
            Return _FileExtension
        End Get
        Set(value As String)
            _FileExtension = value
        End Set
    End Property
    <XmlElement("FormatFile")>
    Public Property FormatFileName As String
        Get
            Return _FormatFileName
        End Get
        Set(value As String)
            _FormatFileName = value
        End Set
    End Property
End Class
