' Serializable record of one saved setup: a list of SpriteSetting entries, a window size, two
' flags and a background string; each property just reads or writes its backing field without
' checks.
Imports System.Xml.Serialization

''' <summary>
''' This attribute lets formatter-based serialization include the private fields, while XML
''' serialization uses the public properties.
''' </summary>
<System.Serializable()>
Public Class SaveFile

    ''' <summary>
    ''' Stays Nothing until settingList is assigned, because the class never creates the list
    ''' itself.
    ''' </summary>
    Private _settingList As List(Of SpriteSetting)
    Private _windowSize As Size
    Private _blTopMost As Boolean
    Private _blFixed As Boolean
    Private _background As String

    Public Property settingList As List(Of SpriteSetting)
        Get
            Return _settingList
        End Get
        Set(value As List(Of SpriteSetting))
            _settingList = value
        End Set
    End Property

    Public Property windowSize As Size
        Get
            Return _windowSize
        End Get
        Set(value As Size)
            _windowSize = value
        End Set
    End Property

    Public Property blTopMost As Boolean
        Get
            Return _blTopMost
        End Get
        Set(value As Boolean)
            _blTopMost = value
        End Set
    End Property

    Public Property blFixed As Boolean
        Get
            Return _blFixed
        End Get
        Set(value As Boolean)
            _blFixed = value
        End Set
    End Property

    Public Property background As String
        Get
            Return _background
        End Get
        Set(value As String)
            _background = value
        End Set
    End Property

End Class
