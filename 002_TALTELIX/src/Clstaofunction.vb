' Geometry helpers for drawing: crossings of ellipses with lines, polylines and circles, tangent
' points from an outside point, points on an ellipse at a given angle, and inside/outside tests
' against a tilted ellipse. The line routines and the tangent routine move input into the
' ellipse's own frame by subtracting the centre and, for a tilted ellipse, rotating by minus the
' axis angle. They then solve a quadratic, rotate the results back and add the centre again. Found
' points come back through ByRef arrays sized to the count, with the count usually also returned.
' Angle conversion and single-point rotation go through taltelixcommon, and segment tests go
' through CADFUNC.
Imports System.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Management


Public Class Clstaofunction
#Region "幾何学"


#Region "　RadianRotateMove　ラジアン角度ベースの回転(座標回転) "
    ''' <summary>
    ''' Returns 0, 1 or 2 crossings of the infinite line through (x1,y1)-(x2,y2) with an ellipse
    ''' centred at (cx,cy), with semi-axis a along x and b along y before tilting by jikuangle
    ''' degrees. The points are written to pos in absolute coordinates. When 0 is returned, pos is
    ''' not resized and keeps whatever the caller passed in.
    ''' </summary>
    Friend Function EllipseLine(ByVal cx As Single, ByVal cy As Single, ByVal a As Single, ByVal b As Single, _
                         ByVal x1 As Single, ByVal y1 As Single, _
                         ByVal x2 As Single, ByVal y2 As Single, _
                         ByRef pos() As PointF, Optional ByVal jikuangle As Single = 0) As Integer
        '3		2	楕円の中心を原点とした楕円と線の二交点
        '4		1	楕円の中心を原点とした楕円と線の接点
        '5	0	なし


        Dim kotae As Integer = 0
        '作業用。
        Dim dx1, dy1, dx2, dy2 As Single
        ' rcp stays 0 when there is no tilt or when a = b, because rotating a circle changes
        ' nothing; a zero rcp also skips the rotation back at the end.
        Dim rcp As Single = 0
        dx1 = (x1 - cx)
        dy1 = (y1 - cy)

        dx2 = (x2 - cx)
        dy2 = (y2 - cy)

        ' Turning both endpoints by minus the tilt aligns the ellipse axes with x and y, so the
        ' plain equation x²/a² + y²/b² = 1 applies.
        If jikuangle <> 0 Then
            If a <> b Then
                rcp = taltelixcommon.DegreeToRadian(jikuangle)
                taltelixcommon.RadianRotateMove(0, 0, -rcp, dx1, dy1)
                taltelixcommon.RadianRotateMove(0, 0, -rcp, dx2, dy2)
            End If
        End If

        Dim as1, bs1, aa, bb, cc As Single
        Dim d1 As Single
        '解く。

        If Math.Round(dx2 - dx1, 3) <> 0 Then
            ' The x difference is rounded to 3 decimals first, so a nearly vertical line whose
            ' |dx| is below 0.0005 goes to the vertical branch instead of producing a huge slope.
            as1 = (dy2 - dy1) / (dx2 - dx1)
            ' Intercept of the line in the centred, untilted frame, so that y = as1·x + bs1 there.
            bs1 = dy1 - as1 * dx1 '線分で必ずこれをすること。
        Else
            ' Handled as a vertical line at dx1 from the centre: touching the end of the x axis gives
            ' one point, a line strictly between the ends gives two, otherwise the result is 0. The
            ' points are absolute, so they are turned back about the centre.
            If dx1 = -a Then


                kotae = 1


                ReDim pos(0)
                pos(0).X = cx - a
                pos(0).Y = cy
            ElseIf dx1 = a Then
                kotae = 1


                ReDim pos(0)
                pos(0).X = cx + a
                pos(0).Y = cy
            ElseIf -a < dx1 And dx1 < a Then
                'y=-b/a*SQRT(a2-x2)
                'x=+b/a*SQRT(a2-y2)

                Dim tmp As Single
                ' From x²/a² + y²/b² = 1, y = ±b·sqrt(1 − x²/a²); for example a=2, b=1, dx1=1
                ' gives tmp = sqrt(0.75) ≈ 0.866, so the points are (cx+1, cy±0.866).
                tmp = (1 - (dx1 ^ 2 / a ^ 2)) * (b ^ 2)
                tmp = (Math.Sqrt(tmp))

                kotae = 2

                ReDim pos(1)
                pos(0).X = cx + dx1
                pos(0).Y = cy + tmp
                pos(1).X = cx + dx1
                pos(1).Y = cy - tmp


            End If
            If rcp <> 0 Then
                If kotae > 0 Then
                    RadianRotateMove(cx, cy, rcp, pos)
                End If
            End If
            Return kotae
        End If

        ' Substituting y = as1·x + bs1 into the ellipse equation gives aa·x² + bb·x + cc = 0. For
        ' example, a=2, b=1 and the line y=0 give aa=0.25, bb=0, cc=−1, d1=1 and x=±2.
        aa = (1 / a ^ 2 + as1 ^ 2 / b ^ 2)
        bb = 2 * as1 * bs1 / b ^ 2
        cc = (bs1 ^ 2) / b ^ 2 - 1

        ' The sign of the discriminant picks two points, one tangent point or none; the tangent
        ' case needs an exact zero in Single arithmetic.
        d1 = bb ^ 2 - 4 * aa * cc
        If d1 > 0 Then
            Dim tmp As Single
            tmp = Math.Sqrt(d1)
            ReDim pos(1)

            kotae = 2


            pos(0).X = (-bb + tmp) / (2 * aa)
            pos(0).Y = pos(0).X * as1 + bs1
            pos(1).X = (-bb - tmp) / (2 * aa)
            pos(1).Y = pos(1).X * as1 + bs1


        ElseIf d1 = 0 Then
            ReDim pos(0)
            kotae = 1


            pos(0).X = -bb / (2 * aa)
            pos(0).Y = pos(0).X * as1 + bs1

        End If
        ' These points are still relative to the centre, so they are turned about the origin first
        ' and only then shifted by (cx,cy); reversing the order would rotate about the wrong
        ' point.
        If rcp <> 0 Then
            If kotae > 0 Then
                RadianRotateMove(0, 0, rcp, pos)
            End If
        End If
        If kotae > 0 Then

            pos(0).X += ((cx))
            pos(0).Y += ((cy))
        End If
        If kotae > 1 Then
            pos(1).X += ((cx))
            pos(1).Y += ((cy))
        End If

        Return kotae


    End Function
    ''' <summary>
    ''' Rotates every point of the array in place by RotateAngle radians about (OriginX,OriginY),
    ''' using the standard x·cos − y·sin, x·sin + y·cos form; cos and sin are kept as Double.
    ''' </summary>
    Friend Sub RadianRotateMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef movePoint() As PointF)

        Dim cosA As Double = Math.Cos(CSng(RotateAngle))
        Dim sinA As Double = Math.Sin(CSng(RotateAngle))
        Dim i As Integer

        Dim x2, y2 As Single

        For i = 0 To movePoint.Length - 1
            x2 = CSng((movePoint(i).X - OriginX) * cosA - (movePoint(i).Y - OriginY) * sinA)
            y2 = CSng((movePoint(i).X - OriginX) * sinA + (movePoint(i).Y - OriginY) * cosA)
            movePoint(i).X = x2 + OriginX
            movePoint(i).Y = y2 + OriginY
        Next
    End Sub

#End Region


#Region " 楕円と直線の交点を求める2"

    Public Function EllipseLineCross(ByVal ex As Single, ByVal ey As Single, ByVal a As Single, ByVal b As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByRef pos() As PointF) As Integer
        ' Vertical and horizontal lines are checked against the ends of the axes; each Return
        ' False converts to 0 for the Integer result, and a line between the ends crosses twice.
        If x1 = x2 Then
            If x1 < ex - a Then
                Return False
            ElseIf x1 = ex - a Then
                ReDim pos(0)
                pos(0) = New PointF(ex - a, ey)
                Return 1
            ElseIf x1 > ex + a Then
                Return False
            ElseIf x1 = ex + a Then

                ReDim pos(0)
                pos(0) = New PointF(ex + a, ey)
                Return 1
            Else
                Return EllipseLine(ex, ey, a, b, x1, y1, x2, y2, pos)
            End If
        ElseIf y1 = y2 Then
            If y1 < ey - b Then
                Return False
            ElseIf y1 = ey - b Then
                ReDim pos(0)
                pos(0) = New PointF(ex, ey - b)
                Return 1
            ElseIf y1 > ey + b Then
                Return False
            ElseIf y1 = ey + b Then
                ReDim pos(0)
                pos(0) = New PointF(ex, ey + b)
                Return 1
            Else
                Return EllipseLine(ex, ey, a, b, x1, y1, x2, y2, pos)
            End If
        Else
            ' Any other line is turned into slope m and intercept c in absolute coordinates and
            ' solved by the overload, which handles only an untilted ellipse.
            Dim m, c As Single
            m = (y2 - y1) / (x2 - x1)
            c = y1 - m * x1
            Dim j As Integer = EllipseLineCross(ex, ey, a, b, m, c, pos)
            Return j

        End If
    End Function

    ''' <summary>
    ''' Solves the line y = m·x + c against (x−ex)²/a² + (y−ey)²/b² = 1 directly in absolute
    ''' coordinates. pos is always reassigned, to two points, one point or an empty array, and its
    ''' length is returned.
    ''' </summary>
    Public Function EllipseLineCross(ByVal ex As Single, ByVal ey As Single, ByVal a As Single, ByVal b As Single, ByVal m As Single, ByVal c As Single, ByRef pos() As PointF) As Integer
        'ax^2+bxy+cy^2+dx+ey+f=0

        Dim oys As Single
        ' Intercept measured from the ellipse centre's y, so that y − ey = m·x + oys.
        oys = c - ey
        '傾き M

        Dim ac As Single = a * a
        Dim bc As Single = b * b
        Dim mc As Single = m * m
        Dim gekai As Single

        Dim a1, b1 As Single


        ' Expanding the substituted equation gives b1·x² + a1·x + gekai = 0; gekai is the constant
        ' term, b1 the x² term and a1 the x term.
        gekai = ex * ex / ac + (oys * oys) / bc - 1

        a1 = -2 * ex / ac + 2 * m * (c - ey) / bc
        b1 = 1 / ac + mc / bc

        Dim cr As Single
        ' Example: centre (0,0), a=2, b=1, m=1, c=0 gives b1=1.25, a1=0, gekai=−1 and cr=5, so x =
        ' ±0.894 and y = ±0.894, which satisfies 0.8/4 + 0.8 = 1.
        cr = (a1 * a1) - 4 * gekai * b1

        If cr > 0 Then
            '2交点
            Dim crs As Single = Math.Sqrt(cr)
            Dim wx, wy As Single
            wx = (-a1 + crs) / (2 * b1)
            wy = m * wx + c

            ReDim pos(1)
            pos(0) = New PointF(wx, wy)

            wx = (-a1 - crs) / (2 * b1)
            wy = m * wx + c
            pos(1) = New PointF(wx, wy)
        ElseIf cr = 0 Then
            'y= b/-(2a)


            Dim wx, wy As Single
            wx = (-a1) / (2 * b1)
            wy = m * wx + c
            ReDim pos(0)
            pos(0) = New PointF(wx, wy)
        Else
            ' An empty array makes the final pos.Length return 0.
            ReDim pos(-1)
        End If

        Return pos.Length
    End Function
#End Region

    ''' <summary>
    ''' 楕円上の点を返す
    ''' </summary>
    Public Function EllipseAnglePos(ByVal ex As Single, ByVal ey As Single, ByVal a As Single, ByVal b As Single, ByVal angle As Single) As PointF
        '楕円の傾きは0度固定
        Dim ka As Single
        ' The angle is rounded to 4 decimals and moved into range by a single ±360 shift, so the
        ' exact axis angles below can be matched.
        Dim point As PointF
        ka = Math.Round(angle, 4)
        If ka > 360 Then
            ka = ka - 360
        ElseIf ka < 0 Then
            ka = ka + 360
        End If
        ' The four axis angles are returned directly, because the tangent used below is undefined
        ' at 90 and 270.
        If ka = 0 Then
            point = New PointF(a + ex, ey)
            Return point
        ElseIf ka = 90 Then
            point = New PointF(ex, b + ey)
            Return point
        ElseIf ka = 180 Then
            point = New PointF(ex - a, ey)
            Return point
        ElseIf ka = 270 Then
            point = New PointF(ex, ey - b)
            Return point
        End If
        ' The unshifted angle is used here, which is harmless because tan repeats every 180
        ' degrees.
        Dim radangle As Double = taltelixcommon.DegreeToRadian(angle)

        '基準点を決定
        Dim tangmen As Double
        ' The point lies where the ray from the centre at this polar angle meets the ellipse: x =
        ' 1/sqrt(1/a² + t²/b²), y = t·x with t = tan. For a=2, b=1 and 45°, x = y = sqrt(0.8) ≈
        ' 0.894. This is the ray angle, not the parametric angle.
        tangmen = Math.Tan(radangle)
        Dim x_m As Double
        x_m = 1 / (1 / a ^ 2 + (tangmen ^ 2) / b ^ 2)

        x_m = Math.Sqrt(x_m)

        'y1 = mx1
        Dim y_m As Double
        y_m = tangmen * x_m

        '座標系の四分円は
        '0~90	(+,+)
        '90~180 (-,+)
        '180~270	(-,-)
        '270~360	(+,-)


        Dim pm As Single = 1
        ' The square root gives only positive x, so quadrants 2 and 3 flip both signs. For
        ' example, at 135° t=−1, so (0.894, −0.894) becomes (−0.894, 0.894). At 225°, t is
        ' positive and both coordinates become negative.
        Dim pm2 As Single = 1
        If (0 < ka And ka < 90) Or (-360 < ka And ka < -270) Then
            '第1象限
            pm = 1
            pm2 = 1
        End If
        If (90 < ka And ka < 180) Or (-270 < ka And ka < -180) Then
            '第2象限
            pm = -1
            pm2 = -1
        End If
        If (180 < ka And ka < 270) Or (-180 < ka And ka < -90) Then
            '第3象限
            pm = -1
            pm2 = -1
        End If
        If (270 < ka And ka < 360) Or (-90 < ka And ka < 0) Then
            '第4象限
            pm = 1
            pm2 = 1
        End If
        x_m = ex + x_m * pm
        y_m = ey + y_m * pm2

        point = New PointF(x_m, y_m)
        Return point
    End Function

    ''' <summary>
    ''' 円弧の始点と終点を返す
    ''' </summary>
    Public Function ArchEndPoint(ByVal ex As Single, ByVal ey As Single, ByVal a As Single, ByVal b As Single, ByVal startangle As Single, ByVal sweepangle As Single) As PointF()
        ' The end point uses startangle + sweepangle, so a 30° start with a 300° sweep gives the
        ' point at 330°.
        Dim pos(1) As PointF
        pos(0) = EllipseAnglePos(ex, ey, a, b, startangle)
        pos(1) = EllipseAnglePos(ex, ey, a, b, startangle + sweepangle)
        Return pos
    End Function


    ''' <summary>
    ''' 点の楕円に対する位置を判定する値を返す（1で楕円上）
    ''' </summary>
    ''' <param name="cp">楕円の中心座標</param>
    ''' <param name="a">楕円のX軸長さ</param>
    ''' <param name="b">楕円のY軸長さ</param>
    ''' <param name="ang">楕円の傾き</param>
    Public Function EllipsePosCheck(ByVal cp As PointF, ByVal a As Single, ByVal b As Single, ByVal ang As Single, ByVal x As Single, ByVal y As Single) As Single
        ' Untilts the point about the centre and returns x²/a² + y²/b²: below 1 is inside, 1 is on
        ' the ellipse and above 1 is outside. For example, a=2, b=1 and an offset of (1,0) give
        ' 0.25.
        Dim ra As Single = taltelixcommon.DegreeToRadian(-ang)
        Dim rx, ry As Single
        rx = x - cp.X
        ry = y - cp.Y
        taltelixcommon.RadianRotateMove(0, 0, ra, rx, ry)
        Dim d1 As Single
        d1 = rx * rx / a / a + ry * ry / b / b
        Return d1
    End Function
    Public Function EllipsePosCheck(ByVal cp As PointF, ByVal a As Single, ByVal b As Single, ByVal ang As Single, ByVal pos As PointF) As Single
        Dim d1 As Single
        d1 = EllipsePosCheck(cp, a, b, ang, pos.X, pos.Y)
        Return d1
    End Function


    ''' <summary>
    ''' Combines the tilt coefficients with the centre to get the six general-conic coefficients of
    ''' the ellipse.
    ''' </summary>
    Private Function EllipseAngleFactor(ByVal cp As PointF, ByVal a As Single, ByVal b As Single, ByVal ang As Single) As Double()
        'ax2+2bxy+cy2+2dx+2ey+f=0　一般形をそのまま使用する
        Dim j() As Double
        j = EllipseFactor(a, b, ang)
        Dim k() As Double
        k = EllipseCenterFactor(cp, j(0), j(1), j(2))
        Return k

    End Function
    ''' <summary>
    ''' Expands a·(x−px)² + 2b·(x−px)(y−py) + c·(y−py)² into aa·x² + bb·xy + cc·y² + dd·x + ee·y +
    ''' ff; bb holds twice b because b is the half xy coefficient. This polynomial equals 1 on the
    ''' ellipse.
    ''' </summary>
    Private Function EllipseCenterFactor(ByVal ep As PointF, ByVal a As Single, ByVal b As Single, ByVal c As Single) As Double()

        Dim aa As Double = a
        Dim bb As Double = 2 * b
        Dim cc As Double = c
        Dim dd As Double = -2 * (a * ep.X + b * ep.Y)
        Dim ee As Double = -2 * (b * ep.X + c * ep.Y)
        Dim ff As Double = a * ep.X * ep.X
        ff += 2 * b * ep.X * ep.Y
        ff += c * ep.Y * ep.Y
        Dim j(5) As Double
        j(0) = aa
        j(1) = bb
        j(2) = cc
        j(3) = dd
        j(4) = ee
        j(5) = ff
        Return j
    End Function

    ''' <summary>
    ''' 原点を中心とする楕円に対する点の位置を判定する値を返す
    ''' </summary>
    Public Function EllipsePosCheck(ByVal a As Single, ByVal b As Single, ByVal ang As Single, ByVal pos As PointF) As Single
        Dim d1 As Single

        ' f holds A, B and C of the tilted ellipse, with B being half the xy coefficient.
        Dim f() As Double
        f = Me.EllipseFactor(a, b, ang)
        Dim c1, c2 As Double
        c1 = pos.X * pos.X
        c2 = pos.Y * pos.Y

        ' A·x² + 2B·xy + C·y² equals x²/a² + y²/b² of the point after untilting it, so the scale
        ' matches the other overloads: 1 means on an ellipse centred at the origin.
        d1 = f(0) * c1 + f(1) * pos.X * pos.Y * 2 + f(2) * c2

        'ax2+bxy+cy2+dx+ey+f=0
        Return d1

    End Function
    ''' <summary>
    ''' Returns A = cos²/a² + sin²/b², B = cos·sin·(1/b² − 1/a²) and C = sin²/a² + cos²/b² for an
    ''' ellipse tilted by ang degrees. At ang=90, A=1/b², B=0 and C=1/a², so the axes swap.
    ''' </summary>
    Private Function EllipseFactor(ByVal a As Single, ByVal b As Single, ByVal ang As Single) As Double()
        Dim fa, fb, fc As Double
        Dim rangle As Double = ang * Math.PI / 180
        Dim z1, z2, z3 As Double
        Dim c1, c2, c3, c4, c5 As Double

        z1 = Math.Cos(rangle)
        z2 = Math.Sin(rangle)

        c1 = z1 * z1
        c2 = z2 * z2
        c3 = a * a
        c4 = b * b
        z3 = c1 / c3 + c2 / c4


        c5 = -1 / c3 + 1 / c4
        fa = z3
        fb = z1 * z2 * c5
        fc = c2 / c3 + c1 / c4

        Dim fparam(2) As Double
        fparam(0) = fa
        fparam(1) = fb
        fparam(2) = fc

        Return fparam
    End Function

#Region "楕円の接点を求める"
    ''' <summary>
    ''' Returns the tangent points on the ellipse seen from outpos: two points for an outside point,
    ''' and an empty array when the discriminant is negative, as for a point inside.
    ''' </summary>
    Public Function EllipseContact(ByVal cp As PointF, ByVal a As Single, ByVal b As Single, ByVal ang As Single, ByVal outpos As PointF) As PointF()
        Dim x, y As Double
        x = outpos.X
        y = outpos.Y

        Dim x1, y1 As Double

        Dim lc, nm1, nc2 As Double

        If ang <> 0 Then
            RotateDegreeMove(cp.X, cp.Y, -ang, x, y)
        End If

        x1 = x - cp.X
        y1 = y - cp.Y

        ' A tangent point (X,Y) lies on both the ellipse and the polar line X·x1/a² + Y·y1/b² = 1.
        ' Taking Y from the polar line and substituting it gives lc·X² + nm1·X + nc2 = 0. y1 is a
        ' divisor, so a point level with the centre in the untilted frame yields non-finite
        ' values.
        lc = (1 / a ^ 2 + x1 ^ 2 * b ^ 2 / (a ^ 4 * y1 ^ 2))
        nm1 = -2 * x1 * b ^ 2 / a ^ 2 / y1 ^ 2
        nc2 = (b ^ 2 / y1 ^ 2 - 1)
        Dim rx1 As PointF() = {}
        ' Example: a=2, b=1 and a centred point (0,2) give lc=0.25, nm1=0, nc2=−0.75 and cr=0.75,
        ' so the tangent points are (±1.732, 0.5).
        Dim cr As Double = nm1 ^ 2 - 4 * lc * nc2
        If cr > 0 Then
            cr = Math.Sqrt(cr)
            ReDim rx1(1)
            x = (-nm1 + cr) / (2 * lc)
            y = (1 - ((x * x1 / (a ^ 2)))) * (b ^ 2) / y1
            rx1(0).X = x
            rx1(0).Y = y
            x = (-nm1 - cr) / (2 * lc)
            y = (1 - ((x * x1 / (a ^ 2)))) * (b ^ 2) / y1
            rx1(1).X = x
            rx1(1).Y = y
        ElseIf cr = 0 Then
            ReDim rx1(0)
            x = (-nm1) / (2 * lc)
            rx1(0).X = x
            y = (1 - ((x * x1 / (a ^ 2)))) * (b ^ 2) / y1
            rx1(0).Y = y
        Else
            Return rx1
        End If
        ' The points are still relative to the centre, so they are turned back about (0,0) before
        ' the centre is added.
        If ang <> 0 Then
            '回転を戻す
            Dim cpx, cpy As Single
            cpx = 0
            cpy = 0
            RotateDegreeMove(cpx, cpy, ang, rx1(0).X, rx1(0).Y)
            If rx1.Length > 1 Then
                RotateDegreeMove(cpx, cpy, ang, rx1(1).X, rx1(1).Y)
            End If
        End If

        rx1(0).X += cp.X
        rx1(0).Y += cp.Y
        If rx1.Length > 1 Then
            rx1(1).X += cp.X
            rx1(1).Y += cp.Y
        End If
        Return rx1

    End Function
#End Region
#Region "楕円と折れ線の交点"

    ''' <summary>
    ''' For each polyline segment, the ellipse is crossed with the segment's infinite line. Only
    ''' points whose CADFUNC.LineAndPoint code is 2, 3 or 4 are appended to x and y, and the number
    ''' appended is returned. x and y are grown with ReDim Preserve and are left as passed when
    ''' nothing is found.
    ''' </summary>
    Public Function EllipsePolyCross(ByVal cx As Single, ByVal cy As Single, ByVal rx As Single, ByVal ry As Single, ByVal angle As Single, ByVal poly() As PointF, ByRef x() As Double, ByRef y() As Double) As Integer
        Dim s1 As Integer

        Dim num As Integer = 0
        Dim hs As Short
        '0:交点なし 1:点が一致する場合。 2:線分の数が異なる過誤▲頂点が直線の場合。 3:線の中の点と線が交差する場合 4:線の外の点と線が交差する場合 5:線と線が接しているが、頂点と頂点で一致する

        Dim cpx(-1), cpy(-1) As Double
        Dim si As Integer

        For s1 = 0 To poly.Length - 2

            ' cpx and cpy are reused for every segment; when si is 0, they are not read.
            si = EllipsLine(cx, cy, rx, ry, poly(s1).X, poly(s1).Y, poly(s1 + 1).X, poly(s1 + 1).Y, cpx, cpy, angle)

            For s2 = 0 To si - 1

                Dim ls1x1 As Single = poly(s1).X
                Dim ls1y1 As Single = poly(s1).Y
                Dim ls1x2 As Single = poly(s1 + 1).X
                Dim ls1y2 As Single = poly(s1 + 1).Y

                Dim ls2x1 As Single = cpx(s2)
                Dim ls2y1 As Single = cpy(s2)

                Dim shs As Single = hs
                Dim kaku As Short = 0

                CADFUNC.LineAndPoint(ls1x1, ls1y1, ls1x2, ls1y2, ls2x1, ls2y1, shs, kaku)
                hs = shs

                If hs > 1 And hs < 5 Then
                    ReDim Preserve x(num)
                    ReDim Preserve y(num)
                    x(num) = cpx(s2)
                    y(num) = cpy(s2)
                    ReDim Preserve y(num)
                    num += 1
                End If
            Next
        Next
        Return num
    End Function
    ''' <summary>
    ''' Same solution as EllipseLine, but the points go into separate Double arrays px and py, which
    ''' are left untouched when 0 is returned.
    ''' </summary>
    Friend Function EllipsLine(ByVal Ecx As Single, ByVal Ecy As Single, ByVal Erx As Single, ByVal Ery As Single, _
                         ByVal Lx1 As Single, ByVal Ly1 As Single, _
                         ByVal Lx2 As Single, ByVal Ly2 As Single, _
                         ByRef px() As Double, ByRef py() As Double, Optional ByVal jikuangle As Single = 0) As Integer
        '3		2	楕円の中心を原点とした楕円と線の二交点
        '4		1	楕円の中心を原点とした楕円と線の接点
        '5	0	なし


        Dim kotae As Integer = 0
        '作業用。
        Dim dx1, dy1, dx2, dy2 As Single
        Dim rcp As Single = 0
        dx1 = (Lx1 - Ecx)
        dy1 = (Ly1 - Ecy)

        dx2 = (Lx2 - Ecx)
        dy2 = (Ly2 - Ecy)

        If jikuangle <> 0 Then
            If Erx <> Ery Then
                rcp = taltelixcommon.DegreeToRadian(jikuangle)
                taltelixcommon.RadianRotateMove(0, 0, -rcp, dx1, dy1)
                taltelixcommon.RadianRotateMove(0, 0, -rcp, dx2, dy2)
            End If
        End If

        Dim s1, s2, a, b, aa, bb, cc, d1 As Single
        '解く。

        If Math.Round(dx2 - dx1, 3) <> 0 Then
            s1 = (dy2 - dy1) / (dx2 - dx1)
            s2 = dy1 - s1 * dx1 '線分で必ずこれをすること。
        Else
            If dx1 = -Erx Then


                kotae = 1


                ReDim px(0)
                ReDim py(0)
                px(0) = Ecx - Erx
                py(0) = Ecy
            ElseIf dx1 = Erx Then
                kotae = 1


                ReDim px(0)
                ReDim py(0)
                px(0) = Ecx + Erx
                py(0) = Ecy
            ElseIf -Erx < dx1 And dx1 < Erx Then
                'y=-b/a*SQRT(a2-x2)
                'x=+b/a*SQRT(a2-y2)

                Dim tmp As Single
                tmp = (1 - (dx1 ^ 2 / Erx ^ 2)) * (Ery ^ 2)
                tmp = (Math.Sqrt(tmp))

                kotae = 2

                ReDim px(1)
                ReDim py(1)
                px(0) = Ecx + dx1
                py(0) = Ecy + tmp
                px(1) = Ecx + dx1
                py(1) = Ecy - tmp


            End If
            If rcp <> 0 Then
                If kotae > 0 Then
                    ' In the vertical case the points are already absolute, so they are turned
                    ' about the centre.
                    RadianRotateMove(Ecx, Ecy, rcp, px, py)
                End If
            End If
            Return kotae
        End If

        a = Erx
        b = Ery
        aa = (1 / a ^ 2 + s1 ^ 2 / b ^ 2)
        bb = 2 * s1 * s2 / b ^ 2
        cc = (s2 ^ 2) / b ^ 2 - 1

        d1 = bb ^ 2 - 4 * aa * cc
        If d1 > 0 Then
            Dim tmp As Single
            tmp = Math.Sqrt(d1)
            ReDim px(1)
            ReDim py(1)
            kotae = 2
            px(0) = (-bb + tmp) / (2 * aa)
            py(0) = s1 * px(0) + s2
            px(1) = (-bb - tmp) / (2 * aa)
            py(1) = s1 * px(1) + s2

        ElseIf d1 = 0 Then
            ReDim px(0)
            ReDim py(0)
            kotae = 1


            px(0) = -bb / (2 * aa)
            py(0) = (s1 * px(0) + s2)

        End If
        If rcp <> 0 Then
            If kotae > 0 Then
                ' Points relative to the centre are turned about the origin before the centre is
                ' added back.
                RadianRotateMove(0, 0, rcp, px, py)
            End If
        End If
        If kotae > 0 Then

            px(0) += ((Ecx))
            py(0) += ((Ecy))
        End If
        If kotae > 1 Then
            px(1) += ((Ecx))
            py(1) += ((Ecy))
        End If

        Return kotae


    End Function


    ''' <summary>
    ''' Rotates the X/Y pairs in place by RotateAngle radians about the origin point; arrays of
    ''' unequal length are left as they are. cos and sin are Single here.
    ''' </summary>
    Private Sub RadianRotateMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef X() As Double, ByRef Y() As Double)
        If X.Length <> Y.Length Then Exit Sub
        Dim cosA As Single = Math.Cos(CSng(RotateAngle))
        Dim sinA As Single = Math.Sin(CSng(RotateAngle))
        Dim i As Integer

        Dim x2, y2 As Single

        For i = 0 To X.Length - 1
            x2 = CSng((X(i) - OriginX) * cosA - (Y(i) - OriginY) * sinA)
            y2 = CSng((X(i) - OriginX) * sinA + (Y(i) - OriginY) * cosA)
            X(i) = x2 + OriginX
            Y(i) = y2 + OriginY
        Next
    End Sub

    ''' <summary>
    ''' PointF version: segment crossings come from taltelixcommon.EllipsLine and are filtered by
    ''' the same LineAndPoint codes. It returns a new array that is empty when no point is kept.
    ''' </summary>
    Public Function EllipsePolyCross(ByVal cx As Single, ByVal cy As Single, ByVal rx As Single, ByVal ry As Single, ByVal angle As Single, ByVal poly() As PointF) As PointF()
        Dim s1 As Integer
        Dim ppoly() As PointF = {}

        Dim num As Integer = 0
        Dim hs As Short
        '0:交点なし 1:点が一致する場合。 2:線分の数が異なる過誤▲頂点が直線の場合。 3:線の中の点と線が交差する場合 4:線の外の点と線が交差する場合 5:線と線が接しているが、頂点と頂点で一致する

        Dim cp(-1) As PointF
        Dim si As Integer

        For s1 = 0 To poly.Length - 2

            si = taltelixcommon.EllipsLine(cx, cy, rx, ry, poly(s1).X, poly(s1).Y, poly(s1 + 1).X, poly(s1 + 1).Y, cp, angle)

            For s2 = 0 To si - 1
                Dim ls1x1 As Single = poly(s1).X
                Dim ls1y1 As Single = poly(s1).Y
                Dim ls1x2 As Single = poly(s1 + 1).X
                Dim ls1y2 As Single = poly(s1 + 1).Y

                Dim ls2x1 As Single = cp(s2).X
                Dim ls2y1 As Single = cp(s2).Y

                Dim shs As Single = hs
                Dim kaku As Short = 0

                CADFUNC.LineAndPoint(ls1x1, ls1y1, ls1x2, ls1y2, ls2x1, ls2y1, shs, kaku)
                hs = shs

                If hs > 1 And hs < 5 Then
                    ReDim Preserve ppoly(num)
                    ppoly(num) = cp(s2)
                    num += 1
                End If
            Next
        Next
        Return ppoly
    End Function
#End Region
#Region "円と円の交点"
    Friend Function CircleCross(ByVal cp1 As PointF, ByVal r1 As Single, ByVal cp2 As PointF, ByVal r2 As Single) As PointF()
        Dim pos(-1) As PointF
        ' Centres at least r1+r2 apart give no points, so circles touching from outside return an
        ' empty array.
        Dim len As Single = CADFUNC.LineLength(cp1.X, cp1.Y, cp2.X, cp2.Y, 4)
        If len >= r1 + r2 Then Return pos
        Dim dwx, dwy, gm, a, b As Single
        dwx = cp2.X - cp1.X
        dwy = cp2.Y - cp1.Y
        ' With d = cp2 − cp1 and a = |d|², gm = (a + r1² − r2²)/2 is the chord's distance along d,
        ' scaled by |d|. b = a·r1² − gm² must be positive for two crossings, so one circle inside
        ' the other gives none. Example: cp1=(0,0), r1=5, cp2=(8,0), r2=5 gives gm=32, b=576 and
        ' points (4,−3) and (4,3).
        gm = dwx * dwx + dwy * dwy + r1 * r1 - r2 * r2
        gm /= 2
        a = dwx * dwx + dwy * dwy
        b = a * r1 * r1 - gm * gm
        If b > 0 Then
            b = Math.Sqrt(b)
            ReDim pos(1)
            pos(0).X = cp1.X + (gm * dwx + dwy * b) / a
            pos(0).Y = cp1.Y + (gm * dwy - dwx * b) / a
            pos(1).X = cp1.X + (gm * dwx - dwy * b) / a
            pos(1).Y = cp1.Y + (gm * dwy + dwx * b) / a
        End If
        Return pos
    End Function
#End Region
#Region "多角形の判定"
#Region "RectFs"
    ''' <summary>
    ''' 矩形をある点のまわりに回転
    ''' </summary>
    ''' <param name="rect">矩形</param>
    ''' <param name="ang">角度</param>
    Public Function RectFRotate(ByVal rect As RectangleF, ByVal ang As Single) As RectangleF
        RectFRotate = taltelixcommon.RectFRotate(rect, ang)
    End Function
    ''' <summary>
    ''' 矩形をある点のまわりに回転
    ''' </summary>
    ''' <param name="rect">矩形</param>
    ''' <param name="ang">角度</param>
    ''' <param name="org">原点</param>
    Public Function RectFRotate(ByVal rect As RectangleF, ByVal ang As Single, ByVal org As PointF) As PointF()
        RectFRotate = taltelixcommon.RectFRotate(rect, ang, org)
    End Function
    ''' <summary>
    ''' Tests every segment of poly1 against every segment of poly2 with CADFUNC.LineCross and keeps
    ''' the crossing cp whenever the hss code is 2, 3 or 4.
    ''' </summary>
    Friend Function RectFsCrossPos(ByVal poly1() As PointF, ByVal poly2() As PointF) As PointF()
        '折れ線同士の交点を検出する
        Dim s1pos1, s1pos2, s2pos1, s2pos2 As PointF
        Dim hs, hss As Short
        Dim cp As PointF
        Dim ret(-1) As PointF
        Dim num As Integer = 0
        For i As Integer = 0 To poly1.Length - 2
            s1pos1 = poly1(i)
            s1pos2 = poly1((i + 1))
            For j As Integer = 0 To poly2.Length - 2
                s2pos1 = poly2(j)
                s2pos2 = poly2((j + 1))

                hs = CADFUNC.LineCross(s1pos1.X, s1pos1.Y, s1pos2.X, s1pos2.Y, s2pos1.X, s2pos1.Y, s2pos2.X, s2pos2.Y, cp.X, cp.Y, hss)
                If hss > 1 And hss < 5 Then
                    ReDim Preserve ret(num)
                    ret(num) = cp
                    num += 1
                End If
            Next
        Next
        Return ret
    End Function
#End Region


#End Region

#End Region

#Region "財産"
    ''' <summary>
    ''' Angle in degrees; the point is changed in place by taltelixcommon.
    ''' </summary>
    Public Sub RotateDegreeMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef movex As Single, ByRef movey As Single)
        taltelixcommon.RotateDegreeMove(OriginX, OriginY, RotateAngle, movex, movey)
    End Sub
    ''' <summary>
    ''' Angle in radians; the point is changed in place by taltelixcommon.
    ''' </summary>
    Public Sub RadianRotateMove(ByVal OriginX As Single, ByVal OriginY As Single, ByVal RotateAngle As Single, ByRef X As Single, ByRef Y As Single)
        taltelixcommon.RadianRotateMove(OriginX, OriginY, RotateAngle, X, Y)
    End Sub
#End Region


End Class
