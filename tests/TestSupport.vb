Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test starts from the main window. It is made in the constructor, before the test's own
''' method is compiled: Mono runs the type initializers that a method names (Common's, which makes
''' a Magick.NET object, among them) when it compiles it, and MagickNative.load must come first.
''' </summary>
Public MustInherit Class ProgramTest
    Protected ReadOnly form As Form1

    Protected Sub New()
        form = mainForm()
    End Sub
End Class

''' <summary>
''' The program's start for the tests, the sheets they draw, and the drops they make.
''' </summary>
Module TestSupport
    Public ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "MaPreview.Tests")
    Private started As Boolean

    ''' <summary>
    ''' The main window as the program starts it, from its own folder (config.xml, autoformat.xml and
    ''' フォーマット), with no sprites left from another test.
    ''' </summary>
    Public Function mainForm() As Form1
        If Not started Then
            started = True
            Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            Directory.CreateDirectory(folder)
            MagickNative.load()
        End If
        Dim form As Form1 = Global.MaPreview.My.MyProject.Forms.Form1
        If Not form.Visible Then form.Show()
        form.layer.Controls.Clear()
        Return form
    End Function

    Public Function cellColor(column As Integer, row As Integer, Optional blue As Integer = 90) As Color
        Return Color.FromArgb(255, 30 + column * 60, 30 + row * 50, blue)
    End Function

    ''' <summary>
    ''' A PNG of columns x rows cells of size pixels, each of its own cellColor inside a black border.
    ''' </summary>
    Public Function sheet(name As String, columns As Integer, rows As Integer, size As Integer, Optional border As Integer = 0, Optional blue As Integer = 90) As String
        Dim file As String = Path.Combine(folder, name)
        Using image As New Bitmap(columns * size, rows * size)
            Using g As Graphics = Graphics.FromImage(image)
                For column As Integer = 0 To columns - 1
                    For row As Integer = 0 To rows - 1
                        g.FillRectangle(Brushes.Black, column * size, row * size, size, size)
                        Using brush As New SolidBrush(cellColor(column, row, blue))
                            g.FillRectangle(brush, column * size + border, row * size + border, size - border * 2, size - border * 2)
                        End Using
                    Next
                Next
            End Using
            image.Save(file, ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' A format file written beside the sheets, read as the program reads one.
    ''' </summary>
    Public Function format(name As String, xml As String) As XmlFormat
        Dim file As String = Path.Combine(folder, name)
        IO.File.WriteAllText(file, "<?xml version=""1.0"" encoding=""utf-8""?>" & xml)
        Return XmlModule.getFormat(file)
    End Function

    ''' <summary>
    ''' A format for 3 x 4 cells of 32 that trims 2 off every side and sets its frames a cell of 40
    ''' apart: frame a walks row 1 (往復), frame b row 4 (一周).
    ''' </summary>
    Public Function trimmedFormat() As XmlFormat
        Return format("trimmed.xml",
            "<XmlFormat><Name>t</Name><Comment>c</Comment><Settings><Type>sprite</Type>" &
            "<Cell width=""40"" height=""40"" /><SplitX>3</SplitX><SplitY>4</SplitY><SplitMethod>分割</SplitMethod>" &
            "<Trim side=""2"" top=""2"" bottom=""2"" /></Settings><Frames>" &
            "<Frame name=""a"" x=""1"" y=""1""><FrameParts><FramePart x=""1"" y=""1"" direction=""横方向"" method=""往復"" steps=""1"" pattern=""3"" /></FrameParts></Frame>" &
            "<Frame name=""b"" x=""2"" y=""2""><FrameParts><FramePart x=""1"" y=""4"" direction=""横方向"" method=""一周"" steps=""1"" pattern=""3"" /></FrameParts></Frame>" &
            "</Frames></XmlFormat>")
    End Function

    Public ReadOnly Property walkFormat As String
        Get
            Return Directory.GetCurrentDirectory() & "\フォーマット\キャラクター\歩行.xml"
        End Get
    End Property

    ''' <summary>
    ''' Drops the file on the main window's layer at a point of the layer, as the desktop does, and
    ''' returns the top sprite.
    ''' </summary>
    Public Function drop(form As Form1, file As String, at As Point) As Sprite
        Dim onScreen As Point = form.layer.PointToScreen(at)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        raise(form.layer, "OnDragDrop", New DragEventArgs(data, 0, onScreen.X, onScreen.Y, DragDropEffects.Copy, DragDropEffects.Copy))
        Return form.layer.Controls.OfType(Of Sprite)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Holds Shift down, or lets it go, in Mono's record of the keyboard, which Control.ModifierKeys
    ''' reads; a window's key messages set it the same way.
    ''' </summary>
    Public Sub holdShift(down As Boolean)
        Dim keyboard As Object = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim keys As Byte() = keyboard.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(keyboard)
        keys(Windows.Forms.Keys.ShiftKey) = If(down, &H80, 0)
    End Sub

    ''' <summary>
    ''' Raises a control's or a timer's event through its protected On... method, as its window's
    ''' messages do.
    ''' </summary>
    Public Sub raise(source As Object, method As String, args As EventArgs)
        source.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(source, New Object() {args})
    End Sub
End Module

''' <summary>
''' Answers the modal windows that open while a test runs: message boxes are recorded and answered
''' with Answer; another window goes to the handler, or is recorded and closed when there is none.
''' A failure inside the handler closes the window and is thrown again at Dispose. Message boxes
''' have a timer of their own, since one can open while the handler runs.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Opened As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Private ReadOnly handler As Action(Of Form)
    Private ReadOnly seen As New HashSet(Of Form)
    Private failure As Exception
    Private WithEvents boxes As New Timer With {.Interval = 50}
    Private WithEvents windows As New Timer With {.Interval = 50}

    Public Sub New(Optional handler As Action(Of Form) = Nothing)
        Me.handler = handler
        boxes.Start()
        windows.Start()
    End Sub

    Private Function opening(messageBoxes As Boolean) As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().Where(
            Function(window) window.Modal AndAlso (window.GetType().Name = "MessageBoxForm") = messageBoxes AndAlso seen.Add(window)).ToList()
    End Function

    Private Sub answerMessageBoxes() Handles boxes.Tick
        For Each box As Form In opening(True)
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.DialogResult = Answer
        Next
    End Sub

    Private Sub handleWindows() Handles windows.Tick
        For Each window As Form In opening(False)
            Opened.Add(window.Name)
            Try
                If handler Is Nothing Then window.Close() Else handler(window)
            Catch ex As Exception
                failure = ex
                window.Close()
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        boxes.Dispose()
        windows.Dispose()
        If failure IsNot Nothing Then Throw New Exception("in " & Opened.Last() & ": " & failure.Message, failure)
    End Sub
End Class
