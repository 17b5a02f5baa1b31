''' <summary>
''' Exception that shows its message in a message box as soon as it is built, except through the
''' parameterless and serialization constructors. ID-based messages come from a shared table that
''' setMessages fills, so it must run first; the lookup has no fallback. Inside this project the
''' unqualified name refers to this class, not the framework's SystemException.
''' </summary>
Public Class SystemException
    Inherits Exception

    Private Shared EMG As New Hashtable

    ''' <summary>
    ''' Messages mark their argument with %val%; ERR_SPLITSOURCE and ERR_GENERATEIMAGE are only the
    ''' marker, so the parameter becomes the whole message.
    ''' </summary>
    Shared Sub setMessages()
        EMG("ERR_XMLERROR") = "%val%の解析に失敗しました。" & vbNewLine & "ファイル名を確認してください。"
        EMG("ERR_XMLSYNTAXERROR") = "XMLドキュメントを解析できませんでした。" & vbNewLine & "※%val%" & vbNewLine & vbNewLine & "ファイルの中身について、構文チェックしてください。"
        EMG("ERR_XMLFORMAT_SPLITERROR") = "XMLドキュメントのパラメータが不正です。" & vbNewLine & "　SplitMethodに「%val%」は指定できません。" & vbNewLine & _
                                          "　「分割」または「ピクセル単位」を指定してください。" & vbNewLine & vbNewLine & "文字化けの場合：XMLドキュメントの文字コードを「UTF-8」に指定し、保存してください。"
        EMG("ERR_XMLFORMAT_METHODERROR") = "XMLドキュメントのパラメータが不正です。" & vbNewLine & _
                    "　methodに「%val%」は指定できません。" & vbNewLine & "　「往復」「一周」「すべて」を指定してください。"
        EMG("ERR_XMLFORMAT_DIRECTIONERROR") = "XMLドキュメントのパラメータが不正です。" & vbNewLine & _
            "　directionに「%val%」は指定できません。" & vbNewLine & "　「横方向」または「縦方向」を指定してください。"
        EMG("ERR_SPLITSOURCE") = "%val%"
        EMG("ERR_GENERATEIMAGE") = "%val%"

    End Sub

    Sub New()
        MyBase.New()
    End Sub
    Sub New(EMGID As String)
        MyBase.New(CStr(EMG(EMGID)))
        MsgBox(Message)
    End Sub
    Sub New(ByVal EMGID As String, ByVal parameter As String)
        ' Replace substitutes every %val% occurrence, so a message with two markers gets the
        ' parameter twice.
        MyBase.New(CStr(EMG(EMGID)).Replace("%val%", parameter))
        MsgBox(Message)
    End Sub
    ''' <summary>
    ''' The text is used as given, without a table lookup, and inner becomes InnerException.
    ''' </summary>
    Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
        MsgBox(Me.Message)
    End Sub
    Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

End Class
