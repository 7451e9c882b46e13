' Plane and space geometry helpers for a CAD program: line angles, point-versus-line and
' point-versus-box classification, line intersection, perpendicular feet, rotation, axis
' projection, plane cuts, a bisection root finder and splitting of packed colours. Most of the 2D
' work rests on LineAndPoint. It turns a point into an LP_ code from two values: a cross product
' that gives the side of the line, and a fraction along the line that PointParaToCode maps.
' OnLine, LineCross, CrossCheck, Perpendicular and, through Line2Angle, PointInPolyXY all build on
' it. Coordinates are Single, and comparisons round to 3 or 4 places or use absolute tolerances
' such as 0.001, so results depend on the coordinate scale. Y grows upward: a positive cross
' product means LP_LEFTOUT, and HOUKOU_UP means Y1 < Y2.
Imports System.Drawing
Imports System.Runtime.InteropServices

#Region "CADFUNC"
Module CADFUNC
    '定数定義
    Public Const PI As Double = 3.14159265358979
    ''' <summary>
    ''' Decimal places used to round coordinates and differences before comparing them, so values
    ''' closer than about 0.00005 compare as equal.
    ''' </summary>
    Const ROUND_N As Short = 4
    ''' <summary>
    ''' Zero, so every "&lt;= Gosa" test in this module is an exact equality test and BitCode adds
    ''' no margin; ABC2 has a parameter with the same name that hides this constant inside that
    ''' function.
    ''' </summary>
    Const Gosa As Integer = 0 '誤差
    ''' <summary>
    ''' LP_ codes give where a point lies along a line: 1 to 5 run from start to end on the segment,
    ''' 6 and 7 are on the extension before the start and past the end, and 10/20 are off the line
    ''' to the left/right. Callers test "on the segment" as 1 to 5 and "strictly inside" as 2 to 4,
    ''' so the numeric order matters.
    ''' </summary>
    Public Const LP_FIRST As Short = 1 '端点の始点
    Public Const LP_FIRSTMID As Short = 2
    Public Const LP_CENTER As Short = 3
    Public Const LP_ENDMID As Short = 4
    Public Const LP_END As Short = 5 '端点の終点
    Public Const LP_FIRSTEX As Short = 6
    Public Const LP_ENDEX As Short = 7
    Public Const LP_LEFTOUT As Short = 10 '線より左
    Public Const LP_RIGHTOUT As Short = 20 '線より右
    ''' <summary>
    ''' OnLine codes; OnLine itself folds extensions and side positions into ONLINE_NON.
    ''' </summary>
    Public Const ONLINE_FIRST As Short = 1 '線の始点
    Public Const ONLINE_MID As Short = 2 '線の中間
    Public Const ONLINE_END As Short = 3 '線の終点
    Public Const ONLINE_FIRSTEX As Short = 6
    Public Const ONLINE_ENDEX As Short = 7
    Public Const ONLINE_NON As Short = 0 '線より外
    ''' <summary>
    ''' BitCode outcodes are added together: 1 left, 2 right, 4 below, 8 above, so 9 = 8 + 1 is
    ''' top-left and 0 is inside or on an edge.
    ''' </summary>
    Public Const BITCODE_CENTER As Short = 0 '四角の中
    Public Const BITCODE_CENTERLEFT As Short = 1 '四角の左
    Public Const BITCODE_CENTERRIGHT As Short = 2 '四角の右
    Public Const BITCODE_TOPCENTER As Short = 8 '四角の上
    Public Const BITCODE_TOPLEFT As Short = 9 '四角の左上
    Public Const BITCODE_TOPRIGHT As Short = 10 '四角の右上
    Public Const BITCODE_BOTTOMCENTER As Short = 4 '四角の下
    Public Const BITCODE_BOTTOMLEFT As Short = 5 '四角の左下
    Public Const BITCODE_BOTTOMRIGHT As Short = 6 '四角の右下

    ''' <summary>
    ''' Direction codes from Houkou with Y upward; HoukouChange folds codes 4 to 8 onto 1 to 4.
    ''' </summary>
    Public Const HOUKOU_UP As Short = 1
    Public Const HOUKOU_RIGHT As Short = 2
    Public Const HOUKOU_UPRIGHT As Short = 3
    Public Const HOUKOU_DNRIGHT As Short = 4
    Public Const HOUKOU_DN As Short = 5
    Public Const HOUKOU_LEFT As Short = 6
    Public Const HOUKOU_DNLEFT As Short = 7
    Public Const HOUKOU_UPLEFT As Short = 8
    Public Const HOUKOU_POINT As Short = 9 '点の場合

    Public Const CROSS_TRUE As Short = -1
    Public Const CROSS_FIRSTFIRST As Short = 1
    Public Const CROSS_FIRSTEND As Short = 2
    Public Const CROSS_FIRSTMID As Short = 3
    Public Const CROSS_ENDFIRST As Short = 4
    Public Const CROSS_ENDEND As Short = 5
    Public Const CROSS_ENDMID As Short = 6
    Public Const CROSS_P_FIRST As Short = 7 '点が交点
    Public Const CROSS_P_END As Short = 8 '点が交点
    Public Const CROSS_P_FIRSTEND As Short = 9 '点が途中
    Public Const CROSS_SAME As Short = 10 '同一線

    ''' <summary>
    ''' Direction from point 1 to point 2 via AtanXY, in radians from just above -π up to π (passed
    ''' through RadianToDegree when Degree is nonzero). Example: (0,0) to (-1,-1) gives -3π/4.
    ''' Unlike LineAngle, downward directions come out negative.
    ''' </summary>
    Public Function Angle(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, Optional ByRef Degree As Short = False) As Single
        '点１から点２までの角度を求める
        Angle = AtanXY(X2 - X1, Y2 - Y1, Degree)
    End Function

    ''' <summary>
    ''' Extends Atan(YL/XL), which covers only -π/2..π/2, to all quadrants: when XL &lt; 0 it shifts
    ''' by π, down for YL &lt; 0 and up otherwise. For example, (-1, 1) gives -π/4 + π = 3π/4. XL =
    ''' 0 is handled apart to avoid dividing by zero; a zero vector lands in the -π/2 branch there.
    ''' </summary>
    Private Function AtanXY(ByVal XL As Single, ByVal YL As Single, Optional ByVal Degree As Short = False) As Single
        '一般角度を求める、AtanXYは座標原点からの角度
        Dim Rad As Single

        If XL = 0 Then
            If YL > 0 Then
                Rad = PI / 2
            Else
                Rad = -PI / 2
            End If
        Else
            Rad = System.Math.Atan(YL / XL)
            If YL < 0 And XL < 0 Then Rad = Rad - PI '第３象限の処理
            If YL >= 0 And XL < 0 Then Rad = Rad + PI '第２象限の処理
        End If
        If Degree Then Rad = taltelixcommon.RadianToDegree(Rad) '角度に変更
        AtanXY = Rad
    End Function

    Public Function CosXY(ByVal pSize As SizeF) As Single
        '長さ座標に対するcos
        CosXY = CosXY(pSize.Width, pSize.Height)
    End Function

    ''' <summary>
    ''' Takes the cosine of the AtanXY angle rather than X / length, so (0,0) gives cos(-π/2), near
    ''' 0, instead of a division by zero; (3,4) gives 0.6.
    ''' </summary>
    Public Function CosXY(ByVal X1 As Single, ByVal Y1 As Single) As Single
        '座標値に対するcos
        CosXY = System.Math.Cos(AtanXY(X1, Y1))
    End Function

    ''' <summary>
    ''' Same as CosXY but the sine; (0,0) gives -1 because AtanXY returns -π/2 there.
    ''' </summary>
    Public Function SinXY(ByVal X1 As Single, ByVal Y1 As Single) As Single
        '座標値に対するsin
        SinXY = System.Math.Sin(AtanXY(X1, Y1))
    End Function

    ''' <summary>
    ''' Classifies a point against the box with lower-left corner (X1,Y1) and upper-right corner
    ''' (X2,Y2), in that order. Example: box (0,0)-(10,10) and point (-1,12): X &lt; X1 gives 1, Y
    ''' &gt; Y2 adds 8, result 9 = BITCODE_TOPLEFT. The tests are strict, so a point on an edge
    ''' counts as inside.
    ''' </summary>
    Public Function BitCode(ByVal X1 As Single,
                             ByVal Y1 As Single,
                             ByVal X2 As Single,
                             ByVal Y2 As Single,
                             ByVal X As Single,
                             ByVal Y As Single) As Short
        'X1Y1,X2Y2の四角と点X,Yのエリアを求める
        Dim Ret As Short

        Ret = BITCODE_CENTER
        ' Only the point is rounded here; the box corners are not, and each difference is rounded
        ' again before its sign test.
        X = System.Math.Round(X, 4)
        Y = System.Math.Round(Y, 4)
        If System.Math.Round(X + Gosa - X1, ROUND_N) < 0.0 Then Ret = BITCODE_CENTERLEFT
        ' Assigned after the left test, so if both fire (possible only when X1 > X2) the right
        ' code wins.
        If System.Math.Round(X2 + Gosa - X, ROUND_N) < 0.0 Then Ret = BITCODE_CENTERRIGHT
        ' The vertical codes are added rather than assigned, so they combine with the left/right
        ' code already in Ret.
        If System.Math.Round(Y + Gosa - Y1, ROUND_N) < 0.0 Then Ret = Ret + BITCODE_BOTTOMCENTER
        If System.Math.Round(Y2 + Gosa - Y, ROUND_N) < 0.0 Then Ret = Ret + BITCODE_TOPCENTER
        BitCode = Ret
    End Function

    Public Function CrossCheck(ByVal Line1X1 As Single,
                               ByVal Line1Y1 As Single,
                               ByVal Line1X2 As Single,
                               ByVal Line1Y2 As Single,
                               ByVal Line2X1 As Single,
                               ByVal Line2Y1 As Single,
                               ByVal Line2X2 As Single,
                               ByVal Line2Y2 As Single) As Short
        'CROSS_TRUE ’二つの線が交わっている
        'それ以外 ’２つの線の端点の位置関係のコード（CrossParaToCode）

        Dim l1x1 As Single, l1y1, l1x2, l1y2 As Single
        Dim l2x1 As Single, l2y1, l2x2, l2y2 As Single
        Dim Cx, Cy As Single
        Dim Para As Single

        '座標を丸める
        Line1X1 = System.Math.Round(Line1X1, ROUND_N)
        Line1Y1 = System.Math.Round(Line1Y1, ROUND_N)
        Line1X2 = System.Math.Round(Line1X2, ROUND_N)
        Line1Y2 = System.Math.Round(Line1Y2, ROUND_N)
        Line2X1 = System.Math.Round(Line2X1, ROUND_N)
        Line2Y1 = System.Math.Round(Line2Y1, ROUND_N)
        Line2X2 = System.Math.Round(Line2X2, ROUND_N)
        Line2Y2 = System.Math.Round(Line2Y2, ROUND_N)

        '２つの線の交点を求める
        l1x1 = Line1X1
        l1y1 = Line1Y1
        l1x2 = Line1X2
        l1y2 = Line1Y2
        l2x1 = Line2X1
        l2y1 = Line2Y1
        l2x2 = Line2X2
        l2y2 = Line2Y2

        Dim Ret, Cline1, Cline2, Puren As Short
        Puren = 0
        ' Parallel lines (determinant below 0.001 in LineCrossABC) return 0 with Cx, Cy set to 0,
        ' which skips the crossing test.
        Cline1 = LineCross(l1x1, l1y1, l1x2, l1y2, l2x1, l2y1, l2x2, l2y2, Cx, Cy, Puren)
        If Cline1 Then
            Cline2 = LineAndPoint(Line1X1, Line1Y1, Line1X2, Line1Y2, Cx, Cy, Para)
            ' 2 to 4 means strictly between the ends; 1 or 5 (touching an end), extension codes
            ' and side codes fall through.
            If Cline2 > 1 And Cline2 < 5 Then
                Cline2 = LineAndPoint(Line2X1, Line2Y1, Line2X2, Line2Y2, Cx, Cy, Para)
                If Cline2 > 1 And Cline2 < 5 Then
                    'The Lines Are Cross
                    CrossCheck = CROSS_TRUE
                    Exit Function
                End If
            End If
        End If

        '線を外れて場合、
        Dim Cl1x1, Cl1x2 As Short
        Cl1x1 = LineAndPoint(Line1X1, Line1Y1, Line1X2, Line1Y2, Line2X1, Line2Y1, Para)
        Cl1x2 = LineAndPoint(Line1X1, Line1Y1, Line1X2, Line1Y2, Line2X2, Line2Y2, Para)
        Ret = CrossParaToCode(Cl1x1, Cl1x2)
        CrossCheck = Ret

    End Function

    ''' <summary>
    ''' Reorders a line's coordinates in place toward up, right or up-right and returns the
    ''' resulting direction code. Down, left and down-left lines are always turned; down-right lines
    ''' are changed, and up-left ones a second time, only when flag is CROSS_TRUE. Without that flag
    ''' the results are UP, RIGHT, UPRIGHT, DNRIGHT or POINT. UP, RIGHT, UPRIGHT and POINT come back
    ''' unchanged.
    ''' </summary>
    Public Function HoukouChange(ByRef X1 As Single, ByRef Y1 As Single, ByRef X2 As Single, ByRef Y2 As Single, ByRef flag As Short) As Short
        '線の座標を変更
        Dim Ret As Short
        Dim T As Single
        Ret = Houkou(X1, Y1, X2, Y2)
        HoukouChange = Ret

        Select Case Ret
            Case HOUKOU_DNRIGHT '右下向き
                ' Only the Y values are swapped here, which mirrors a sloped line rather than
                ' reversing it: (0,2)-(2,0) becomes (0,0)-(2,2).
                If flag = CROSS_TRUE Then
                    '始点終点を入れ替わる
                    T = Y1
                    Y1 = Y2
                    Y2 = T
                    HoukouChange = 3
                End If
            Case HOUKOU_DN '下向きを上向きに
                ' A vertical line has X1 = X2, so swapping the Y values alone reverses the
                ' segment.
                T = Y1
                Y1 = Y2
                Y2 = T
                HoukouChange = 1
            Case HOUKOU_LEFT '左向きを右向きに
                ' A horizontal line has Y1 = Y2, so swapping the X values alone reverses it.
                T = X1
                X1 = X2
                X2 = T
                HoukouChange = 2
            Case HOUKOU_DNLEFT '左下向きを右上向きに
                ' Both coordinates are swapped, a true reversal, giving an up-right line.
                T = X1
                X1 = X2
                X2 = T
                T = Y1
                Y1 = Y2
                Y2 = T
                HoukouChange = 3
            Case HOUKOU_UPLEFT '左上向きを右下向きに
                ' Reversing an up-left line gives a down-right one, code 4.
                T = Y1
                Y1 = Y2
                Y2 = T
                T = X1
                X1 = X2
                X2 = T
                HoukouChange = 4
                ' With flag = CROSS_TRUE the recursive call meets the HOUKOU_DNRIGHT case and
                ' swaps the Y values; its return value is discarded, so this call still returns 4.
                If flag = CROSS_TRUE Then
                    '方向逆にする
                    HoukouChange(X1, Y1, X2, Y2, flag)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Classifies the direction from point 1 to point 2 into eight codes plus HOUKOU_POINT, with Y
    ''' increasing upward. Because Gosa is 0, vertical and horizontal need exactly equal
    ''' coordinates. For example, (0,0)-(3,-2) is HOUKOU_DNRIGHT, and (0,0)-(0.00001,5) already
    ''' counts as HOUKOU_UPRIGHT.
    ''' </summary>
    Public Function Houkou(ByVal X1 As Single,
                           ByVal Y1 As Single,
                           ByVal X2 As Single,
                           ByVal Y2 As Single) As Short
        '線の方向を求める
        If System.Math.Abs(X1 - X2) <= Gosa Then '縦線
            If System.Math.Abs(Y1 - Y2) <= Gosa Then
                Houkou = HOUKOU_POINT '同じ点
            Else
                If Y1 < Y2 Then
                    Houkou = HOUKOU_UP '上へ
                Else
                    Houkou = HOUKOU_DN '下へ
                End If
            End If
        ElseIf System.Math.Abs(Y1 - Y2) <= Gosa Then '横線
            If X1 < X2 Then
                Houkou = HOUKOU_RIGHT '右へ
            Else
                Houkou = HOUKOU_LEFT '左へ
            End If
        Else '斜線
            If X1 < X2 Then
                If Y1 < Y2 Then
                    Houkou = HOUKOU_UPRIGHT
                Else
                    Houkou = HOUKOU_DNRIGHT
                End If
            Else
                If Y1 < Y2 Then
                    Houkou = HOUKOU_UPLEFT
                Else
                    Houkou = HOUKOU_DNLEFT
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Euclidean distance, e.g. (0,0)-(3,4) gives 5. A nonzero RoundPos rounds to that many
    ''' decimals through Math.Round, which accepts 0 to 15 and throws for other values; 0 means no
    ''' rounding.
    ''' </summary>
    Public Function LineLength(ByVal X1 As Single,
                               ByVal Y1 As Single,
                               ByVal X2 As Single,
                               ByVal Y2 As Single,
                               Optional ByRef RoundPos As Integer = 0) As Single
        ' 二点間距離算出ルーチン(2次元）
        ' 線の長さを求める
        LineLength = System.Math.Sqrt((X1 - X2) ^ 2 + (Y1 - Y2) ^ 2)
        '端数を入る
        If RoundPos Then
            LineLength = System.Math.Round(LineLength, RoundPos)
        End If
    End Function

    ''' <summary>
    ''' Same as Angle: AtanXY of the difference, from just above -π up to π, not the 0 to 2π of
    ''' LineAngle.
    ''' </summary>
    Public Function LineToRadian(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, Optional ByRef Degree As Short = False) As Single
        '線の角度を求める
        LineToRadian = AtanXY(X2 - X1, Y2 - Y1, Degree)
    End Function

    ''' <summary>
    ''' Passes straight through to OnLine.
    ''' </summary>
    Public Function Onend(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal X As Single, ByVal Y As Single) As Short
        '戻り値は OnLine と同じ
        ' ONLINE_FIRST ’始点上の点
        ' ONLINE_MID '点は線の中に
        ' ONLINE_END ’終点上の点
        ' ONLINE_NON '線より外
        Onend = OnLine(X1, Y1, X2, Y2, X, Y)
    End Function

    ''' <summary>
    ''' Reduces a LineAndPoint classification to four cases: on the start, strictly between the
    ''' ends, on the end, or anywhere else. Example with line (0,0)-(10,0): (5,0) is ONLINE_MID;
    ''' (12,0) is LP_ENDEX and so ONLINE_NON; (5,1) is LP_LEFTOUT and also ONLINE_NON.
    ''' </summary>
    Public Function OnLine(ByVal X1 As Single,
                           ByVal Y1 As Single,
                           ByVal X2 As Single,
                           ByVal Y2 As Single,
                           ByVal X As Single,
                           ByVal Y As Single) As Short
        'OnLine = ONLINE_FIRST  '点は線の始点に
        'OnLine = ONLINE_MID  '点は線の中間
        'OnLine = ONLINE_END  '点は線の終点

        Dim Ret As Short
        Dim Px As Single

        '誤差を除く。0.001未満は同じ点とする
        If System.Math.Round(System.Math.Abs(X1 - X), ROUND_N) < 0.001 And System.Math.Round(System.Math.Abs(Y1 - Y), ROUND_N) < 0.001 Then
            OnLine = ONLINE_FIRST  '点は線の始点に
            Exit Function
        End If

        ' Each axis is compared separately against 0.001, a square rather than a circle. The start
        ' is checked before the end, so on a zero-length line a matching point is ONLINE_FIRST;
        ' for such a line LineAndPoint itself would return 0.
        If System.Math.Round(System.Math.Abs(X2 - X), ROUND_N) < 0.001 And System.Math.Round(System.Math.Abs(Y2 - Y), ROUND_N) < 0.001 Then
            OnLine = ONLINE_END  '点は線の終点
            Exit Function
        End If

        Ret = LineAndPoint(X1, Y1, X2, Y2, X, Y, Px)

        ' Extension codes 6/7, side codes 10/20 and 0 for a zero-length line all land in Case
        ' Else.
        Select Case Ret
            Case LP_FIRST '始点上点
                OnLine = ONLINE_FIRST
            Case LP_FIRSTMID, LP_CENTER, LP_ENDMID '線の中
                OnLine = ONLINE_MID
            Case LP_END '終点上点
                OnLine = ONLINE_END
            Case Else '線より外
                OnLine = ONLINE_NON 'No Contaction
        End Select
    End Function

    ''' <summary>
    ''' Rotates (X,Y) counter-clockwise by Sita radians about (Cx,Cy): shift the centre to the
    ''' origin, apply the 2×2 rotation, shift back. Example: (2,1) about (1,1) by π/2 gives about
    ''' (1,2); Single precision leaves tiny residues instead of exact zeros.
    ''' </summary>
    Public Sub RotateP(ByVal X As Single,
                       ByVal Y As Single,
                       ByVal Sita As Single,
                       ByVal Cx As Single,
                       ByVal Cy As Single,
                       ByRef Rx As Single,
                       ByRef Ry As Single)
        ' 点を中心Cx,Cyの周りに回転する

        Rx = (X - Cx) * System.Math.Cos(Sita) - (Y - Cy) * System.Math.Sin(Sita) + Cx
        Ry = (X - Cx) * System.Math.Sin(Sita) + (Y - Cy) * System.Math.Cos(Sita) + Cy
    End Sub

    ''' <summary>
    ''' The same rotation as RotateP but about the origin. Sita is in radians unless Degree is
    ''' nonzero, in which case it first goes through taltelixcommon.DegreeToRadian.
    ''' </summary>
    Public Sub RotateToGrobal(ByVal X1 As Single, ByVal Y1 As Single, ByVal Sita As Single, ByRef Gx As Single, ByRef Gy As Single, Optional ByRef Degree As Short = False)
        '点の座標でグロバル座標に変換
        Dim Rad As Single

        Rad = Sita
        If Degree Then Rad = taltelixcommon.DegreeToRadian(Sita)
        Gx = X1 * System.Math.Cos(Rad) - Y1 * System.Math.Sin(Rad)
        Gy = X1 * System.Math.Sin(Rad) + Y1 * System.Math.Cos(Rad)
    End Sub

    Public Function LineCross(ByVal Line1_X1 As Single,
                                ByVal Line1_Y1 As Single,
                                ByVal Line1_X2 As Single,
                                ByVal Line1_Y2 As Single,
                                ByVal Line2_X1 As Single,
                                ByVal Line2_Y1 As Single,
                                ByVal Line2_X2 As Single,
                                ByVal Line2_Y2 As Single,
                                ByRef Cx As Single,
                                ByRef Cy As Single,
                                Optional ByRef Parameter As Short = 0) As Short
        '戻り値は
        '２つの線をクロスしていない場合、0
        '２つの線をクロスしている場合、1
        'Parameter には交点の線１上の位置コード（LineAndPoint）を戻す
        '
        '   戻り値   LineAndPoint
        ' LP_FIRST = 1 '端点の始点
        ' LP_FIRSTMID
        ' LP_CENTER
        ' LP_ENDMID
        ' LP_END = 5 '端点の終点
        ' LP_FIRSTEX 
        ' LP_ENDEX 
        ' LP_LEFTOUT=10 '線より左
        ' LP_RIGHTOUT=20 '線より右

        Dim Line1_A, Line1_B, Line1_C As Single
        Dim Line2_A, Line2_B, Line2_C As Single

        If LineABC(Line1_X1, Line1_Y1, Line1_X2, Line1_Y2, Line1_A, Line1_B, Line1_C) Then
            If LineABC(Line2_X1, Line2_Y1, Line2_X2, Line2_Y2, Line2_A, Line2_B, Line2_C) Then
                Dim Ret As Short
                Ret = LineCrossABC(Line1_A, Line1_B, Line1_C, Line2_A, Line2_B, Line2_C, Cx, Cy)
                If Ret = 1 Then
                    Parameter = LineAndPoint(Line1_X1, Line1_Y1, Line1_X2, Line1_Y2, Cx, Cy, Parameter)
                End If
                LineCross = Ret
            End If
        End If
    End Function

    ''' <summary>
    ''' Solves A1x+B1y=-C1, A2x+B2y=-C2 by Cramer's rule with determinant Buff = A1·B2 - A2·B1.
    ''' Example: (0,0)-(2,2) gives (2,-2,0) and (0,2)-(2,0) gives (-2,-2,4); Buff = -8, Cx = -8/-8 =
    ''' 1, Cy = -8/-8 = 1.
    ''' </summary>
    Public Function LineCrossABC(ByVal Line1_A As Single,
                                           ByVal Line1_B As Single,
                                           ByVal Line1_C As Single,
                                           ByVal Line2_A As Single,
                                           ByVal Line2_B As Single,
                                           ByVal Line2_C As Single,
                                           ByRef Cx As Single,
                                           ByRef Cy As Single) As Short
        'INPUT:
        '    Line1_A、Line1_B、Line1_C　が線１のパラメータ
        ' Line2_A、Line2_B、Line2_C　が線２のパラメータ
        'RESULT:1 ’二つの線が交わっている
        '       0 ’線が平行または同一線
        'Cx,Cy 交点座標
        Dim Buff As Single

        ' Cleared first, so parallel lines leave (0,0) and the function keeps its default 0.
        Cx = 0
        Cy = 0
        '２つの線の交点を求める
        '２つの線に交点がない場合、０で戻す
        Buff = (Line1_A * Line2_B - Line2_A * Line1_B)
        ' The 0.001 limit is absolute while Buff grows with the product of the two lines' lengths,
        ' so short lines can be judged parallel: two perpendicular lines of length 0.03 give
        ' |Buff| = 0.0009.
        If Not (System.Math.Abs(Buff) < 0.001) Then
            '交わる
            Cx = (Line1_B * Line2_C - Line2_B * Line1_C) / Buff
            Cy = (Line2_A * Line1_C - Line1_A * Line2_C) / Buff
            LineCrossABC = 1
            ' Rounded to 4 places, so an intersection falling on an endpoint compares equal to
            ' that rounded endpoint.
            Cx = System.Math.Round(Cx, ROUND_N)
            Cy = System.Math.Round(Cy, ROUND_N)
        End If
    End Function

    Public Function CrossPoint(ByVal Line1_X1 As Single,
                             ByVal Line1_Y1 As Single,
                             ByVal Line1_X2 As Single,
                             ByVal Line1_Y2 As Single,
                             ByVal Line2_X1 As Single,
                             ByVal Line2_Y1 As Single,
                             ByVal Line2_X2 As Single,
                             ByVal Line2_Y2 As Single,
                             ByRef Cx As Single,
                             ByRef Cy As Single) As Short
        '２つの線の交点を求める
        'OUTPUT：
        'Cx,Cy 交点座標
        'RESULT：交点の線１上の位置コード

        Dim Ret As Short

        If LineCross(Line1_X1, Line1_Y1, Line1_X2, Line1_Y2,
                      Line2_X1, Line2_Y1, Line2_X2, Line2_Y2, Cx, Cy, Ret) Then
            CrossPoint = Ret
        End If

    End Function

    ''' <summary>
    ''' Drops a perpendicular from (Px,Py) onto the line and returns its length, with the foot in
    ''' Cx, Cy. With point = 1 (the default) the foot must lie on the segment, ends included, or -1
    ''' is returned; any other value accepts a foot on the extension. Example: line (0,0)-(10,0) and
    ''' point (3,4) give foot (3,0) and distance 4.
    ''' </summary>
    Public Function Perpendicular(ByVal X1 As Single,
                           ByVal Y1 As Single,
                           ByVal X2 As Single,
                           ByVal Y2 As Single,
                           ByVal Px As Single,
                           ByVal Py As Single,
                           Optional ByRef Cx As Single = 0,
                           Optional ByRef Cy As Single = 0,
                           Optional ByRef point As Short = 1) As Single
        '線の垂足を求める
        'INPUT:P１x1,Y1 指定した線の始点座標値
        'P2x2,Y2 指定した線の終点座標値
        'Px,Py 入力した点
        '
        'OUTPUT：垂足の座標値
        '
        'RESULT：垂足距離
        Dim Buff As Single
        Dim A, B, C As Single '線のパラメータ
        Dim P, q, r As Single '垂線のパラメータ
        Dim Bn2 As Single
        Dim Px2, Py2 As Single
        Dim Rx, Ry As Single '垂足

        ' Swaps the ends so Y1 <= Y2. The foot and the length do not depend on direction, and the
        ' on-segment test accepts both ends alike.
        If Y2 < Y1 Then

            '始点を作る
            Px2 = X1
            Py2 = Y1
            X1 = X2
            Y1 = Y2
            X2 = Px2
            Y2 = Py2
        End If
        '線のパラメータを求める
        Px2 = X2 - X1
        Py2 = Y2 - Y1
        Bn2 = Px2 ^ 2 + Py2 ^ 2

        ' Lines shorter than 0.01 (squared length below 0.0001) return -1, the same value as "foot
        ' off the segment"; this also keeps Buff below away from zero.
        If Bn2 < 0.0001 Then
            Return -1 '二つの座標が非常に近距離があり、。
        End If

        '垂線のパラメータを求める
        A = -Py2
        B = Px2
        C = X1 * Py2 - Y1 * Px2

        '
        P = B
        q = -A
        r = A * Py - B * Px
        '
        Buff = A * q - P * B 'Buffが０にはならん、
        Rx = (B * r - q * C) / Buff
        Ry = (P * C - A * r) / Buff
        '垂足が線に入っているかどうか
        Dim Ret As Short
        If point = 1 Then
            ' LP_FIRST to LP_END includes the endpoints; extension and side codes fail the test.
            Ret = LineAndPoint(X1, Y1, X2, Y2, Rx, Ry, 0)
            If Ret < LP_FIRST Or Ret > LP_END Then
                '交点が線の中がない
                Ret = 0
            End If
        Else
            Ret = 1
        End If
        If Ret > 0 Then '垂線の存在がある場合、
            Perpendicular = LineLength(Px, Py, Rx, Ry)
            ' Cx and Cy are Single, which IsNothing never reports as Nothing, so both are set
            ' whenever a foot is accepted.
            If Not IsNothing(Cx) Then Cx = Rx
            If Not IsNothing(Cy) Then Cy = Ry
        Else
            Perpendicular = -1 '垂線の存在がない　場合-1

        End If
    End Function

    ''' <summary>
    ''' Multiplies each row of orgData (columns 1 to 4 as x, y, z, w) by a diagonal matrix that
    ''' zeroes one axis: type 1 zeroes x, 2 zeroes y, 3 zeroes z. Row and column 0 are ignored
    ''' because every loop starts at 1. Example, type 3: row (5, 6, 7, 1) becomes (5, 6, 0, 1).
    ''' </summary>
    Public Sub ParaProjection(ByRef ProjectionType As Short, ByRef orgData As Single(,), ByRef ParaData As Single(,))
        '平行投影の計算ルーチン
        '（1）x軸の平行投影を求める
        '（2）Y軸の平行投影を求める
        '（3）Z軸の平行投影を求める
        Const N As Short = 4
        Dim i, j, K, M As Short
        ' Indexed 0 to 4 each way and zero-filled; only diagonal entries are set, so a
        ' ProjectionType other than 1 to 3 leaves the matrix all zero and every output value 0.
        Dim ProData(N, N) As Single '投影マトリックス

        '投影マトリックスを作る
        Select Case ProjectionType
            Case 1 'x軸平行投影
                ProData(2, 2) = 1
                ProData(3, 3) = 1
                ProData(4, 4) = 1
            Case 2 'Y軸平行投影
                ProData(1, 1) = 1
                ProData(3, 3) = 1
                ProData(4, 4) = 1
            Case 3 'Z軸平行投影
                ProData(1, 1) = 1
                ProData(2, 2) = 1
                ProData(4, 4) = 1
        End Select

        ' UBound without a dimension gives the last row index. orgData needs column index 4, and
        ' the ReDim (without Preserve) discards ParaData's old contents and starts it at zeros
        ' before accumulating.
        M = UBound(orgData)
        ReDim ParaData(M, N)
        For i = 1 To N
            For K = 1 To M
                For j = 1 To N
                    ' Accumulates row times the transpose of ProData; with a diagonal matrix this
                    ' copies or zeroes each column.
                    ParaData(K, i) = ParaData(K, i) + orgData(K, j) * ProData(i, j)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds ax+by+c=0 through two points with a = dy, b = -dx, c = dx·Yi - dy·Xi, which makes the
    ''' equation hold at (Xi,Yi). Example: (0,0)-(2,2) gives (2, -2, 0). The coefficients are not
    ''' normalised, so their size grows with the line's length.
    ''' </summary>
    Public Function LineABC(ByVal Xi As Single, ByVal Yi As Single, ByVal Xj As Single, ByVal Yj As Single, ByRef LineA As Single, ByRef LineB As Single, ByRef LineC As Single) As Short
        'ax+by+c=0 の形式
        Dim Ret As Short
        Dim Q1, Q2 As Single


        '２つの点から方程式を求める

        Q1 = (Yj - Yi)
        Q2 = (Xj - Xi)
        If System.Math.Abs(Q1) < 0 And System.Math.Abs(Q2) < 0 Then
            Ret = 0
        Else
            LineA = Q1
            LineB = -Q2
            LineC = Q2 * Yi - Q1 * Xi

            '戻り値（１：線がある、0：線でない)

            Ret = 1
        End If
        '線は、存在しているか？
        LineABC = Ret
    End Function

    ''' <summary>
    ''' Intersects the infinite line P = P1 + t(P2 - P1) with the plane Pa·x + pb·y + Pc·z + Pd = 0,
    ''' where t = -(plane value at P1) / (normal · direction). t is not limited to 0..1, so the
    ''' point may lie beyond the segment. Example: plane z = 5 as (0,0,1,-5) and (0,0,0)-(0,0,10)
    ''' give t = 0.5 and (0,0,5).
    ''' </summary>
    Public Function PlaneLineCross(ByVal Pa As Single,
                                   ByVal pb As Single,
                                   ByVal Pc As Single,
                                   ByVal Pd As Single,
                                   ByVal X1 As Single,
                                   ByVal Y1 As Single,
                                   ByVal Z1 As Single,
                                   ByVal X2 As Single,
                                   ByVal Y2 As Single,
                                   ByVal Z2 As Single,
                                   ByRef X As Single,
                                   ByRef Y As Single,
                                   ByRef Z As Single
                                   ) As Short
        '平面と線の交点を求める

        Dim Dx, Dy, Dz As Object
        Dim Bunpo As Object
        Dim Bunshi As Object
        Dim T1 As Object

        Dx = X2 - X1
        Dy = Y2 - Y1
        Dz = Z2 - Z1

        Bunshi = -(Pa * X1 + pb * Y1 + Pc * Z1 + Pd)
        Bunpo = Pa * Dx + pb * Dy + Pc * Dz

        ' An exact zero denominator (line parallel to the plane, or P1 = P2) returns 0 and leaves
        ' X, Y, Z unchanged; near-zero values are still divided.
        If Bunpo <> 0 Then
            T1 = Bunshi / Bunpo
            X = X1 + Dx * T1
            Y = Y1 + Dy * T1
            Z = Z1 + Dz * T1
            PlaneLineCross = 1
        End If

    End Function

    ''' <summary>
    ''' Cuts the segment with the plane x = CutPos, interpolating Y and Z by t = (CutPos - X1)/(X2 -
    ''' X1), and returns 0. Codes 1 to 5 reject a segment with constant X or a CutPos outside its X
    ''' range, split by which end CutPos lies beyond; a CutPos equal to an end is accepted. Example:
    ''' (0,0,0)-(10,20,30) cut at 2.5 gives t = 0.25 and (2.5, 5, 7.5).
    ''' </summary>
    Public Function CutLineX(ByVal X1 As Single,
                             ByVal Y1 As Single,
                             ByVal Z1 As Single,
                             ByVal X2 As Single,
                             ByVal Y2 As Single,
                             ByVal Z2 As Single,
                             ByVal CutPos As Single,
                             ByRef Rx As Single,
                             ByRef Ry As Single,
                             ByRef Rz As Single) As Short
        'X座標平行に平面で線を切る場合さ、パラメータを求める
        'X1,Y1,Z1 切る線の始点座標をセット
        'X2,Y2,Z2 切る線の終点座標をセット
        'CutPos 平面の位置座標をセット
        'RESULT：０：正しい、１：線は平行平面に平行、２：始点が小さい、３：終点が大きい
        '４：終点が小さい、５：始点が大きい
        'RX,RY,RZ 平面に切る座標

        Dim T1, Bunshi As Single '分子

        ' Equal X values mean the segment lies parallel to the cutting plane; returning here also
        ' keeps the division below from dividing by zero.
        If X1 = X2 Then
            '１：線が平面に平行、
            CutLineX = 1
            Exit Function
        ElseIf X1 < X2 Then
            If CutPos < X1 Then
                '始点が小さい
                CutLineX = 2
                Exit Function
            ElseIf CutPos > X2 Then
                '終点が大きい
                CutLineX = 3
                Exit Function
            End If
        Else
            If CutPos < X2 Then
                '４：終点が小さい
                CutLineX = 4
                Exit Function
            ElseIf CutPos > X1 Then
                '５：始点が大きい
                CutLineX = 5
                Exit Function
            End If
        End If
        Bunshi = CutPos - X1
        T1 = X2 - X1
        T1 = Bunshi / T1
        Rx = CutPos
        Ry = Y1 + (Y2 - Y1) * T1
        Rz = Z1 + (Z2 - Z1) * T1
        ' False converts to 0, the success code; Rx, Ry, Rz are written only on this path.
        CutLineX = False
    End Function

    ''' <summary>
    ''' CutLineX for the plane y = CutPos: X and Z are interpolated, and codes 1 to 5 mean the same
    ''' for the Y range. Example: (0,0,0)-(10,20,30) cut at y = 5 gives t = 0.25 and (2.5, 5, 7.5).
    ''' </summary>
    Public Function CutLineY(ByVal X1 As Single,
                             ByVal Y1 As Single,
                             ByVal Z1 As Single,
                             ByVal X2 As Single,
                             ByVal Y2 As Single,
                             ByVal Z2 As Single,
                             ByVal CutPos As Single,
                             ByRef Rx As Single,
                             ByRef Ry As Single,
                             ByRef Rz As Single) As Short
        'Y座標に平行平面で線を切る場合さ、パラメータを求める
        'X1,Y1,Z1 切る線の始点座標をセット
        'X2,Y2,Z2 切る線の終点座標をセット
        'CutPos 平面の位置座標をセット
        'RESULT：０：正しい、１：線は平行平面に平行、２：始点が小さい、３：終点が大きい
        '４：終点が小さい、５：始点が大きい
        'RX,RY,RZ 平面に切る座標
        Dim T1, Bunshi As Single 'パラメータと分子

        If Y1 = Y2 Then
            '１：線が平面に平行
            CutLineY = 1
            Exit Function
        ElseIf Y1 < Y2 Then
            If CutPos < Y1 Then
                '２：始点が小さい、
                CutLineY = 2
                Exit Function
            ElseIf CutPos > Y2 Then
                '終点が大きい
                CutLineY = 3
                Exit Function
            End If
        Else
            If CutPos < Y2 Then
                '終点が小さい
                CutLineY = 4
                Exit Function
            ElseIf CutPos > Y1 Then
                '始点が大きい
                CutLineY = 5
                Exit Function
            End If
        End If
        Bunshi = CutPos - Y1
        T1 = Y2 - Y1
        T1 = Bunshi / T1
        Ry = CutPos
        Rx = X1 + (X2 - X1) * T1
        Rz = Z1 + (Z2 - Z1) * T1
        CutLineY = False
    End Function

    ''' <summary>
    ''' Bisects Ax²+Bx+C on [Gosa, 2], where Gosa is the optional parameter (default 0.001), not the
    ''' module constant. It keeps the half in which the value is at most 0 at the low end and
    ''' positive at the high end; if the polynomial is positive throughout, the result approaches
    ''' Gosa. Example: A=1, B=0, C=-1: midpoint 1.0005 gives 0.001 &gt; 0, so Xmax becomes 1.0005
    ''' and the interval closes on 1.
    ''' </summary>
    Public Function ABC2(ByVal A As Single,
                         ByVal B As Single,
                         ByVal C As Single,
                         Optional ByRef Gosa As Single = 0.001) As Single
        '２次方程式の解を二分法で解く
        '    INPUT:
        ' A、B、C が方程式 Ax2+Bx+C＝0 のパラメータ
        'OUTPUT:
        ' ABC2 方程式の解

        Dim Xmin As Single
        Dim Xmax As Single
        Dim Mid As Single
        Dim Func As Single
        Dim i As Short
        Dim DavesX As Single

        Xmin = Gosa
        Xmax = 2 '初期値を求める
        Mid = (Xmin + Xmax) / 2 '中間値を求める
        Do
            Func = A * Mid * Mid + B * Mid + C
            If Func > 0 Then
                Xmax = Mid '最大値を再設定する
            Else
                Xmin = Mid '最小値を再設定する
            End If
            ' Mid is recomputed after the bounds move, so the value returned is the midpoint of
            ' the final interval, not the last point evaluated.
            Mid = (Xmin + Xmax) / 2 '中間値を再設定する
            ' The width is rounded to 3 places, so it reaches 0 once below 0.0005, after 12
            ' halvings of the starting width 1.999.
            DavesX = System.Math.Round(Xmax - Xmin, 3) '前後と差を求める
            If Func = 0 Or DavesX = 0 OrElse CShort(DavesX < System.Math.Abs(Xmin) * Gosa) > 0 Then Exit Do 'なければ、計算終わり

            i = i + 1
            If i > 100 Then Exit Do 'カントロール100回計算
        Loop

        ABC2 = Mid
    End Function

    ''' <summary>
    ''' Reads the lowest byte as red, the layout red + green·256 + blue·65536 used by VB's RGB
    ''' function and Win32 COLORREF. This is not the ARGB order of System.Drawing.Color.ToArgb.
    ''' Example: &amp;H336699 gives red &amp;H99 = 153.
    ''' </summary>
    Public Function RedFromRGB(ByVal rgb_Renamed As Integer) As Short
        'RGBcolorの整数カラーよりRedの部分を取り出す
        RedFromRGB = CShort(255 And rgb_Renamed)
    End Function

    ''' <summary>
    ''' The mask keeps bits 16 to 23 and integer division by 65536 shifts them down: &amp;H336699
    ''' gives &amp;H33 = 51.
    ''' </summary>
    Public Function BlueFromRGB(ByVal rgb_Renamed As Integer) As Short
        'RGBcolorの整数カラーよりBlueの部分を取り出す
        BlueFromRGB = CShort((16711680 And rgb_Renamed) \ 65536)
    End Function

    ''' <summary>
    ''' The mask keeps bits 8 to 15 and division by 256 shifts them down: &amp;H336699 gives
    ''' &amp;H66 = 102.
    ''' </summary>
    Public Function GreenFromRGB(ByVal rgb_Renamed As Integer) As Short
        'RGBcolorの整数カラーよりGreenの部分を取り出す
        GreenFromRGB = CShort((65280 And rgb_Renamed) \ 256)
    End Function

    Public Sub GetRedGreenBlue(ByVal rgbColor As Integer, ByRef Red As Short, ByRef Green As Short, ByRef Blue As Short)
        '整数colorデータをred、green、blueの成分に
        Red = RedFromRGB(rgbColor)
        Green = GreenFromRGB(rgbColor)
        Blue = BlueFromRGB(rgbColor)
    End Sub

    ''' <summary>
    ''' Direction as 0 to under 2π, counter-clockwise from +X with Y up, unlike Angle/LineToRadian,
    ''' which return -π to π. Atan(dy/dx) is shifted by +π when dx &lt; 0 and by +2π when dx &gt; 0
    ''' and dy &lt; 0. Examples: (0,0)-(1,-1) gives -π/4 + 2π = 7π/4; (0,0)-(-1,-1) gives π/4 + π =
    ''' 5π/4. A zero-length line gives 0.
    ''' </summary>
    Public Function LineAngle(ByVal X1 As Single,
                      ByVal Y1 As Single,
                      ByVal X2 As Single,
                      ByVal Y2 As Single,
                      Optional ByRef Degree As Short = False) As Single
        'LineAngle = 0 - ３６０
        '線の角度を求める
        'INPUT:X1,Y1 座標１の座標値
        'X2,Y2 座標２の座標値
        '　　　Degree<>0、角度を度数で表す
        'OUTPUT:角度を求める
        Dim Rad As Single
        Dim Q1, Q2 As Single

        Q1 = (X2 - X1)
        Q2 = (Y2 - Y1) '線の始点は座標原点とする、これを必要である
        ' Gosa is 0, so "vertical", "horizontal" and "same point" need exact equality.
        If System.Math.Abs(Q1) <= Gosa Then '縦線
            If System.Math.Abs(Q2) <= Gosa Then '同じ点
                Rad = 0
            Else
                If Q2 < 0 Then
                    Rad = PI * 1.5
                Else
                    Rad = PI / 2
                End If
            End If
        Else
            Rad = Q2 / Q1
            Rad = System.Math.Atan(Rad)
            '象限を決める
            If Q1 < 0 Then
                If System.Math.Abs(Q2) <= Gosa Then '１８０度、横直線
                    Rad = PI
                Else
                    '90 to 270
                    Rad = PI + Rad
                End If
            Else
                If System.Math.Abs(Q2) <= Gosa Then '0度
                    Rad = 0
                Else
                    '270 to 360
                    If Q2 < 0 Then Rad = PI * 2 + Rad
                End If
            End If
        End If
        '度数に変換
        If Degree Then
            LineAngle = taltelixcommon.RadianToDegree(Rad) '角度に変更
        Else
            LineAngle = Rad
        End If
    End Function

    ''' <summary>
    ''' Sums the signed angles that each edge subtends at the point (from Line2Angle): about 2π in
    ''' magnitude when inside, 0 when outside. Edges run from index i-1 to i starting at i = 1, and
    ''' the walk stops at the first vertex equal to Poly(0), so a ring closed by repeating its first
    ''' vertex ends there. Example: square (0,0),(1,0),(1,1),(0,1),(0,0) with point (0.5,0.5): four
    ''' edges of +π/2, sum 2π, result 1.
    ''' </summary>
    Public Function PointInPolyXY(ByVal Poly As PointF(),
                                    ByRef PointX As Single,
                                    ByVal PointY As Single) As Integer
        'RESULT：
        '         -1
        '         1 '点はポリゴンの中
        '         2 '点はポリゴンの外
        '         10 + i '点は頂点上
        '         1000 + i '点は辺の中間

        Dim i, M As Short
        Dim Ret As Short
        Dim Angle As Single
        Dim Sum As Single
        Dim Fx, Fy As Single '始点

        ' -1 remains when neither final test matches, for example a sum of 4π from a path that
        ' winds twice.
        PointInPolyXY = -1

        M = LBound(Poly)
        Fx = Poly(M).X
        Fy = Poly(M).Y
        For i = 1 To UBound(Poly)
            ' Before its angle is added, each edge is tested for the point lying on it; a vertex
            ' hit yields 10 + vertex index and a hit between vertices yields 1000 + i, the index
            ' of the edge's end vertex.
            Ret = OnLine(Poly(i - 1).X, Poly(i - 1).Y, Poly(i).X, Poly(i).Y, PointX, PointY)
            '点はラインに入っているか
            Select Case Ret
                Case ONLINE_MID
                    PointInPolyXY = 1000 + i
                    Exit For
                Case ONLINE_FIRST
                    PointInPolyXY = 10 + i - 1
                    Exit For
                Case ONLINE_END
                    PointInPolyXY = 10 + i
                    Exit For
            End Select

            ' Angle at the point from vertex i-1 to vertex i, positive when vertex i lies to the
            ' left (counter-clockwise).
            Angle = Line2Angle(PointX, PointY, Poly(i - 1).X, Poly(i - 1).Y, PointX, PointY, Poly(i).X, Poly(i).Y)
            Sum = Sum + Angle
            If System.Math.Abs(Fx - Poly(i).X) <= Gosa And System.Math.Abs(Fy - Poly(i).Y) <= Gosa Then '始点に戻った
                Exit For
            End If
        Next
        ' The decision below runs after an on-edge Exit For too, using the angles summed so far: a
        ' sum rounding to 0 replaces the result with 2, and one whose difference from 2π rounds to
        ' 0 replaces it with 1.
        Sum = System.Math.Abs(Sum)
        If System.Math.Round(Sum, ROUND_N) <= 0 Then
            PointInPolyXY = 2
        Else
            Angle = System.Math.Round(Sum - 2 * PI, ROUND_N)
            If Angle = 0 Then
                PointInPolyXY = 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Places a point against the line with two values: the cross product Sita = dx·(PointY-Y1) -
    ''' dy·(PointX-X1), whose sign gives the side (positive = left with Y up), and Para, the
    ''' fraction along the line. Collinear points get PointParaToCode(Para); others get LP_LEFTOUT
    ''' or LP_RIGHTOUT. PointPara always receives PointParaToCode(Para), an LP_ code rather than
    ''' Para. Example: line (0,0)-(10,0): (2.5,0) gives Sita 0, Para 0.25, LP_FIRSTMID; (2.5,1)
    ''' gives Sita 10, LP_LEFTOUT.
    ''' </summary>
    Public Function LineAndPoint(ByVal X1 As Single,
                            ByVal Y1 As Single,
                            ByVal X2 As Single,
                            ByVal Y2 As Single,
                            ByVal PointX As Single,
                            ByVal PointY As Single,
                            ByRef PointPara As Single) As Short
        '線上の点の位置を求める
        'INPUT:線の座標
        '点の座標
        'OUTPUT:PointPara 位置コード
        '           戻り値   LineAndPoint
        ' LP_FIRST = 1 '端点の始点
        ' LP_FIRSTMID
        ' LP_CENTER
        ' LP_ENDMID
        ' LP_END = 5 '端点の終点
        ' LP_FIRSTEX
        ' LP_ENDEX
        ' LP_LEFTOUT=10 '線より左
        ' LP_RIGHTOUT=20 '線より右
        ' 0 '線の長さが０

        Dim Q1, Q2, Q5, Q3, Q4 As Single
        Dim Sita As Single
        Dim Para As Single

        Q1 = System.Math.Round(PointX - X1, ROUND_N)
        Q2 = System.Math.Round(PointY - Y1, ROUND_N)
        Q3 = X2 - X1
        Q4 = Y2 - Y1
        Q5 = Q3 ^ 2 + Q4 ^ 2

        ' A zero-length line (squared length rounding to 0) skips everything: the result stays 0
        ' and PointPara is left as passed.
        If System.Math.Round(Q5, ROUND_N) <> 0 Then
            Sita = Q3 * Q2 - Q4 * Q1
            ' The cross product equals the point's distance from the line times the line's length,
            ' so this fixed tolerance allows less distance on longer lines: 0.0001 for length 10.
            If System.Math.Abs(Sita) < 0.001 Then '外積＝０の場合は同じ方向の線
                Sita = 0
            Else
                Sita = System.Math.Round(Sita, 3)
            End If
            ' For a sloped line Para comes from Y alone, which matches the fraction along the line
            ' for a collinear point, the only case where Para picks the return code.
            If Not (System.Math.Round(System.Math.Abs(Q4), 3) = 0) And Not (System.Math.Round(System.Math.Abs(Q3), 3) = 0) Then
                Para = Q2 / Q4
            ElseIf System.Math.Round(System.Math.Abs(Q4), 3) = 0 Then
                '横線にある場合（Y座標同じ）
                Para = Q1 / Q3
            ElseIf System.Math.Round(System.Math.Abs(Q3), 3) <> 0 Then
                Exit Function
            Else
                '縦線にある場合(X座標同じ）
                Para = Q2 / Q4
            End If
            ' Rounded to 3 places so PointParaToCode's tests for exactly 0, 0.5 and 1 can match.
            Para = System.Math.Round(Para, 3)
            '線上に点があるかどうかを調べる
            '0<Para<1 の中に点があり、
            'Para > 1 延長線上、LP_ENDEX
            'Para < 0 延長線上、LP_FIRSTEX
            Select Case True
                Case Sita = 0
                    LineAndPoint = PointParaToCode(Para)
                Case Sita > 0
                    LineAndPoint = LP_LEFTOUT
                Case Sita < 0
                    LineAndPoint = LP_RIGHTOUT
            End Select
            PointPara = PointParaToCode(Para)
        End If

    End Function

    ''' <summary>
    ''' The same as the 7-argument form; kaku receives its result (the LP_ code).
    ''' </summary>
    Public Function LineAndPoint(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single,
                                 ByVal PointX As Single, ByVal PointY As Single,
                                 ByRef PointPara As Single, ByRef kaku As Short) As Short
        kaku = LineAndPoint(X1, Y1, X2, Y2, PointX, PointY, PointPara)
        Return kaku
    End Function

    Public Function Line2Angle(ByVal LX1 As Single,
                               ByVal LY1 As Single,
                               ByVal LX2 As Single,
                               ByVal LY2 As Single,
                               ByVal mX1 As Single,
                               ByVal mY1 As Single,
                               ByVal mX2 As Single,
                               ByVal mY2 As Single,
                               Optional ByVal Degree As Short = False) As Single
        '２線の間の角度を求める
        'Degree<>0 度数(degree)で表し、

        Dim LineAng1, LineAng2 As Single
        Dim Ang As Single
        Dim L2P As Single
        LineAng1 = (LineAngle(LX1, LY1, LX2, LY2))
        LineAng2 = (LineAngle(mX1, mY1, mX2, mY2))

        '線２の終点が線１の左右どちらにあるか
        L2P = LineAndPoint(LX1, LY1, LX2, LY2, mX2, mY2, 0)
        If L2P = LP_LEFTOUT Then
            Ang = LineAng2 - LineAng1
            If Ang < 0 Then Ang = PI * 2 + Ang
        ElseIf L2P = LP_RIGHTOUT Then
            Ang = LineAng2 - LineAng1
            If Ang > PI Then Ang = Ang - PI * 2
        End If
        ' False converts to 0, so near-zero angles skip the assignment and the function returns
        ' its default 0.
        If System.Math.Round(Ang, 5) <> False Then
            If Degree Then Ang = taltelixcommon.RadianToDegree(Ang) '角度に変更
            Line2Angle = Ang
        End If
    End Function

    ''' <summary>
    ''' Maps an angle to quadrant 1 to 4, with each quadrant's upper bound included: up to π/2 (or
    ''' 90) is 1, up to π is 2, up to 3π/2 is 3, anything larger is 4. Negative angles fall into 1,
    ''' so the 0 to 2π values of LineAngle fit. Example: 200 degrees gives 3, exactly 90 gives 1.
    ''' </summary>
    Public Function AngleZone(ByVal AngleRorD As Single, Optional ByRef Degree As Short = False) As Short
        ' --- 角度から象限を求める ---
        'Degree<>0 角度は度数


        '' 戻り値
        Dim Jindo As Double '戻り値


        Select Case Degree
            Case 0
                ' Differences are rounded to 5 places, so an angle just above a boundary by less
                ' than 0.000005 still counts in the lower quadrant.
                If System.Math.Round(AngleRorD - PI / 2.0#, 5) <= 0 Then
                    ' 第一象限
                    Jindo = 1
                ElseIf System.Math.Round(AngleRorD - PI, 5) <= 0 Then
                    ' 第二象限
                    Jindo = 2
                ElseIf System.Math.Round(AngleRorD - PI * 3 / 2, 5) <= 0 Then
                    ' 第三象限
                    Jindo = 3
                Else
                    ' 第四象限
                    Jindo = 4
                End If
            Case Else
                If System.Math.Round(AngleRorD - 90, 5) <= 0 Then
                    ' 第一象限
                    Jindo = 1
                ElseIf System.Math.Round(AngleRorD - 180, 5) <= 0 Then
                    ' 第二象限
                    Jindo = 2
                ElseIf System.Math.Round(AngleRorD - 270, 5) <= 0 Then
                    ' 第三象限
                    Jindo = 3
                Else
                    ' 第四象限
                    Jindo = 4
                End If
        End Select

        AngleZone = Jindo
    End Function

    ''' <summary>
    ''' Converts a pitch given as rise per 10 units of run into degrees, atan(RoofSun / 10): 10
    ''' gives 45, 4 gives about 21.8.
    ''' </summary>
    Public Function RoofSunToDegree(ByVal RoofSun As Single) As Single
        '勾配（寸）を角度に変換
        RoofSunToDegree = taltelixcommon.RadianToDegree(System.Math.Atan(RoofSun / 10))
    End Function

    ''' <summary>
    ''' The exact points 1, 0.5 and 0 are tested first, each within 0.0005 after rounding to 3
    ''' places, so 0.9996 is LP_END and 0.4997 is LP_CENTER; the open ranges follow. Example: 0.25
    ''' gives LP_FIRSTMID, -0.2 LP_FIRSTEX, 1.3 LP_ENDEX.
    ''' </summary>
    Public Function PointParaToCode(ByVal Parameter As Single) As Short
        'Parameter  点のパラメータ

        Select Case True
            Case System.Math.Round(Parameter - 1, 3) = 0
                PointParaToCode = LP_END
            Case System.Math.Round(Parameter - 0.5, 3) = 0
                PointParaToCode = LP_CENTER
            Case System.Math.Round(Parameter, 3) = 0
                PointParaToCode = LP_FIRST
            Case Parameter < 0.5 And Parameter > 0
                PointParaToCode = LP_FIRSTMID
            Case Parameter > 0.5 And Parameter < 1
                PointParaToCode = LP_ENDMID
            Case Parameter < 0
                PointParaToCode = LP_FIRSTEX
            Case Parameter > 1
                PointParaToCode = LP_ENDEX
        End Select

    End Function

    Public Function CrossParaToCode(ByVal Para1 As Short, ByVal Para2 As Short) As Short
        '２線の端点の位置コードから交わりのコードを求める
        'Para1 線２の始点の位置、Para2 線２の終点の位置

        Select Case True
            Case Para1 = LP_LEFTOUT
                Select Case True
                    Case Para2 = LP_END
                        CrossParaToCode = CROSS_ENDEND
                    Case Para2 = LP_FIRST
                        CrossParaToCode = CROSS_ENDFIRST
                    Case Para2 > LP_FIRST And Para2 < LP_END
                        CrossParaToCode = CROSS_ENDMID
                End Select
            Case Para1 = LP_RIGHTOUT
                Select Case True
                    Case Para2 = LP_END
                        CrossParaToCode = CROSS_ENDEND
                    Case Para2 = LP_FIRST
                        CrossParaToCode = CROSS_ENDFIRST
                    Case Para2 > LP_FIRST And Para2 < LP_END
                        CrossParaToCode = CROSS_ENDMID
                End Select
            Case Para1 = LP_FIRST
                Select Case True
                    Case Para2 = LP_END
                        'Line Same as First and end
                        CrossParaToCode = CROSS_SAME
                    Case Para2 = LP_ENDEX
                        'First and Exent
                        CrossParaToCode = CROSS_P_FIRST
                    Case Para2 < LP_END
                        CrossParaToCode = CROSS_P_FIRSTEND
                    Case Para2 >= 10
                        'First and Out
                        CrossParaToCode = CROSS_FIRSTFIRST
                End Select
            ' For a start strictly inside and an end inside or on an endpoint, comparing the codes
            ' gives the direction: (2, 4) is +CROSS_P_FIRSTEND and (4, 2) is -CROSS_P_FIRSTEND.
            Case Para1 > LP_FIRST And Para1 < LP_END
                'Cross in the Line_1
                Select Case True
                    Case Para2 >= 10
                        CrossParaToCode = CROSS_FIRSTMID
                    Case Para2 = LP_ENDEX
                        'First and Exent
                        CrossParaToCode = CROSS_P_FIRST
                    Case Para2 <= LP_END
                        If Para1 <= Para2 Then
                            '+ 同じ方向
                            CrossParaToCode = CROSS_P_FIRSTEND
                        Else
                            '- 逆方向
                            CrossParaToCode = CROSS_P_FIRSTEND * -1
                        End If
                    Case Para2 = LP_FIRSTEX
                        '- 逆方向
                        CrossParaToCode = CROSS_P_FIRSTEND * -1
                End Select
            ' Mirrors the LP_FIRST case with negated codes, except that an end off to a side gives
            ' a positive CROSS_FIRSTEND.
            Case Para1 = LP_END
                Select Case True
                    Case Para2 = LP_FIRST
                        '- Line Same as First and end
                        CrossParaToCode = -CROSS_SAME
                    Case Para2 = LP_FIRSTEX
                        CrossParaToCode = -CROSS_P_FIRST
                    Case Para2 < LP_END
                        ' Center point
                        CrossParaToCode = -CROSS_P_FIRSTEND
                    Case Para2 >= 10
                        ' End & Out Point
                        CrossParaToCode = CROSS_FIRSTEND
                End Select
            Case Para1 = LP_FIRSTEX
                Select Case True
                    Case Para2 = LP_ENDEX
                        ' First And Extent Axis
                        CrossParaToCode = -CROSS_P_FIRSTEND
                    Case (Para2) > LP_FIRST And (Para2) <= LP_END
                        ' Extent Axis And Center Point
                        CrossParaToCode = CROSS_P_END
                End Select
            Case Para1 = LP_ENDEX
                Select Case True
                    Case Para2 >= LP_FIRST And (Para2 < LP_END)
                        CrossParaToCode = -CROSS_P_END
                    Case Para2 = LP_FIRSTEX
                        CrossParaToCode = -CROSS_P_FIRSTEND
                End Select
        End Select

    End Function

End Module
#End Region
