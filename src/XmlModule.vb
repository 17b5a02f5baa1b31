Option Explicit On
Option Strict On

Imports System.IO
Imports System.Xml.Serialization

Module XmlModule
    ''' <summary>
    ''' Nothing compares equal to "" in Visual Basic, so both an empty and a Nothing path return
    ''' Nothing without reading a file.
    ''' </summary>
    Public Function getFormat(filepath As String) As XmlFormat
        If filepath = "" Then
            Return Nothing
        End If
        ' Only InvalidOperationException is caught, which is how XmlSerializer reports malformed
        ' XML or content that does not match XmlFormat; a missing or unreadable file throws from
        ' the StreamReader and passes up unchanged.
        Try
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(GetType(XmlFormat))
            Using sr As StreamReader = New StreamReader(filepath)
                Dim obj As Object = serializer.Deserialize(sr)
                ' Returning inside Using still disposes the reader, so the file is closed before
                ' the caller gets the object.
                Return DirectCast(obj, XmlFormat)
            End Using
        Catch ex As InvalidOperationException
            ' The parser exception is replaced, so callers see the code ERR_XMLSYNTAXERROR
            ' together with the parser's message rather than the inner exception.
            Throw New SystemException("ERR_XMLSYNTAXERROR", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads an XmlConfig the same way getFormat reads an XmlFormat: an empty or Nothing path gives
    ''' Nothing, and syntax errors become ERR_XMLSYNTAXERROR.
    ''' </summary>
    Public Function getConfig(filepath As String) As XmlConfig
        If filepath = "" Then
            Return Nothing
        End If
        Try
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(GetType(XmlConfig))
            Using sr As StreamReader = New StreamReader(filepath)
                Dim obj As Object = serializer.Deserialize(sr)
                Return DirectCast(obj, XmlConfig)
            End Using
        Catch ex As InvalidOperationException
            ' Unlike getFormat, this also writes the parser message to the console before
            ' rethrowing.
            Console.WriteLine(ex.Message)
            Throw New SystemException("ERR_XMLSYNTAXERROR", ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern for XmlFormatAssessment, including writing the parser message to the console
    ''' before rethrowing.
    ''' </summary>
    Public Function getAutoformat(filepath As String) As XmlFormatAssessment
        If filepath = "" Then
            Return Nothing
        End If
        Try
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(GetType(XmlFormatAssessment))
            Using sr As StreamReader = New StreamReader(filepath)
                Dim obj As Object = serializer.Deserialize(sr)
                Return DirectCast(obj, XmlFormatAssessment)
            End Using
        Catch ex As InvalidOperationException
            Console.WriteLine(ex.Message)
            Throw New SystemException("ERR_XMLSYNTAXERROR", ex.Message)
        End Try
    End Function
End Module
