''' <summary>
''' Builds Color values from a "'*'"-separated colour string, optionally picked out of a
''' Chr(6)-separated list through taltelixcommon.pfPara2ColorDataIndex. It also returns a random
''' opaque colour.
''' </summary>
Public Class ClsColor

    ''' <summary>
    ''' 色の値の文字列からColorを作る
    ''' </summary>
    ''' <param name="ColorData">     色の値の文字列（'*'区切りの値の並び）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ColorData2Color(ByVal ColorData As String) As Color

        ' An empty string gives black and is never split.
        If ColorData = "" Then
            Return Color.Black
        End If

        Dim data() As String
        Dim ColorValue As String
        ' With a Chr(6) list, only the entry found by the index lookup is split on "'*'".
        If ColorData.IndexOf(Chr(6)) >= 0 Then
            data = Split(ColorData, Chr(6))

            Dim ndx As Integer = taltelixcommon.pfPara2ColorDataIndex(data, "")
            If ndx >= 0 Then
                ColorValue = data(ndx)
                data = Split(ColorValue, "'*'")
            End If
        Else
            data = Split(ColorData, "'*'")
        End If

        Dim int_a, int_r, int_g, int_b As Integer

        ' Element 0 is skipped; elements 1 to 4 are alpha, red, green and blue. CInt throws on
        ' text that is not a number or when there are fewer than five parts.
        int_a = CInt(data(1))
        int_r = CInt(data(2))
        int_g = CInt(data(3))
        int_b = CInt(data(4))

        Dim colr As System.Drawing.Color
        colr = Color.FromArgb(int_a, int_r, int_g, int_b)
        Return colr

    End Function

    ''' <summary>
    ''' ランダムな色を選択する
    ''' </summary>
    ''' <returns>色</returns>
    ''' <remarks></remarks>
    Public Function RandomColor() As Color

        Dim rnd As New Random()
        ' rnd.Next(255) returns 0 to 254, so no channel reaches 255, and alpha is 255.
        Dim col As Color = Color.FromArgb(rnd.Next(255), rnd.Next(255), rnd.Next(255))
        Return col

    End Function

End Class
