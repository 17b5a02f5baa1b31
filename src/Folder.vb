''' <summary>
''' Folder name and full-expansion flag, built by Common.init from XmlFolder.
''' </summary>
Public Class Folder
    Public Property name As String
    Public Property expandAll As Boolean
End Class
