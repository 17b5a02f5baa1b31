' Chooses a format file name for an image path from rules loaded from autoformat.xml in the
' current working directory. A rule matches when each of its nonempty regexes finds its part: name
' without extension, extension with its dot, parent directory, full path. find returns the first
' match's FormatFileName, else an empty string.
Imports System.Text.RegularExpressions
Public Class AutoFormat

    Private formats As New List(Of XmlAutoFormat)

    Sub New()
        Dim xmlpath As String = System.IO.Directory.GetCurrentDirectory() & "\autoformat.xml"
        'XMLオートフォーマット
        If System.IO.File.Exists(xmlpath) Then
            Dim formatFile As XmlFormatAssessment = XmlModule.getAutoformat(xmlpath)
            formats = formatFile.Formats

        End If

    End Sub

    Public Function find(filename As String) As String
        Dim formatname As String = ""
        Dim dirinfo As System.IO.DirectoryInfo = System.IO.Directory.GetParent(filename)
        For Each fm As XmlAutoFormat In formats
            ' Patterns are unanchored, so a FileExtension of "png" matches ".png" and also
            ' ".pngx".
            If (fm.FileName = "" Or Regex.IsMatch(System.IO.Path.GetFileNameWithoutExtension(filename), fm.FileName)) _
            And (fm.FileExtension = "" Or Regex.IsMatch(System.IO.Path.GetExtension(filename), fm.FileExtension)) _
            And (fm.Directory = "" Or Regex.IsMatch(dirinfo.FullName, fm.Directory)) _
            And (fm.FullPath = "" Or Regex.IsMatch(filename, fm.FullPath)) Then
                formatname = fm.FormatFileName
                Exit For

            End If

        Next
        Return formatname

    End Function

End Class
