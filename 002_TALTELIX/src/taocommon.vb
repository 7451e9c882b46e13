'
' 2009/05/01  taoPreviewData.PrinterNameCheck()
'                  プリンテナ名がブランクの時は , 既定のプリンタ名を採用()
'
Imports System.Drawing.Printing
Imports System.Collections
Imports System.Collections.Generic
Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Imports System.Drawing
Imports System.Windows.Forms

Module taocommon
    '----------------------------------------------------------------------------------------
    ' 関数名 : FontSize25
    ' 機能 : "1.25倍したサイズのフォントでの 大きすぎてエラー"を
    '          避けるため、0.25小さくする
    ' 引数 :   fontsize   単精度浮動小数         評価するフォントサイズ
    '          戻り値 :    単精度浮動小数         評価後のフォントサイズ 
    ' 機能説明 :
    '           '----------------------------------------------------------'
    '           指定されたフォントサイズが"1.25倍したエラー"になるか判別
    '           なるとき、喃小点を切捨てて整数サイズにする                '
    '           '----------------------------------------------------------'
    ' 備考 : フォントの FontSize プロパティは単精度浮動小数なので、整数にする
    ' 
    ' 履歴 : V1.00   2008/02/28
    '----------------------------------------------------------------------------------------
    Friend Function FontSize25(ByVal fontsize As Single) As Single
        ' The size is rounded down so that its 96-dpi pixel height is a whole number. For example,
        ' 11pt becomes 14.67px, is floored to 14, and returns 10.5pt.
        Dim fntsize As Single = fontsize
        ' fontsize が大きすぎないかチェック
        fntsize = fntsize * 96 / 72             ' フォントの倍率1.33になる
        ' Math.Floor returns a Double, which is narrowed back into the Single.
        fntsize = System.Math.Floor(fntsize)    ' 切捨て
        fntsize = fntsize * 72 / 96
        Return fntsize
    End Function
    ''' <summary>
    ''' 選択されている色を ComboBox の中に描く（初期）
    ''' </summary>
    ''' <param name="sender"> イベントの発生原 </param>
    ''' <param name="e"> イベントデータ </param>
    ''' <remarks></remarks>
    Public Sub ComboSelectColor(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' The LightCyan brush paints over the background only when the item is drawn in the
        ' highlight colour.
        Dim drawSolidBrush As New SolidBrush(Drawing.Color.LightCyan)
        e.DrawBackground() ' 背景をコマンドボタンと同じ色に
        Dim combo1 As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
        ' The colours are compared by their ToString text, not by value.
        If e.BackColor.ToString() = Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight).ToString() Then
            e.Graphics.FillRectangle(drawSolidBrush, _
                New RectangleF(e.Bounds.X, e.Bounds.Y, _
                               e.Bounds.Width, _
                               e.Bounds.Height))
        End If

        ' 印字文字列
        Dim combo_text As String
        ' Index is -1 when no list item is being drawn, so the combo's own Text is shown instead.
        If e.Index > -1 Then
            combo_text = combo1.Items(e.Index).ToString()   ' 選択項目の文字列属性
        Else
            combo_text = combo1.Text
        End If

        Dim drawBrush As New SolidBrush(System.Drawing.Color.Black)
        ' 中央合わせ垂直位置の算出
        Dim cTextY As Single = (e.Bounds.Height - e.Graphics.MeasureString(combo_text, combo1.Font).Height) / 2
        e.Graphics.DrawString(combo_text, _
                              combo1.Font, _
                              drawBrush, _
                              e.Bounds.X, _
                              e.Bounds.Y + cTextY)
        ' Both brushes are created per draw call and disposed here, so none outlive the event.
        drawBrush.Dispose()
        e.DrawFocusRectangle()  ' 点線の四角形
        drawSolidBrush.Dispose()
    End Sub
    ' 
    ' top を含むフォームの全てのコントロールのフォントを変更する
    '
    Public Sub FormFontChange(ByVal top As Form, ByVal fnt As Font)
        ' With no font, even the form's own Font is left as it is.
        If (fnt Is Nothing) Then Exit Sub       ' 何もしない
        top.Font = fnt                          ' add 2011.04.21
        Dim ary() As Control = GetAllControls(top)
        For indx As Integer = 0 To ary.Length - 1
            ' フォントスタイルが同一であればフォントを固定
            If ary(indx).Font.Style = fnt.Style Then
                ary(indx).Font = fnt
            Else
                ary(indx).Font = New Font(fnt, ary(indx).Font.Style)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The new font keeps the form's family and style and changes only the size to emsize.
    ''' </summary>
    Public Sub FormFontSizeChange(ByVal top As Form, emsize As Single)
        Dim tfont As Font = top.Font
        Dim fname As String = tfont.Name
        Dim fstyle As FontStyle = tfont.Style
        tfont = New Font(fname, emsize, fstyle)
        FormFontChange(top, tfont)
    End Sub
    '----------------------------------------------------------------------------------------
    ' 関数名 : GetAllControls
    ' 機能 : top を含む topの全てのコントロールを返却する
    ' 引数   :   top      Control                     起点コントロール
    '          戻り値 :    Control()                 top を頭に全てのコントロール
    ' 機能説明 :
    '   top を含むフォームの全てのコントロールを配列 で返却する
    '   ToolBar の child コントロールも含む
    '
    ' 備考 : 
    ' 
    ' 履歴 : V1.00   
    '----------------------------------------------------------------------------------------
    Public Function GetAllControls(ByVal top As Control) As Control()

        ' The list is filled in pre-order: each child is followed by all of its descendants. top
        ' itself is not added.
        Dim coll As New ArrayList()

        For Each c As Control In top.Controls
            coll.Add(c)
            coll.AddRange(GetAllControls(c))
        Next
        ' A control with no children yields an empty array rather than Nothing.
        Return CType(coll.ToArray(GetType(Control)), Control())

    End Function    ' GetAllcontrols
End Module
