''' <summary>
''' Shared helpers of the library: angles and rotation, record field conversions, colours,
''' texture bitmaps, ellipse points and text alignment.
''' </summary>
Module taltelixcommon
    Private ReadOnly m_function As New Clstaofunction
    Private ReadOnly m_color As New ClsColor
    Private ReadOnly m_pen As New Tao_pen

#Region "角度と回転"
    Public Function DegreeToRadian(ByVal Degree As Double) As Double
        Return Degree * Math.PI / 180.0#
    End Function

    Public Function RadianToDegree(ByVal Radian As Double) As Double
        Return Radian * 180.0# / Math.PI
    End Function

    ''' <summary>
    ''' Rotates (X, Y) about (OriginX, OriginY) by RotateAngle radians.
    ''' </summary>
    Public Sub RadianRotateMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef X As Single, ByRef Y As Single)
        Dim pt() As PointF = {New PointF(X, Y)}
        RadianRotateMove(OriginX, OriginY, RotateAngle, pt)
        X = pt(0).X
        Y = pt(0).Y
    End Sub

    Public Sub RadianRotateMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef movePoint() As PointF)
        m_function.RadianRotateMove(OriginX, OriginY, RotateAngle, movePoint)
    End Sub

    Public Sub RotateDegreeMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef movex As Single, ByRef movey As Single)
        RadianRotateMove(OriginX, OriginY, CSng(DegreeToRadian(RotateAngle)), movex, movey)
    End Sub

    ''' <summary>
    ''' The rectangle turned by ang degrees about its own corner (X, Y); the result is the box that
    ''' holds the turned rectangle.
    ''' </summary>
    Public Function RectFRotate(ByVal rect As RectangleF, ByVal ang As Single) As RectangleF
        Dim pts() As PointF = RectFRotate(rect, ang, rect.Location)
        Dim x1 As Single = pts(0).X
        Dim y1 As Single = pts(0).Y
        Dim x2 As Single = pts(0).X
        Dim y2 As Single = pts(0).Y
        For Each p As PointF In pts
            x1 = Math.Min(x1, p.X)
            y1 = Math.Min(y1, p.Y)
            x2 = Math.Max(x2, p.X)
            y2 = Math.Max(y2, p.Y)
        Next
        Return New RectangleF(x1, y1, x2 - x1, y2 - y1)
    End Function

    ''' <summary>
    ''' The four corners of the rectangle turned by ang degrees about org.
    ''' </summary>
    Public Function RectFRotate(ByVal rect As RectangleF, ByVal ang As Single, ByVal org As PointF) As PointF()
        Dim pts() As PointF = {rect.Location, New PointF(rect.Right, rect.Top),
                               New PointF(rect.Right, rect.Bottom), New PointF(rect.Left, rect.Bottom)}
        RadianRotateMove(org.X, org.Y, CSng(DegreeToRadian(ang)), pts)
        Return pts
    End Function
#End Region

#Region "楕円と円"
    Public Function EllipsLine(ByVal cx As Single, ByVal cy As Single, ByVal a As Single, ByVal b As Single,
                               ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single,
                               ByRef pos() As PointF, Optional ByVal ang As Single = 0) As Integer
        Return m_function.EllipseLine(cx, cy, a, b, x1, y1, x2, y2, pos, ang)
    End Function

    ''' <summary>
    ''' The point of the ellipse in the direction ang (degrees) from its centre.
    ''' </summary>
    Public Function EllipsePoint(ByVal x As Single, ByVal y As Single, ByVal rx As Single, ByVal ry As Single, ByVal ang As Single) As PointF
        Return m_function.EllipseAnglePos(x, y, rx, ry, ang)
    End Function

    ''' <summary>
    ''' The start and end points of the arc from StartAngle over SweepAngle.
    ''' </summary>
    Public Sub EllipsePoint(ByVal x As Single, ByVal y As Single, ByVal rx As Single, ByVal ry As Single,
                            ByVal StartAngle As Single, ByVal SweepAngle As Single, ByRef p1 As PointF, ByRef p2 As PointF)
        Dim pos() As PointF = m_function.ArchEndPoint(x, y, rx, ry, StartAngle, SweepAngle)
        p1 = pos(0)
        p2 = pos(1)
    End Sub

    ''' <summary>
    ''' The middle of the arc: its point (from the centre) in x, y, and its angle in degrees.
    ''' </summary>
    Public Function GetEllipsCenterAngle(ByVal rx As Single, ByVal ry As Single, ByVal StartAngle As Single, ByVal SweepAngle As Single,
                                         ByRef x As Single, ByRef y As Single) As Single
        Dim ang As Single = StartAngle + SweepAngle / 2
        Dim p As PointF = EllipsePoint(0, 0, rx, ry, ang)
        x = p.X
        y = p.Y
        Return ang
    End Function

    ''' <summary>
    ''' The circle through three points: its centre goes back in x1, y1 and its radius is returned;
    ''' 0 when the points are on one line.
    ''' </summary>
    Public Function Point3Circle(ByRef x1 As Single, ByRef y1 As Single, ByVal x2 As Single, ByVal y2 As Single,
                                 ByVal x3 As Single, ByVal y3 As Single) As Single
        Dim d As Double = 2 * (x1 * (y2 - y3) + x2 * (y3 - y1) + x3 * (y1 - y2))
        If Math.Abs(d) < 0.000001 Then Return 0
        Dim s1 As Double = x1 * x1 + y1 * y1
        Dim s2 As Double = x2 * x2 + y2 * y2
        Dim s3 As Double = x3 * x3 + y3 * y3
        Dim cx As Double = (s1 * (y2 - y3) + s2 * (y3 - y1) + s3 * (y1 - y2)) / d
        Dim cy As Double = (s1 * (x3 - x2) + s2 * (x1 - x3) + s3 * (x2 - x1)) / d
        Dim r As Double = Math.Sqrt((x1 - cx) ^ 2 + (y1 - cy) ^ 2)
        x1 = CSng(cx)
        y1 = CSng(cy)
        Return CSng(r)
    End Function
#End Region

#Region "データ変換"
    ''' <summary>
    ''' Points as x sep y sep x sep y ...
    ''' </summary>
    Public Function PointF2String(ByVal pts() As PointF, ByVal sep As String) As String
        Dim data(pts.Length - 1) As String
        For i As Integer = 0 To pts.Length - 1
            data(i) = pts(i).X.ToString & sep & pts(i).Y.ToString
        Next
        Return String.Join(sep, data)
    End Function

    Public Function String2PointF(ByVal data As String, ByVal sep As String) As PointF()
        Dim v() As Single = String2Single(data, sep)
        Dim pts((v.Length \ 2) - 1) As PointF
        For i As Integer = 0 To pts.Length - 1
            pts(i) = New PointF(v(2 * i), v(2 * i + 1))
        Next
        Return pts
    End Function

    Public Function String2Single(ByVal data As String, ByVal sep As String) As Single()
        If data = "" Then Return New Single() {}
        Dim s() As String = Split(data, sep)
        Dim v(s.Length - 1) As Single
        For i As Integer = 0 To s.Length - 1
            v(i) = CSng(s(i))
        Next
        Return v
    End Function

    Public Function Single2String(ByVal data() As Single, ByVal sep As String) As String
        Dim s(data.Length - 1) As String
        For i As Integer = 0 To data.Length - 1
            s(i) = data(i).ToString
        Next
        Return String.Join(sep, s)
    End Function

    Public Function pfData2String(ByVal data() As Single, ByVal sep As String) As String
        Return Single2String(data, sep)
    End Function

    ''' <summary>
    ''' The index of the last non-empty field that starts with tag, -1 when there is none.
    ''' </summary>
    Public Function pfParaStringDataIndex(ByVal para() As String, ByVal tag As String) As Integer
        For i As Integer = para.Length - 1 To 0 Step -1
            If para(i) <> "" AndAlso para(i).StartsWith(tag) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The index of the colour field ''colordata{key}''.
    ''' </summary>
    Public Function pfPara2ColorDataIndex(ByVal para() As String, ByVal key As String) As Integer
        Return pfParaStringDataIndex(para, "''colordata" & key)
    End Function
#End Region

#Region "色"
    Public Function ColorToString(ByVal clr As Color, ByVal No As String) As String
        Return m_pen.ColorToString(clr, No)
    End Function

    Public Function ColorToString(ByVal Alfa As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As String
        Return ColorToString(Color.FromArgb(Alfa, Red, Green, Blue), "")
    End Function

    Public Function pfColorData2Color(ByVal ColorData As String) As Color
        Return m_color.ColorData2Color(ColorData)
    End Function

    ''' <summary>
    ''' Colour fields joined by ChrW(3).
    ''' </summary>
    Public Function pfColorData2Colors(ByVal ColorData As String) As Color()
        Dim s() As String = Split(ColorData, ChrW(3))
        Dim clr(s.Length - 1) As Color
        For i As Integer = 0 To s.Length - 1
            clr(i) = pfColorData2Color(s(i))
        Next
        Return clr
    End Function
#End Region

#Region "画像"
    ''' <summary>
    ''' The image file at width x height millimetres (96 pixels an inch); a size of 0 keeps the
    ''' image's own.
    ''' </summary>
    Public Function pfTextureBitMap(ByVal ImageFile As String, ByVal Width As Single, ByVal Height As Single) As Bitmap
        Using img As Image = Image.FromFile(ImageFile)
            Dim w As Integer = If(Width > 0, CInt(Width * 96 / 25.4), img.Width)
            Dim h As Integer = If(Height > 0, CInt(Height * 96 / 25.4), img.Height)
            Return New Bitmap(img, Math.Max(w, 1), Math.Max(h, 1))
        End Using
    End Function

    ''' <summary>
    ''' The pen texture: the image one dash wide and the pen's height.
    ''' </summary>
    Public Function TextureBitMap(ByVal ImageFile As String, ByVal Height As Single, ByVal DashWidth As Single) As Bitmap
        Return pfTextureBitMap(ImageFile, DashWidth, Height)
    End Function
#End Region

#Region "文字"
    ''' <summary>
    ''' 0, 1, 2: Near, Center, Far, across (Horizon) and down (Vertical).
    ''' </summary>
    Public Sub AlignFormat(ByVal Horizon As Integer, ByVal Vertical As Integer, ByVal format As StringFormat)
        format.Alignment = CType(Horizon, StringAlignment)
        format.LineAlignment = CType(Vertical, StringAlignment)
    End Sub

    ''' <summary>
    ''' The top left corner of text of this size aligned on (X, Y) as AlignFormat aligns it.
    ''' </summary>
    Public Function AlignPos(ByVal X As Single, ByVal Y As Single, ByVal size As SizeF, ByVal Horizon As Integer, ByVal Vertical As Integer) As PointF
        Return New PointF(X - size.Width * Horizon / 2, Y - size.Height * Vertical / 2)
    End Function

    Public Function MesureSize(ByVal txt As String, ByVal fnt As Font, ByVal grfx As Graphics) As SizeF
        Return grfx.MeasureString(txt, fnt, PointF.Empty, StringFormat.GenericTypographic)
    End Function

    ''' <summary>
    ''' The font's ascent in the units of grfx.
    ''' </summary>
    Public Function GetAscent(ByVal grfx As Graphics, ByVal fnt As Font) As Single
        Dim ff As FontFamily = fnt.FontFamily
        Return fnt.GetHeight(grfx) * ff.GetCellAscent(fnt.Style) / ff.GetLineSpacing(fnt.Style)
    End Function
#End Region

#Region "スタイルファイル"
    ''' <summary>
    ''' The keys of StyleData's 40 values in a style's section.
    ''' </summary>
    Friend ReadOnly m_stylekey() As String = {
        "Printer", "Paper", "PaperWidth", "PaperHeight", "PaperOrient",
        "MarginLeft", "MarginTop", "MarginRight", "MarginBottom",
        "FontName", "FontSize", "FontStyle", "Reserve12",
        "HeaderFontName", "HeaderFontSize", "HeaderFontStyle", "Reserve16",
        "FooterFontName", "FooterFontSize", "FooterFontStyle", "Reserve20",
        "PenWidth", "DotLength", "DashLength", "DashDotLength", "DashSpaceLen",
        "HeaderText", "HeaderAlign", "HeaderStyle", "HeaderLineWidth", "HeaderLineColor",
        "FooterText", "FooterAlign", "FooterStyle", "FooterLineWidth", "FooterLineColor",
        "EMPrinter", "EMPaper", "TopSheet", "EndSheet"}

    ''' <summary>
    ''' The labels the style editor's 登録 tab shows beside the values, in the same order.
    ''' </summary>
    Friend ReadOnly m_stylekeyname() As String = {
        "出力プリンタ", "用紙", "用紙幅", "用紙長", "用紙方向",
        "左マージン", "上マージン", "右マージン", "下マージン",
        "フォント", "フォントサイズ", "フォントスタイル", "",
        "ヘッダーフォント", "ヘッダーサイズ", "ヘッダースタイル", "",
        "フッターフォント", "フッターサイズ", "フッタースタイル", "",
        "線幅", "点線", "破線", "一点鎖線", "間隔",
        "ヘッダー", "ヘッダー位置", "ヘッダー枠", "ヘッダー線幅", "ヘッダー線色",
        "フッター", "フッター位置", "フッター枠", "フッター線幅", "フッター線色",
        "EMプリンタ", "EM用紙", "トップシート", "エンドシート"}

    ''' <summary>
    ''' The StyleData slots that StyleFileRead returns, in the order the style editor reads them.
    ''' </summary>
    Private ReadOnly m_readslot() As Integer = {0, 1, 4, 5, 6, 7, 8, 9, 10, 11, 13, 14, 15, 17, 18, 19, 22, 23, 24, 25, 21, 36,
                                                26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 38, 39}
    Private Const STYLE_LIST As String = "Styles"

    ''' <summary>
    ''' A style file chosen in a dialog, "" on cancel; NewFile lets a new file be named.
    ''' </summary>
    Public Function StyleFileOpen(ByVal InitialDir As String, ByVal NewFile As Boolean) As String
        Dim dlg As FileDialog = If(NewFile, New SaveFileDialog With {.OverwritePrompt = False}, CType(New OpenFileDialog, FileDialog))
        Using dlg
            dlg.Title = "スタイルファイル"
            dlg.Filter = "スタイルファイル(*.ini)|*.ini"
            dlg.InitialDirectory = InitialDir
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.FileName
        End Using
    End Function

    ''' <summary>
    ''' Writes the style's values into its own section and registers it in [Styles] (Count,
    ''' NameN, CommentN). 1 when the name is new in the list, 0 when it was there (its values and
    ''' comment are replaced) or has no name.
    ''' </summary>
    Public Function StyleFileSave(ByVal FileName As String, ByVal StyleName As String, ByVal Comment As String, ByVal sdata() As String) As Integer
        If StyleName = "" OrElse FileName = "" Then Return 0
        Dim ini As New taoIniProf
        ini.IniSectionKeyDel(StyleName, FileName)
        For i As Integer = 0 To m_stylekey.Length - 1
            ini.WriteIniString(StyleName, m_stylekey(i), sdata(i) & "", FileName)
        Next
        Dim cnt As Integer = ini.GetIniInteger(STYLE_LIST, "Count", 0, FileName)
        For i As Integer = 0 To cnt - 1
            If ini.GetIniString(STYLE_LIST, "Name" & i, "", FileName) = StyleName Then
                ini.WriteIniString(STYLE_LIST, "Comment" & i, Comment, FileName)
                Return 0
            End If
        Next
        ini.WriteIniString(STYLE_LIST, "Name" & cnt, StyleName, FileName)
        ini.WriteIniString(STYLE_LIST, "Comment" & cnt, Comment, FileName)
        ini.WriteIniString(STYLE_LIST, "Count", (cnt + 1).ToString, FileName)
        Return 1
    End Function

    ''' <summary>
    ''' The style's 34 values in the style editor's read order, Nothing when it is not there.
    ''' </summary>
    Public Function StyleFileRead(ByVal StyleName As String, ByVal FileName As String) As String()
        Dim ini As New taoIniProf
        If StyleName = "" OrElse Not ini.IsSection(StyleName, FileName) Then Return Nothing
        Dim rdata(m_readslot.Length - 1) As String
        For i As Integer = 0 To m_readslot.Length - 1
            rdata(i) = ini.GetIniString(StyleName, m_stylekey(m_readslot(i)), "", FileName)
        Next
        Return rdata
    End Function

    ''' <summary>
    ''' StyleFileRead's values put back in StyleData's 40 slots (the EM paper is the paper).
    ''' </summary>
    Friend Function StyleReadData2StyleData(ByVal rdata() As String) As String()
        Dim sdata(m_stylekey.Length - 1) As String
        For i As Integer = 0 To m_readslot.Length - 1
            sdata(m_readslot(i)) = rdata(i)
        Next
        sdata(37) = sdata(1)
        Return sdata
    End Function

    ''' <summary>
    ''' The colour of a Color.Name: a known name, or eight hex digits of ARGB.
    ''' </summary>
    Public Function ColorName2Color(ByVal ColorName As String) As Color
        Dim argb As Integer
        If ColorName.Length = 8 AndAlso Integer.TryParse(ColorName, Globalization.NumberStyles.HexNumber, Nothing, argb) Then
            Return Color.FromArgb(argb)
        End If
        Return Color.FromName(ColorName)
    End Function
#End Region

#Region "フォーム"
    ''' <summary>
    ''' The colour chosen in a colour dialog, or Color when cancelled.
    ''' </summary>
    Public Function GetColorDialog(ByVal Color As Color) As Color
        Using dlg As New ColorDialog With {.Color = Color}
            If dlg.ShowDialog() <> DialogResult.OK Then Return Color
            Return dlg.Color
        End Using
    End Function

    ''' <summary>
    ''' A KeyPress filter for whole numbers: digits and edit keys pass.
    ''' </summary>
    Public Sub TextBoxKeyPress(ByVal e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A KeyPress filter for decimals: digits, the decimal point and edit keys pass.
    ''' </summary>
    Public Sub TextBoxSingleKeyPress(ByVal e As KeyPressEventArgs)
        If e.KeyChar <> "."c Then TextBoxKeyPress(e)
    End Sub
#End Region
End Module
