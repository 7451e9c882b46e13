''' <summary>
''' Converts fonts between Font objects and a "'*'"-joined description string, which FontData writes
''' and Para2Font reads. Para2Font finds the fontdata entry with pfParaFontIndex, splits it, and
''' passes the name, size and style to CreateFont. That way the scale factor held in m_fontscale is
''' applied once per font created. FontScaleChange applies the same factor to an existing Font. Set
''' FontScale before creating fonts, because fonts already made are not updated.
''' </summary>
Public Class ClsFont

    ''' <summary>
    ''' 文字サイズ拡大表示用
    ''' </summary>
    ''' <remarks>フォントの大きさを変更するために利用</remarks>
    Private m_fontscale As Single
    Public Sub New()
        m_fontscale = 1
    End Sub

    ''' <summary>
    ''' 文字サイズを取得・設定する
    ''' </summary>
    ''' <value>文字サイズ</value>
    ''' <returns></returns>
    Public Property FontScale() As Single
        Get
            Return m_fontscale
        End Get
        Set(ByVal value As Single)
            ' Zero or negative values are ignored, so the scale stays at or above its last
            ' positive value.
            If value > 0 Then
                m_fontscale = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' 文字列からフォント情報をFontに変換する
    ''' </summary>
    ''' <param name="para">     フォント情報の文字列</param>
    ''' <returns></returns>
    Public Function Para2Font(ByVal para() As String) As Drawing.Font
        Try
            Dim ndx As Integer
            Dim mojistylei As Integer

            ndx = pfParaFontIndex(para)

            If ndx >= 0 Then

                ' For example, FontData("Arial", 10, FontStyle.Bold) gives
                ' "''fontdata'''*'Arial'*'10'*'Bold". Splitting it yields the tag, the family, the
                ' size and the style at indexes 0 to 3.
                Dim data() As String = Split(para(ndx), "'*'")

                Dim familyName As String
                Dim fontSize As Single
                Dim fntStyle As FontStyle
                familyName = data(1)

                If m_fontscale > 1 Then
                    m_fontscale = m_fontscale
                End If

                ' CreateFont applies the scale.
                fontSize = CSng(data(2))

                ' Enum.Parse accepts combined names such as "Bold, Italic", the form
                ' FontStyle.ToString writes.
                mojistylei = CInt([Enum].Parse(GetType(FontStyle), data(3)))
                fntStyle = CType(mojistylei, FontStyle)

                Return CreateFont(familyName, fontSize, fntStyle)

            End If

            Return Nothing

        Catch ex As Exception
            ' Any failure to parse or build the font gives Nothing, so callers must check the
            ' result.
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' フォント情報の文字列を作る (Para2Font が読む形)
    ''' </summary>
    ''' <param name="familyName">     フォント名</param>
    ''' <param name="fontSize">     フォントサイズ</param>
    ''' <param name="fontStyle">     フォントスタイル</param>
    ''' <returns>''fontdata'''*'名前'*'サイズ'*'スタイル</returns>
    Public Function FontData(ByVal familyName As String, ByVal fontSize As Single, ByVal fontStyle As FontStyle) As String
        Return Join({"''fontdata''", familyName, fontSize.ToString, fontStyle.ToString}, "'*'")
    End Function

    Private Function pfParaFontIndex(ByVal para_sArray() As String) As Integer

        Return taltelixcommon.pfParaStringDataIndex(para_sArray, "''fontdata''")

    End Function

    ''' <summary>
    ''' フォントを作る
    ''' </summary>
    ''' <param name="familyName">     フォント名</param>
    ''' <param name="fontSize">     フォントサイズ</param>
    ''' <param name="fontStyle">     フォントスタイル</param>
    ''' <returns></returns>
    Public Function CreateFont(ByVal familyName As String, ByVal fontSize As Single, ByVal fontStyle As FontStyle) As Drawing.Font

        ' For example, size 10 with scale 1.5 gives a 15-point font.
        Return New Font(familyName, fontSize * m_fontscale, fontStyle)

    End Function

    ''' <summary>
    ''' 指定されたフォントのスケールを調整する
    ''' </summary>
    ''' <param name="fnt">     フォント</param>
    ''' <returns></returns>
    Public Function FontScaleChange(ByVal fnt As Font) As Drawing.Font

        ' A font that already came from CreateFont would be scaled a second time here.
        Return New Font(fnt.Name, fnt.Size * m_fontscale, fnt.Style)

    End Function

End Class
