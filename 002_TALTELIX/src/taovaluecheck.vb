''' <summary>
''' 入力値のチェック
''' </summary>
''' <remarks></remarks>
Module taovaluecheck

    ''' <summary>
    ''' 入力値チェック関数
    ''' </summary>
    ''' <param name="CheckValue"></param>
    ''' <param name="MinValue">最小値</param>
    ''' <param name="MaxValue">最大値</param>
    ''' <param name="NoValue">入力不許可値ないとき　-1</param>
    ''' <returns>True:問題なし  False: エラーあり</returns>
    ''' <remarks></remarks>
    Friend Function ValueCheck(ByVal CheckValue As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal NoValue As Integer) As Boolean
        Dim v As Integer

        ' Text that is not a whole number returns False with no message.
        If Integer.TryParse(CheckValue, v) = False Then
            Return False
        End If

        ' The empty title is replaced with the default one in the Integer overload, so range
        ' failures found through this path still show a message.
        Return ValueCheck(v, MinValue, MaxValue, NoValue, "")

    End Function

    ''' <summary>
    ''' 入力値チェック関数（整数）
    ''' </summary>
    ''' <param name="CheckValue"></param>
    ''' <param name="MinValue">最小値</param>
    ''' <param name="MaxValue">最大値</param>
    ''' <param name="NoValue">入力不許可値ないとき　-1</param>
    ''' <param name="Title">エラーメッセージタイトル</param>
    ''' <returns>True:問題なし  False: エラーあり</returns>
    ''' <remarks></remarks>
    Friend Function ValueCheck(ByVal CheckValue As Integer, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal NoValue As Integer, ByVal Title As String) As Boolean

        ' The placeholders {0}, {1} and {2} receive the value, the minimum and the maximum through
        ' String.Format.
        Dim Msg As String = "入力値は {0} です" & vbCrLf & "{1} 以上 {2} 以下の値としてください"

        If Title = "" Then
            Title = "整数入力チェック"
        End If
        ' The range is tested before NoValue. With MinValue 1 and MaxValue 10, the value 0 fails
        ' here with "入力値は 0 です". When NoValue is -1 and MinValue is 0 or more, the NoValue branch
        ' cannot be reached.
        If CheckValue < MinValue OrElse CheckValue > MaxValue Then
            If Title <> "" Then
                Msg = String.Format(Msg, CheckValue, MinValue, MaxValue)
                MsgBox(Msg, MsgBoxStyle.Information, Title)
            End If
            Return False
        ElseIf CheckValue = NoValue Then
            ' The extra line is added before formatting, so the placeholders in the first part are
            ' still filled in.
            Msg = Msg & vbCrLf & NoValue.ToString & " は許されません"
            If Title <> "" Then
                Msg = String.Format(Msg, CheckValue, MinValue, MaxValue)
                MsgBox(Msg, MsgBoxStyle.Information, Title)
            End If
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' 入力値チェック関数（Single）
    ''' </summary>
    ''' <param name="CheckValue"></param>
    ''' <param name="MinValue">最小値</param>
    ''' <param name="MaxValue">最大値</param>
    ''' <param name="NoValue">入力不許可値ないとき　－１</param>
    ''' <returns>True:問題なし  False: エラーあり</returns>
    ''' <remarks></remarks>
    Friend Function ValueCheck(ByVal CheckValue As Single, ByVal MinValue As Single, ByVal MaxValue As Single, ByVal NoValue As Single, ByVal Title As String) As Boolean

        If IsNumeric(CheckValue) = False Then
            MsgBox("入力値は " & CheckValue.ToString & " です" & vbCrLf & _
                    " " & "数値を入力ください", MsgBoxStyle.Information, Title)
            Return False
        ElseIf CheckValue < MinValue Then
            MsgBox("入力値は " & CheckValue.ToString & " です" & vbCrLf & _
                   MinValue.ToString & " " & "以上の値としてください", MsgBoxStyle.Information, Title)
            Return False
        ElseIf CheckValue > MaxValue Then
            MsgBox("入力値は " & CheckValue.ToString & " です" & vbCrLf & _
                   MaxValue.ToString & " " & "以下の値としてください", MsgBoxStyle.Information, Title)
            Return False
        ElseIf CheckValue = NoValue Then
            MsgBox("入力値は " & CheckValue.ToString & " です" & vbCrLf & _
                    NoValue.ToString & " は許されません", MsgBoxStyle.Information, Title)
            Return False
        End If
        Return True
    End Function

End Module
