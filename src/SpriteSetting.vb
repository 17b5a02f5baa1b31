''' <summary>
''' Marked Serializable so the whole preview configuration can go through the .NET serialization
''' formatters; any member added later must itself be serializable.
''' </summary>
<Serializable>
Public Class SpriteSetting

  Public Property intSpriteType As Integer

  Public Property intCurPattern As Integer = 0

  Public Property intColumn As Integer = 2

  Public Property intSprW As Integer = 3

  Public Property intSprH As Integer = 4

  ''' <summary>
  ''' プレビュー種類
  ''' </summary>
  Public Property intPatternMode As Integer = 1

  ''' <summary>
  ''' プレビュー実行状態
  ''' </summary>
  Public Property intAnime As Integer = 0

  ''' <summary>
  ''' プレビュー待機状態
  ''' </summary>
  Public Property intTaiki As Integer = 0

  ''' <summary>
  ''' プレビュー倍易度数
  ''' </summary>
  Public Property intZoom As Integer = 1

  ''' <summary>
  ''' プレビュー表示方向
  ''' </summary>
  Public Property intHow As Integer = 0

  ''' <summary>
  ''' SpriteStudio6Ｄデータ パス
  ''' </summary>
  Public Property strSavePath As String

  Public Property intLeft As Integer = 0
  Public Property intTop As Integer = 0
  Public Property intInterval As Integer = 256
  Public Property intOpacity As Integer = 255
End Class
