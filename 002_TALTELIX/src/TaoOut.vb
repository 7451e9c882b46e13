' Draws the shapes and text of a drawing-command set onto a GDI+ Graphics: lines, arrows,
' dimension marks, ellipses, boxes, pies, arcs, tables, curves, and shadowed, hatched, gradient or
' warped text, plus cloud and zigzag balloons. Most shape kinds come in two forms: one takes a
' string array and parses its fields from index 1 onward with CSng or CInt, and a typed overload
' does the drawing. The methods that rotate the Graphics save its state, translate to an anchor,
' rotate, draw about the origin and restore the state, so the caller's transform is left as it
' was. Arc descriptions pass between methods as strings joined with "'*'". pfArcSizeData builds
' them, and the cloud, pie, arc and angle-dimension methods split them again and read entries 1 to
' 6.
Imports System.Math
Class TaoOut

    ''' <summary>
    ''' Backing fields for OffX and OffY. They start at 0, and in this class they are read and
    ''' written only through the two properties.
    ''' </summary>
    Dim m_offx As Single
    Dim m_offy As Single
    ''' <summary>
    ''' ''X バランス補正用
    ''' </summary>
    Friend Property OffX() As Single
        Get
            Return m_offx
        End Get
        Set(ByVal value As Single)
            m_offx = value
        End Set
    End Property

    ''' <summary>
    ''' ''Y バランス補正
    ''' </summary>
    Friend Property OffY() As Single
        Get
            Return m_offy
        End Get
        Set(ByVal value As Single)
            m_offy = value
        End Set
    End Property

    ''(X1,Y1) - (X2,Y2)の線を一文字ずつ書く
    Friend Sub taoString(ByVal grfx As Graphics, ByVal txt As String, ByVal fnt As Font, ByVal brs As Brush, ByVal x1 As Single, ByVal y1 As Single, _
     ByVal x2 As Single, ByVal y2 As Single)

        ' The line's angle goes through RadianToDegree because RotateTransform below works in
        ' degrees. Llength is the distance the characters must span.
        Dim ang As Single = LineAngle(x1, y1, x2, y2, 0)
        Dim Rangle As Single = RadianToDegree(ang)
        Dim Llength As Single = LineLength(x1, y1, x2, y2, 0)

        Dim chlen As Single = 0.0F
        Dim i, n As Integer
        Dim ch As String
        n = txt.Length
        Dim cspace As Single = 0.0F
        ' The first pass adds up the widths of the characters, measuring each one on its own, so
        ' the spacing below matches the per-character drawing in the second pass.
        For i = 0 To n - 1
            ch = txt.Substring(i, 1)
            Dim size As SizeF = MesureSize(ch, fnt, grfx)
            chlen += size.Width()
        Next i
        If n > 1 Then
            cspace = (Llength - chlen) / (n - 1)
        End If

        Dim x0, y0, width As Single
        x0 = 0
        y0 = 0
        ' Moves the origin to the line start and turns the x axis along the line. Each glyph is
        ' then placed by the running x0 alone, with y0 kept at 0, so the top of each glyph box
        ' lies on the line.
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(x1, y1)
        grfx.RotateTransform(Rangle)
        For i = 0 To n - 1
            ch = txt.Substring(i, 1)
            grfx.DrawString(ch, fnt, brs, x0, y0)
            ' Advances by the same measured width as the first pass plus the shared gap, which
            ' keeps the two passes in step.
            Dim size As SizeF = MesureSize(ch, fnt, grfx)
            width = size.Width()
            x0 += width + cspace

        Next i
        ' Restores the caller's transform. Save and Restore must stay paired, or later drawing
        ' would inherit this rotation.
        grfx.Restore(state)
    End Sub
    ''' <summary>
    ''' brs が空ならば描画無し
    ''' </summary>
    Friend Sub taoString(ByVal grfx As Graphics, ByVal txt As String, ByVal fnt As Font, ByVal brs As Brush, _
        ByVal x As Single, ByVal y As Single, ByVal angle As Single, ByVal format As StringFormat)
        ' A missing brush means nothing is drawn; it is not treated as an error.
        If brs Is Nothing Then Exit Sub
        ' With no angle the text is drawn straight at (x,y). Otherwise the origin moves to (x,y)
        ' and turns, so the StringFormat alignment applies about that anchor in the rotated frame.
        If angle = 0.0! Then
            grfx.DrawString(txt, fnt, brs, x, y, format)
        Else
            Dim state As Drawing2D.GraphicsState = grfx.Save()

            grfx.TranslateTransform(x, y)
            If angle <> 0.0F Then
                grfx.RotateTransform(angle)
            End If
            grfx.DrawString(txt, fnt, brs, 0, 0, format)
            grfx.Restore(state)
        End If
    End Sub
    Friend Sub taoString(ByVal grfx As Graphics, ByVal txt As String, ByVal fnt As Font, ByVal brs As Brush, _
    ByVal x As Single, ByVal y As Single)

        grfx.DrawString(txt, fnt, brs, x, y)

    End Sub
    Friend Sub taoLine(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)
        ' Fields 1 to 4 are x1, y1, x2 and y2; element 0 is not read. CSng parses the text using
        ' the current culture and throws when a field is not numeric.
        Dim x1 As Single = CSng(para(1))
        Dim y1 As Single = CSng(para(2))
        Dim x2 As Single = CSng(para(3))
        Dim y2 As Single = CSng(para(4))
        taoLine(grfx, pn, x1, y1, x2, y2)
    End Sub
    Friend Sub taoLine(ByVal grfx As Graphics, ByVal pn As Pen, _
            ByVal x1 As Single, ByVal y1 As Single, _
            ByVal x2 As Single, ByVal y2 As Single)

        ' Draws from the origin after translating to (x1,y1). On screen this gives the same
        ' segment as a direct DrawLine, and the Graphics state is put back afterwards.
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(x1, y1)
        grfx.DrawLine(pn, 0, 0, x2 - x1, y2 - y1)
        grfx.Restore(state)
    End Sub
    Friend Sub taoRotateLine(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)
        ' Fields: the centre (x0,y0), the length p1 behind the centre, the length p2 ahead of it,
        ' then the angle in degrees.
        Dim x0 As Single = CSng(para(1))
        Dim y0 As Single = CSng(para(2))
        Dim p1 As Single = CSng(para(3))
        Dim p2 As Single = CSng(para(4))
        Dim angle As Single = CSng(para(5))

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(x0, y0)
        grfx.RotateTransform(angle)
        ' Along the rotated x axis the segment runs from −p1 to +p2 through the centre. Example:
        ' angle 90, p1 10 and p2 20 turn +x to point down the screen, giving a vertical line from
        ' 10 above the centre to 20 below it.
        grfx.DrawLine(pn, -p1, 0, p2, 0)
        grfx.Restore(state)
    End Sub
    Friend Sub taoLines(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        ' The point list is field 2, parsed by String2PointF with Chr(3) between entries; field 1
        ' is not read here. DrawLines needs at least two points.
        Dim xy() As PointF = String2PointF(para(2), Chr(3))
        grfx.DrawLines(pn, xy)

    End Sub

    Friend Sub ArrowLine(ByVal grfx As Graphics, ByVal para() As String, ByVal pn As Pen, _
                ByVal arw As Single, ByVal arh As Single)
        Dim x1 As Single = CSng(para(1))
        Dim y1 As Single = CSng(para(2))
        Dim x2 As Single = CSng(para(3))
        Dim y2 As Single = CSng(para(4))
        ' Field 5 is the arrow code. Its sign picks filled or open heads, and its absolute value
        ' picks which ends get one (see ArrowDraw).
        Dim arrow As Integer = CInt(para(5))
        ArrowLine(grfx, x1, y1, x2, y2, arrow, pn, arw, arh)

    End Sub
    'ArrowLine 
    Friend Function ArrowData(ByVal X As Single, ByVal Y As Single, _
    ByVal pos As Integer, ByVal arw As Single, ByVal arh As Single) As PointF()
        ' Builds an unrotated head with its tip at (X,Y). For pos 1 the base lies arw to the +x
        ' side; for pos 2 it lies to the −x side. In both cases the base reaches arh/2 above and
        ' below. Example: X 10, Y 20, arw 6, arh 4 and pos 1 give (10,20), (16,22), (16,18). Any
        ' other pos leaves all three points at (0,0). The caller rotates the result about the tip
        ' by the line angle.
        Dim pt(2) As PointF
        If pos = 1 Then
            pt(0) = New PointF(X, Y)
            pt(1) = New PointF(X + arw, Y + arh / 2.0F)
            pt(2) = New PointF(X + arw, Y - arh / 2.0F)

        End If

        If pos = 2 Then
            pt(0) = New PointF(X, Y)
            pt(1) = New PointF(X - arw, Y + arh / 2.0F)
            pt(2) = New PointF(X - arw, Y - arh / 2.0F)

        End If
        Return pt

    End Function
    'ArrowLine
    Friend Sub ArrowDraw(ByVal grfx As Graphics, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, _
    ByVal Y2 As Single, ByVal Arrow As Integer, ByVal pn As Pen, _
                    ByVal arw As Single, ByVal arh As Single)

        ' Negative codes fill the heads and positive codes draw open heads. The absolute value
        ' picks the ends: 1 the start, 2 the end, 3 both. Zero or any other value draws no head.
        Dim fill As Boolean = (Arrow < 0)

        Dim anticlockwise As Integer = Math.Abs(Arrow)
        ' Line angle in radians (last argument 0). Before rotation, pos 1 puts a head's base on
        ' the +x side and pos 2 on the −x side, so the two heads face opposite ways along the
        ' line.
        Dim ang As Single = taoAngle(X1, Y1, X2, Y2, 0)
        Dim pt() As PointF
        If fill = True Then

            ' The fill brush takes the pen's colour and is disposed once both heads are drawn.
            Dim brs As New SolidBrush(pn.Color)
            If anticlockwise = 1 Or anticlockwise = 3 Then
                pt = ArrowData(X1, Y1, 1, arw, arh)
                ArrowDraw(grfx, brs, pt, X1, Y1, ang)
            End If
            If anticlockwise = 2 Or anticlockwise = 3 Then
                pt = ArrowData(X2, Y2, 2, arw, arh)
                ArrowDraw(grfx, brs, pt, X2, Y2, ang)
            End If
            brs.Dispose()

        Else

            If anticlockwise = 1 Or anticlockwise = 3 Then
                pt = ArrowData(X1, Y1, 1, arw, arh)
                ArrowDraw(grfx, pn, pt, X1, Y1, ang)
            End If
            If anticlockwise = 2 Or anticlockwise = 3 Then
                pt = ArrowData(X2, Y2, 2, arw, arh)
                ArrowDraw(grfx, pn, pt, X2, Y2, ang)
            End If

        End If

    End Sub
    Friend Sub ArrowDraw(ByVal grfx As Graphics, ByVal para() As String, ByVal pn As Pen)

        Dim X1 As Single = CSng(para(1))
        Dim Y1 As Single = CSng(para(2))
        Dim X2 As Single = CSng(para(3))
        Dim Y2 As Single = CSng(para(4))
        Dim Arrow As Integer = CInt(para(5))
        ' Fields 6 and 7, named CAP1 and CAP2, are passed on as the head length arw and the head
        ' width arh.
        Dim CAP1 As Single = CSng(para(6))
        Dim CAP2 As Single = CSng(para(7))

        ArrowDraw(grfx, X1, Y1, X2, Y2, Arrow, pn, CAP1, CAP2)

    End Sub
    Friend Sub ArrowDraw(ByVal grfx As Graphics, ByVal brs As Brush, _
                                         ByVal pt() As PointF, _
                                         ByVal x As Single, ByVal y As Single, _
                                         ByVal angle As Single)
        ' RadianRotateMove changes pt in place, turning the three points by angle radians about
        ' the tip (x,y). The array passed in therefore ends up rotated too.
        RadianRotateMove(x, y, angle, pt)
        grfx.FillPolygon(brs, pt)

    End Sub
    'ArrowLine
    Friend Sub ArrowDraw(ByVal grfx As Graphics, ByVal pn As Pen, _
                                         ByVal pt() As PointF, _
                                         ByVal x As Single, ByVal y As Single, _
                                         ByVal angle As Single)
        RadianRotateMove(x, y, angle, pt)
        ' Only the two sides from the tip are drawn, which gives an open head; the base from pt(1)
        ' to pt(2) is left out.
        grfx.DrawLine(pn, pt(0), pt(1))
        grfx.DrawLine(pn, pt(0), pt(2))

    End Sub
    ''矢印線図形
    Friend Sub ArrowLine(ByVal grfx As Graphics, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, _
        ByVal Y2 As Single, ByVal Arrow As Integer, ByVal pn As Pen, _
                        ByVal arw As Single, ByVal arh As Single)

        '線分
        grfx.DrawLine(pn, X1, Y1, X2, Y2)
        ' The line is drawn first, so the heads lie on top of it.
        ArrowDraw(grfx, X1, Y1, X2, Y2, Arrow, pn, arw, arh)

    End Sub

    ''' <summary>
    ''' Draws a dimension line with a measured label. Fields: 1–4 the end points, 5 optional label
    ''' text, 6 the extension length Cap1, 7 the extension offset Cap2, 8 the dot size, 9 the scale.
    ''' It returns the scaled length text whatever label is shown.
    ''' </summary>
    Friend Function taoDimLine(ByVal grfx As Graphics, ByVal para() As String, ByVal pn As Pen, ByVal fnt As Font, _
                         ByVal brs As SolidBrush) As String
        Dim X1 As Single = CSng(para(1))
        Dim Y1 As Single = CSng(para(2))
        Dim X2 As Single = CSng(para(3))
        Dim Y2 As Single = CSng(para(4))
        Dim angle2 As Single = taoAngle(X1, Y1, X2, Y2, 0)
        Dim angle1 As Double = RadianToDegree(angle2)


        ' Length scaled by field 9, formatted with group separators and no decimals. Example:
        ' length 125.4 with scale 2 gives 250.8, shown as 251.
        Dim distance As Single = Math.Sqrt(Math.Pow(X1 - X2, 2) + Math.Pow(Y1 - Y2, 2))
        Dim scale As Single = CSng(para(9))


        distance *= scale

        Dim dimtxt As String = ""
        Dim Dlen As String = distance.ToString("#,0")

        If para(5) = "" Then
            dimtxt = Dlen
        Else

            ' A non-empty field 5 is used only if it parses as a number, and TryParse also writes
            ' that number into scale. "12.5" shows 12.5 and sets scale to 12.5. Text that does not
            ' parse sets scale to 0 and leaves the label empty.
            If Single.TryParse(para(5), scale) Then dimtxt = para(5)

        End If
        ' A zero scale hides the label, whether the 0 came from field 9 or from field 5 given as
        ' "0".
        If (scale = 0) Then dimtxt = ""


        ' Half of field 8 is used as the dot size. A negative value skips both the main line and
        ' the end dots.
        Dim DotR As Single = CSng(para(8)) / 2
        If DotR >= 0 Then
            ' Draws the segment from fields 1–4 in the current coordinates. The extension lines,
            ' dots and label below are placed relative to the current origin, with the far end at
            ' (Dx,dY).
            taoLine(grfx, pn, para)
        End If

        Dim Dx As Single = X2 - X1
        Dim dY As Single = Y2 - Y1
        Dim Cap1 As Single = CSng(para(6))
        Dim Cap2 As Single = CSng(para(7))

        If Cap1 <> 0 Then


            ' A quarter turn from the line angle gives the direction of the extension lines. Each
            ' one runs from Cap2 out to Cap2+Cap1 along that direction, turned about the origin by
            ' RadianRotateMove; the results are read back from capX and capY.
            Dim lineangle As Single = angle2 + PI / 2
            Dim capX1 As Single = Cap2
            Dim capY1 As Single = 0.0
            Dim capX2 As Single = Cap2 + Cap1
            Dim capY2 As Single = 0.0

            RadianRotateMove(0, 0, lineangle, capX1, capY1)
            RadianRotateMove(0, 0, lineangle, capX2, capY2)

            ' The same extension is drawn at both ends, at the origin and shifted by (Dx,dY),
            ' followed by a dimension line from the origin to (Dx,dY).
            grfx.DrawLine(pn, capX2, capY2, capX1, capY1)

            grfx.DrawLine(pn, Dx + capX2, dY + capY2, Dx + capX1, dY + capY1)

            grfx.DrawLine(pn, 0, 0, Dx, dY)

        End If
        ' Zero becomes 0.5 so a dot still appears. taoEllipseF takes a width and height, so DotR
        ' here is the full size of each dot, which is half of field 8.
        If DotR = 0 Then DotR = 0.5!
        If DotR > 0 Then
            taoEllipseF(grfx, brs, 0, 0, DotR, DotR, 0)
            taoEllipseF(grfx, brs, Dx, dY, DotR, DotR, 0)
        End If
        If Trim(dimtxt) <> "" Then
            ' The label is centred on the midpoint and turned by the line angle in degrees, using
            ' alignment codes 1 and 2 for AlignFormat.
            taoRotatedString(grfx, dimtxt, Dx / 2, dY / 2, angle1, 1, 2, fnt, brs)
        End If
        Return Dlen
    End Function

    ''' <summary>
    ''' Variant with one perpendicular tick at each end. Fields: 1–4 the end points, 5 the length
    ''' text (empty means measure it), 6 the tick length, 7 the dot size. scalex and scaley only
    ''' decide whether the label is drawn.
    ''' </summary>
    Friend Sub taoDimLine(ByVal grfx As Graphics, ByVal para() As String, ByVal pn As Pen, ByVal fnt As Font, _
                         ByVal brs As SolidBrush, ByVal scalex As Single, ByVal scaley As Single)


        Dim X1 As Single = CSng(para(1))
        Dim Y1 As Single = CSng(para(2))
        Dim X2 As Single = CSng(para(3))
        Dim Y2 As Single = CSng(para(4))
        Dim angle2 As Single = taoAngle(X1, Y1, X2, Y2, 0)
        Dim angle1 As Double = RadianToDegree(angle2)


        Dim distance As Single
        ' An empty field 5 takes the unscaled geometric length; otherwise field 5 must parse as a
        ' number.
        If para(5) = "" Then
            distance = Math.Sqrt(Math.Pow(X1 - X2, 2) + Math.Pow(Y1 - Y2, 2))
        Else
            distance = CSng(para(5))
        End If
        ' Writes the length back into field 5 of the caller's array with one decimal place (12.345
        ' becomes "12.3"). That text is the label, and it stays in para after the call.
        para(5) = String.Format("{0:0.0}", distance)

        ' Field 7 is the dot size, used without halving. A negative value skips the line and the
        ' dots; zero becomes 1.
        Dim DotR As Single = CSng(para(7))
        If DotR >= 0 Then taoLine(grfx, pn, para)

        Dim Dx As Single = X2 - X1
        Dim dY As Single = Y2 - Y1
        ' Negated, so the sign of field 6 picks which side of the line the ticks stand on. Each
        ' tick runs from an end point along the perpendicular for the absolute value of field 6.
        Dim Cap1 As Single = -CSng(para(6))

        If Cap1 <> 0 Then

            Dim lineangle As Single = angle2 + CSng(PI / 2)
            Dim capX1 As Single = Cap1
            Dim capY1 As Single = 0.0

            RadianRotateMove(0, 0, lineangle, capX1, capY1)

            grfx.DrawLine(pn, 0, 0, capX1, capY1)
            grfx.DrawLine(pn, Dx, dY, Dx + capX1, dY + capY1)

        End If

        If DotR = 0 Then DotR = 1.0

        If DotR > 0 Then
            taoEllipseF(grfx, brs, 0, 0, DotR, DotR, 0)
            taoEllipseF(grfx, brs, Dx, dY, DotR, DotR, 0)
        End If

        ' The label is drawn only when both scales are positive.
        If scalex > 0 AndAlso scaley > 0 Then
            taoRotatedString(grfx, para(5), Dx / 2, dY / 2, angle1, 1, 2, fnt, brs)
        End If



    End Sub

    ''' <summary>
    ''' Draws an angle dimension on an ellipse arc. Field 1 is an arc record split on "'*'": entries
    ''' 1–6 are the centre X,Y, the radii Rx,Ry, and the start and sweep in degrees. Field 2 is the
    ''' label and field 3 the length of the ticks at the arc ends.
    ''' </summary>
    Friend Sub taoAngleDim(ByVal grfx As Graphics, ByVal para() As String, ByVal pn As Pen, ByVal fnt As Font, _
                                 ByVal brs As SolidBrush)


        Dim str As String = para(1)
        Dim arg() As String = Split(str, "'*'")
        Dim X As Single = CSng(arg(1))
        Dim Y As Single = CSng(arg(2))
        Dim Rx As Single = CSng(arg(3))
        Dim Ry As Single = CSng(arg(4))
        Dim p2 As Single = CSng(arg(5))
        Dim p3 As Single = CSng(arg(6))

        Dim str2 As String = para(2)

        Dim LineScale As Single = CSng(para(3))

        Dim P4 As Single = p2 + p3
        Dim vx As Single = X - 0.5F
        Dim vy As Single = Y - 0.5F

        ' A 1×1 circle marks the centre. The arc uses the bounding box at the centre minus the
        ' radii, which is what DrawArc expects.
        grfx.DrawEllipse(pn, vx, vy, 1.0F, 1.0F)
        grfx.DrawArc(pn, X - Rx, Y - Ry, Rx * 2, Ry * 2, p2, p3)

        ' Both arc ends get 1×1 black dots, whatever brush was passed in.
        Dim Sp0 As PointF = EllipsePoint(X, Y, Rx, Ry, p2)
        vx = Sp0.X - 0.5F
        vy = Sp0.Y - 0.5F
        grfx.FillEllipse(Brushes.Black, vx, vy, 1.0F, 1.0F)
        Dim Sp4 As PointF = EllipsePoint(X, Y, Rx, Ry, P4)
        vx = Sp4.X - 0.5F
        vy = Sp4.Y - 0.5F
        grfx.FillEllipse(Brushes.Black, vx, vy, 1.0F, 1.0F)

        Dim sp1, sp2 As PointF
        ' A nonzero LineScale draws ticks at the same two angles, from an ellipse shrunk by
        ' LineScale in both radii out to the arc ends. A negative value puts the ticks outside the
        ' arc.
        If LineScale <> 0 Then

            sp1 = EllipsePoint(X, Y, Rx - LineScale, Ry - LineScale, p2)
            sp2 = EllipsePoint(X, Y, Rx - LineScale, Ry - LineScale, P4)

            grfx.DrawLine(pn, sp1.X, sp1.Y, Sp0.X, Sp0.Y)
            grfx.DrawLine(pn, sp2.X, sp2.Y, Sp4.X, Sp4.Y)

        End If

        ' The default label is the sweep with a degree sign, for example " 45°" for a 45-degree
        ' sweep.
        If str2 = "" Then
            str2 = " " & p3.ToString() & "°"
        End If

        Dim sp As New PointF
        ' GetEllipsCenterAngle gets the radii, start and sweep and fills sp.X and sp.Y, which are
        ' then used as an offset from the centre. Its returned angle, less 90, turns the label.
        Dim sweepangle As Single = GetEllipsCenterAngle(Rx, Ry, p2, p3, sp.X, sp.Y)
        Dim angle As Single
        angle = sweepangle
        sp.X = sp.X + X
        sp.Y = sp.Y + Y
        angle -= 90
        taoRotatedString(grfx, str2, sp.X, sp.Y, angle, 1, 2, fnt, brs)

    End Sub
    ''' <summary>
    ''' Returns the signed sweep from StartAngle to EndAngle, taking the short way round when the
    ''' angles are two or more quadrants apart. Example: start 350 (quadrant 4) and end 10 (quadrant
    ''' 1) give q −3; the raw sweep −340 exceeds 180, so 360 is added, giving 20. The reverse, 10 to
    ''' 350, gives −20. Angles in neighbouring quadrants keep the raw difference.
    ''' </summary>
    Friend Function pfSweepAngle(ByVal StartAngle As Single, ByVal EndAngle As Single) As Single

        Dim startquadrant As Integer = pfAngleQuadrant(StartAngle)
        Dim endquadrant As Integer = pfAngleQuadrant(EndAngle)

        Dim q As Integer = endquadrant - startquadrant
        Dim qa As Integer = Math.Abs(q)

        Dim sweep As Single = EndAngle - StartAngle
        If qa > 1 Then
            If Math.Abs(sweep) > 180.0F Then
                If q > 0 Then
                    sweep -= 360.0F
                Else
                    sweep += 360.0F
                End If
            End If
        End If

        Return sweep

    End Function


    'c-----------------------------------------------------------------------
    ' Check if all of the angles are in the same quadrant.
    ' If so, the answer is trivial.
    'C
    Friend Function pfAngleQuadrant(ByVal Angle As Single) As Integer
        ' Wraps by at most one turn: 450 becomes 90 and −30 becomes 330, but 800 and −400 stay out
        ' of range. After rounding to four decimals, [0,90) gives 1, [90,180) gives 2, [180,270)
        ' gives 3 and [270,360) gives 4. Anything else, including exactly 360, returns 0.
        Dim ptn As Single

        Dim Quadrant As Integer
        ptn = Angle

        If ptn > 360.0 Then
            ptn -= 360.0!
        ElseIf ptn < 0.0! Then
            ptn += 360.0!
        End If

        ptn = Math.Round(ptn, 4)
        If ptn >= 0.0F AndAlso ptn < 90.0F Then
            Quadrant = 1
        Else
            If ptn >= 90 AndAlso ptn < 180.0F Then
                Quadrant = 2
            Else
                If ptn >= 180.0F AndAlso ptn < 270.0F Then
                    Quadrant = 3
                Else
                    If ptn >= 270.0F AndAlso ptn < 360.0F Then
                        Quadrant = 4
                    Else

                    End If
                End If
            End If
        End If

        Return Quadrant

    End Function
    Friend Sub taoEllipse(ByVal grfx As Graphics, ByVal pn As Pen, ByVal X As Single, ByVal Y As Single, ByVal Rx As Single, ByVal Ry As Single, Optional ByVal Angle As Single = 0)

        ' Rotates about the centre: the origin moves to (X,Y) and the ellipse box is drawn from
        ' (−Rx,−Ry), so Angle in degrees turns the ellipse in place.
        Dim state As Drawing2D.GraphicsState = grfx.Save()

        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(Angle)
        grfx.DrawEllipse(pn, -Rx, -Ry, Rx * 2, Ry * 2)
        grfx.Restore(state)

    End Sub

    Friend Sub taoEllipse(ByVal grfx As Graphics, ByVal pn As Pen, _
                                  ByVal para() As String)

        ' Fields 1–4 are the centre and radii. The angle in field 5 is read only when the array
        ' has at least six elements.
        Dim pl As Integer = para.Length
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim Rx As Single = CSng(para(3))
        Dim Ry As Single = CSng(para(4))
        Dim angle As Single = 0
        If pl >= 6 Then
            angle = CSng(para(5))
        End If
        taoEllipse(grfx, pn, X, Y, Rx, Ry, angle)
    End Sub
    Friend Sub taoEllipseF(ByVal grfx As Graphics, ByVal brs As Brush, _
                            ByVal x As Single, ByVal y As Single, _
                            ByVal w As Single, ByVal h As Single, _
                            ByVal ang As Single, Optional ByVal pn As Pen = Nothing)


        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(x, y)
        If ang <> 0 Then grfx.RotateTransform(ang)
        ' x and y are reused as the box corner relative to the new origin. w and h are the full
        ' width and height, so the ellipse is centred on the original point.
        x = -w / 2.0!
        y = -h / 2.0!
        grfx.FillEllipse(brs, x, y, w, h)
        If pn IsNot Nothing Then
            grfx.DrawEllipse(pn, x, y, w, h)
        End If
        grfx.Restore(state)

    End Sub

    Friend Sub taoEllipseF(ByVal grfx As Graphics, ByVal brs As Brush, _
                            ByVal para() As String, Optional ByVal pn As Pen = Nothing)

        Dim pl As Integer = para.Length
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim Rx As Single = CSng(para(3))
        Dim Ry As Single = CSng(para(4))
        ' The order matters: translate to the centre, rotate, then shift by −Rx,−Ry, so the turn
        ' happens about the centre. Rotating after the shift would swing the ellipse about its box
        ' corner.
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)

        ' The rotation in field 5 is read when the array has more than five elements.
        If pl > 5 Then
            Dim angle As Single = CSng(para(5))
            If angle <> 0 Then grfx.RotateTransform(angle)
        End If

        grfx.TranslateTransform(-Rx, -Ry)
        grfx.FillEllipse(brs, 0.0F, 0.0F, Rx * 2, Ry * 2)

        If pn IsNot Nothing Then
            grfx.DrawEllipse(pn, 0.0F, 0.0F, Rx * 2, Ry * 2)
        End If

        grfx.Restore(state)

    End Sub

    Friend Sub taoRectAngle(ByVal grfx As Graphics, ByVal pn As Pen, _
                            ByVal rect As RectangleF, _
                            ByVal angle As Single)
        ' The rotated form turns about the rectangle's top-left corner, not its centre.
        If angle <> 0 Then
            Dim state As Drawing2D.GraphicsState = grfx.Save()
            grfx.TranslateTransform(rect.X, rect.Y)
            grfx.RotateTransform(angle)
            grfx.DrawRectangle(pn, 0, 0, rect.Width, rect.Height)
            grfx.Restore(state)
        Else
            grfx.DrawRectangle(pn, rect.X, rect.Y, rect.Width, rect.Height)
        End If

    End Sub

    ''' <summary>
    ''' Draws a plain outline from fields 1–4; no rotation field is read.
    ''' </summary>
    Friend Sub taoRectAngle(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)
        Dim Xp As Single = CSng(para(1))
        Dim Yp As Single = CSng(para(2))
        Dim w As Single = CSng(para(3))
        Dim h As Single = CSng(para(4))
        grfx.DrawRectangle(pn, Xp, Yp, w, h)
    End Sub

    Friend Sub taoRectAngle(ByVal grfx As Graphics, ByVal pn As Pen, ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Heigth As Single)
        grfx.DrawRectangle(pn, X, Y, Width, Heigth)

    End Sub
    Friend Sub taoRectAngleF(ByVal grfx As Graphics, ByVal brs As Brush, _
                            ByVal rect As RectangleF, ByVal Angle As Single)

        ' Rotates about the top-left corner of rect, like taoRectAngle.
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(rect.X, rect.Y)
        grfx.RotateTransform(Angle)
        grfx.FillRectangle(brs, 0, 0, rect.Width, rect.Height)
        grfx.Restore(state)


    End Sub


    Friend Sub taoRectAngleF(ByVal grfx As Graphics, ByVal para() As String)
        Dim pl As Integer = para.Length
        Dim rect As New RectangleF
        rect.X = CSng(para(1))
        rect.Y = CSng(para(2))
        rect.Width = CSng(para(3))
        rect.Height = CSng(para(4))

        ' Field 5 picks the brush. 0 gives a solid colour named in field 7. Any other value gives
        ' a hatch: its style name in field 7 goes through Enum.Parse, and fields 8 and 9 name its
        ' fore and back colours. Field 6 is the angle in degrees, and colours are looked up with
        ' Color.FromName.
        Dim patternflag As Integer = CInt(para(5))
        If patternflag = 0 Then

            Dim angle As Single = CSng(para(6))
            Dim col As Color = Color.FromName(para(7))
            Dim b As New SolidBrush(col)

            If angle <> 0 Then
                Dim state As Drawing2D.GraphicsState = grfx.Save()
                ' The world turns about the origin. Before the fill, the corner is turned by the
                ' opposite angle (in radians) about the origin, so this and the world rotation
                ' cancel out at the corner.
                grfx.RotateTransform(angle)
                angle = CSng(DegreeToRadian(angle))
                RadianRotateMove(0, 0, -angle, rect.X, rect.Y)
                grfx.FillRectangle(b, rect)
                grfx.Restore(state)
            Else
                grfx.FillRectangle(b, rect)
            End If
            b.Dispose()
        Else

            Dim angle As Single = CSng(para(6))
            Dim style As Drawing2D.HatchStyle = CInt([Enum].Parse(GetType(Drawing2D.HatchStyle), para(7)))

            Dim fcol As Color = Color.FromName(para(8))
            Dim bcol As Color = Color.FromName(para(9))
            Dim b As New Drawing2D.HatchBrush(style, fcol, bcol)

            If angle <> 0 Then
                Dim state As Drawing2D.GraphicsState = grfx.Save()
                grfx.RotateTransform(angle)
                angle = CSng(DegreeToRadian(angle))
                RadianRotateMove(0, 0, -angle, rect.X, rect.Y)
                grfx.FillRectangle(b, rect)
                grfx.Restore(state)
            Else
                grfx.FillRectangle(b, rect)
            End If
            b.Dispose()
        End If

    End Sub


    Friend Sub taoRectAnglesF(ByVal grfx As Graphics, ByVal brs As Brush, ByVal rects() As RectangleF)

        grfx.FillRectangles(brs, rects)
    End Sub

    Friend Sub taoRoundBox(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        ' RoundBoxPath adds the outline to this path at the origin and returns the anchor and
        ' angle. The shape is drawn only if points were added, and the path is disposed here.
        Dim path As New Drawing2D.GraphicsPath()
        Dim Xo, Yo, Angle As Single
        RoundBoxPath(para, path, Xo, Yo, Angle)
        If path.PathPoints.Length > 0 Then
            Dim state As Drawing2D.GraphicsState = grfx.Save()
            grfx.TranslateTransform(Xo, Yo)
            If Angle <> 0 Then
                grfx.RotateTransform(Angle)
            End If
            grfx.DrawPath(pn, path)
            grfx.Restore(state)
        End If
        path.Dispose()

    End Sub
    Friend Sub taoRoundBoxF(ByVal grfx As Graphics, ByVal brs As Brush, _
                            ByVal para() As String, _
                            Optional ByVal pn As Pen = Nothing)

        Dim path As New Drawing2D.GraphicsPath()
        Dim Xo, Yo, Angle As Single
        RoundBoxPath(para, path, Xo, Yo, Angle)
        If path.PathPoints.Length > 0 Then
            Dim state As Drawing2D.GraphicsState = grfx.Save()
            grfx.TranslateTransform(Xo, Yo)
            If Angle <> 0 Then
                grfx.RotateTransform(Angle)
            End If

            ' Fill, then the optional outline, using the same path and transform, so the outline
            ' sits on the edge of the fill.
            grfx.FillPath(brs, path)

            If pn IsNot Nothing Then
                grfx.DrawPath(pn, path)
            End If
            grfx.Restore(state)
        End If
        path.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a rounded or notched box at the origin from RoundBoxPathPoint. Rx and Ry must be
    ''' nonzero: with either at 0 only five points come back, and points(9) is out of range. Angle
    ''' is added to each arc's start angle.
    ''' </summary>
    Friend Function RoundBoxPath(ByVal Width As Single, ByVal Height As Single, ByVal Rx As Single, ByVal Ry As Single, ByVal Angle As Single) As Drawing2D.GraphicsPath
        Dim points() As PointF = RoundBoxPathPoint(Width, Height, Rx, Ry)
        Dim ang As Single = Angle
        Dim path As New Drawing2D.GraphicsPath()
        Dim Ex, Ey As Single

        ' A non-negative Rx gives rounded corners, with arcs running clockwise on screen from 270,
        ' 0, 90 and 180. A negative Rx gives notched corners, with arcs centred on the box corners
        ' running counter-clockwise (sweep −90).
        If Rx >= 0 Then

            Ex = Rx * 2
            Ey = Ry * 2
            path.AddLine(points(0), points(1))
            path.AddArc(points(9).X, points(9).Y, Ex, Ey, 270 + ang, 90)

            path.AddLine(points(2), points(3))
            path.AddArc(points(10).X, points(10).Y, Ex, Ey, 0 + ang, 90)

            path.AddLine(points(4), points(5))
            path.AddArc(points(11).X, points(11).Y, Ex, Ey, 90 + ang, 90)
            path.AddLine(points(6), points(7))
            path.AddArc(points(8).X, points(8).Y, Ex, Ey, 180 + ang, 90)
        Else

            Rx = Math.Abs(Rx)
            Ry = Math.Abs(Ry)
            Ex = Rx * 2
            Ey = Ry * 2
            path.AddLine(points(0), points(1))
            path.AddArc(points(9).X, points(9).Y, Ex, Ey, 180 + ang, -90)

            path.AddLine(points(2), points(3))
            path.AddArc(points(10).X, points(10).Y, Ex, Ey, 270 + ang, -90)

            path.AddLine(points(4), points(5))
            path.AddArc(points(11).X, points(11).Y, Ex, Ey, 0 + ang, -90)
            path.AddLine(points(6), points(7))
            path.AddArc(points(8).X, points(8).Y, Ex, Ey, 90 + ang, -90)


        End If

        Return path

    End Function
    ''' <summary>
    ''' Reads fields 1–2 as the anchor, 3–4 as the corner radii, 5–6 as the width and height and the
    ''' optional field 7 as the angle. It then appends figures, built at the origin, to the caller's
    ''' path. Xo, Yo and Angle go back to the caller, which translates and rotates by them.
    ''' </summary>
    Friend Sub RoundBoxPath(ByVal para() As String, ByRef path As Drawing2D.GraphicsPath, ByRef Xo As Single, ByRef Yo As Single, ByRef Angle As Single)

        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim Xp As Single = X
        Dim Yp As Single = Y
        Dim Rx As Single = CSng(para(3))
        Dim Ry As Single = CSng(para(4))
        Dim Width As Single = CSng(para(5))
        Dim height As Single = CSng(para(6))
        Dim Ang As Single = 0

        If para.Length > 7 Then
            Ang = CSng(para(7))
        End If
        Dim points() As PointF = RoundBoxPathPoint(Width, height, Rx, Ry)
        ' Five points mean a square-cornered box of four lines; twelve mean rounded or notched
        ' corners. Example: width 100, height 50, Rx and Ry 10. The top edge runs from (10,0) to
        ' (90,0). An arc in the 20×20 box at (80,0), starting at 270 and sweeping 90, then ends at
        ' (100,10), where the right edge starts.
        Select Case points.Length
            Case 5
                path.AddLine(points(0), points(1))
                path.AddLine(points(1), points(2))
                path.AddLine(points(2), points(3))
                path.AddLine(points(3), points(4))

            Case 12

                If Rx > 0 Then

                    path.AddLine(points(0), points(1))
                    path.AddArc(points(9).X, points(9).Y, Rx * 2, Ry * 2, 270, 90)

                    path.AddLine(points(2), points(3))
                    path.AddArc(points(10).X, points(10).Y, Rx * 2, Ry * 2, 0, 90)

                    path.AddLine(points(4), points(5))
                    path.AddArc(points(11).X, points(11).Y, Rx * 2, Ry * 2, 90, 90)
                    path.AddLine(points(6), points(7))
                    path.AddArc(points(8).X, points(8).Y, Rx * 2, Ry * 2, 180, 90)
                Else
                    ' Negative Rx: the corners are notched, with arcs centred on the box corners
                    ' sweeping backwards.
                    Rx = Math.Abs(Rx)
                    Ry = Math.Abs(Ry)
                    path.AddLine(points(0), points(1))
                    path.AddArc(points(9).X, points(9).Y, Rx * 2, Ry * 2, 180, -90)

                    path.AddLine(points(2), points(3))
                    path.AddArc(points(10).X, points(10).Y, Rx * 2, Ry * 2, 270, -90)

                    path.AddLine(points(4), points(5))
                    path.AddArc(points(11).X, points(11).Y, Rx * 2, Ry * 2, 0, -90)
                    path.AddLine(points(6), points(7))
                    path.AddArc(points(8).X, points(8).Y, Rx * 2, Ry * 2, 90, -90)
                End If
        End Select
        Xo = Xp
        Yo = Yp
        Angle = Ang

    End Sub

    ''' <summary>
    ''' With either radius 0, returns a closed five-point rectangle whose last point repeats the
    ''' first. Otherwise points 0–7 are where the straight edges meet the corners, clockwise from
    ''' the top edge. Points 8–11 are the arc box corners for top-left, top-right, bottom-right and
    ''' bottom-left. Only the sign of Rx decides rounded or notched, and the radii are not checked
    ''' against the box size.
    ''' </summary>
    Friend Function RoundBoxPathPoint(ByVal Width As Single, ByVal Height As Single, _
                                    ByVal Rx As Single, ByVal Ry As Single) As PointF()
        Dim Points() As PointF
        If Rx = 0 OrElse Ry = 0 Then
            ReDim Points(4)

            Points(0).X = 0
            Points(0).Y = 0
            Points(1).X = Width : Points(1).Y = 0
            Points(2).X = Width : Points(2).Y = Height
            Points(3).X = 0 : Points(3).Y = Height
            Points(4).X = 0 : Points(4).Y = 0
            Return Points
        End If
        ReDim Points(11)

        Dim rx0, ry0 As Single
        rx0 = Math.Abs(Rx)
        ry0 = Math.Abs(Ry)
        '-------------------------------------------------------------------
        '座標取得

        Points(0).X = rx0 : Points(0).Y = 0
        Points(1).X = Width - rx0 : Points(1).Y = 0
        Points(2).X = Width : Points(2).Y = ry0
        Points(3).X = Width : Points(3).Y = Height - ry0
        Points(4).X = Width - rx0 : Points(4).Y = Height
        Points(5).X = rx0 : Points(5).Y = Height
        Points(6).X = 0 : Points(6).Y = Height - ry0
        Points(7).X = 0 : Points(7).Y = ry0

        If Rx >= 0 Then

            ' Rounded: each 2r×2r arc box sits inside its corner. Example: width 100 and rx 10 put
            ' the top-right box at (80,0).
            Points(8).X = 0 : Points(8).Y = 0
            Points(9).X = Width - rx0 * 2 : Points(9).Y = 0
            Points(10).X = Width - rx0 * 2 : Points(10).Y = Height - ry0 * 2
            Points(11).X = 0 : Points(11).Y = Height - ry0 * 2
        Else
            ' Notched: each arc box is centred on a box corner, so the arc cuts inward. Example:
            ' width 100 with rx and ry 10 puts the top-right box at (90,−10), centred on (100,0).
            Points(8).X = -rx0 : Points(8).Y = -ry0
            Points(9).X = Width - rx0 : Points(9).Y = -ry0
            Points(10).X = Width - rx0 : Points(10).Y = Height - ry0
            Points(11).X = -rx0 : Points(11).Y = Height - ry0
        End If

        Return Points

    End Function


    'X,Y,RowColumnFlag[,Width,Height].()
    Friend Sub Table(ByVal grfx As Graphics, ByVal pn As Pen, ByVal X As Single, ByVal Y As Single, _
            ByVal Width As Single, ByVal Height As Single, _
                     ByVal Colm() As Single, ByVal Row() As Single)

        ' Draws the outline first, then inner dividers at running totals of the column widths and
        ' row heights.
        taoRectAngle(grfx, pn, X, Y, Width, Height)
        Dim colmcount As Integer = Colm.Length - 1
        Dim rowcount As Integer = Row.Length - 1
        Dim i As Integer
        Dim x0 As Single = X
        Dim y0 As Single = Y

        ' Only the first Colm.Length−1 widths place lines. The last entry is not read, because the
        ' outline closes that column. Example: X 0 and Colm {20,30,50} draw verticals at 20 and
        ' 50.
        For i = 1 To colmcount

            x0 += Colm(i - 1)
            grfx.DrawLine(pn, x0, Y, x0, Y + Height)

        Next i

        For i = 1 To rowcount

            y0 += Row(i - 1)
            grfx.DrawLine(pn, X, y0, X + Width, y0)
        Next i

    End Sub

    Friend Function taoPie(ByVal grfx As Graphics, ByVal pn As Pen, ByVal X As Single, ByVal Y As Single, ByVal w As Single, _
   ByVal h As Single, ByVal StartAngle As Single, _
                    ByVal SweepAngle As Single, ByVal angle As Single) As Single

        ' The pie's box is centred on (X + w/2, Y + h/2), and the pie turns about that centre by
        ' angle degrees.
        Dim xc As Single = X + w / 2
        Dim yc As Single = Y + h / 2
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(xc, yc)
        grfx.RotateTransform(angle)
        grfx.DrawPie(pn, -w / 2, -h / 2, w, h, StartAngle, SweepAngle)
        grfx.Restore(state)

    End Function
    'PIE'X,Y,W,H,StartAngle.SweepAngle
    Friend Sub taoPieF(ByVal grfx As Graphics, ByVal brs As Brush, _
                    ByVal para() As String, Optional ByVal pn As Pen = Nothing)

        ' Field 1 is an arc record split on "'*'", whose entries 1–6 are the centre, radii, start
        ' angle and sweep. ea is passed as the sweep, not as an end angle.
        Dim arc As String = para(1)

        Dim ar() As String = Split(arc, "'*'")

        Dim xc As Single = CSng(ar(1))
        Dim yc As Single = CSng(ar(2))
        Dim rx As Single = CSng(ar(3))
        Dim ry As Single = CSng(ar(4))
        Dim sa As Single = CSng(ar(5))
        Dim ea As Single = CSng(ar(6))

        grfx.FillPie(brs, xc - rx, yc - ry, rx * 2, ry * 2, sa, ea)

        If pn IsNot Nothing Then
            grfx.DrawPie(pn, xc - rx, yc - ry, rx * 2, ry * 2, sa, ea)
        End If

    End Sub

    Friend Sub PiePercent(ByVal grfx As Graphics, ByVal para() As String, Optional ByVal pn As Pen = Nothing)
        Dim pst() As String = Split(para(1), " ")
        Dim cst() As String = Split(para(2), " ")

        ' Field 1 holds the values and field 2 the colours, each separated by spaces and matched
        ' by position, so field 2 needs at least as many entries. Fields 3–6 are the centre and
        ' radii, 7 is the ring width that turns the pie into a donut, and 8 is the rotation in
        ' degrees.
        Dim Xc As Single = CSng(para(3))
        Dim Yc As Single = CSng(para(4))
        Dim Rx As Single = CSng(para(5))
        Dim Ry As Single = CSng(para(6))
        Dim gx As Single = CSng(para(7))
        Dim angle As Single = CSng(para(8))

        '---------------------------------------------------------------
        Dim pLen As Integer = pst.Length - 1
        Dim plist(pLen) As Single
        Dim clist(pLen) As Color
        Dim Cconv As New ColorConverter
        Dim sum As Single = 0
        ' The sum sets each slice's share. If the values add up to 0, every share is a division by
        ' zero.
        For i As Integer = 0 To pLen
            plist(i) = CSng(pst(i))
            sum += plist(i)
            clist(i) = pfColorData2Color(cst(i))

        Next i
        Dim ang As Single
        Dim len As Single
        ''回転の設定
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(Xc, Yc)
        If angle <> 0 Then

            grfx.RotateTransform(angle)
        End If
        ' Slices start at −90, straight up, and run clockwise. Example: values "1 1 2" give sweeps
        ' 90, 90 and 180: the first runs from −90 to 0, the second from 0 to 90, the third from 90
        ' to 270.
        Dim sa As Single = -90
        For i As Integer = 0 To pLen

            Dim brs As Brush = New SolidBrush(clist(i))
            len = plist(i) / sum
            ang = 360 * len
            Using brs
                grfx.FillPie(brs, -Rx, -Ry, Rx * 2, Ry * 2, sa, ang)
            End Using

            If pn IsNot Nothing Then

                grfx.DrawPie(pn, -Rx, -Ry, Rx * 2, Ry * 2, sa, ang)
            End If

            sa += ang
        Next

        ' A positive gx covers the middle with a white ellipse of radii Rx−gx and Ry−gx. The
        ' variables are reused: Xc and Yc become the inner radii and Rx, Ry their doubles.
        ' Example: Rx 50 and gx 20 give the box (−30,−30,60,60).
        If gx > 0.0F Then

            Dim brs As Brush = New SolidBrush(Color.White)
            Xc = Rx - gx
            Yc = Ry - gx
            Rx = Xc * 2
            Ry = Yc * 2
            Using brs
                grfx.FillEllipse(brs, -Xc, -Yc, Rx, Ry)
            End Using
            If pn IsNot Nothing Then grfx.DrawEllipse(pn, -Xc, -Yc, Rx, Ry)
        End If

        grfx.Restore(state)

        ' The pen passed in is disposed here, so the caller must not use it after this call.
        If pn IsNot Nothing Then pn.Dispose()

    End Sub

    Friend Sub taoArc(ByVal grfx As Graphics, ByVal pn As Pen, ByVal X As Single, ByVal Y As Single, ByVal Rx As Single, _
   ByVal Ry As Single, ByVal StartAngle As Single, _
                    ByVal SweepAngle As Single, ByVal Angle As Single)

        ' Unlike taoEllipse, (X,Y) is the top-left of the arc's bounding box, and the rotation
        ' turns about that corner.
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(Angle)
        grfx.DrawArc(pn, 0, 0, Rx * 2, Ry * 2, StartAngle, SweepAngle)
        grfx.Restore(state)

    End Sub
    Friend Sub taoArc(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim pl As Integer = para.Length
        Dim arc As String = para(1)

        Dim ar() As String = Split(arc, "'*'")

        Dim xc As Single = CSng(ar(1))
        Dim yc As Single = CSng(ar(2))
        Dim rx As Single = CSng(ar(3))
        Dim ry As Single = CSng(ar(4))
        Dim sa As Single = CSng(ar(5))
        Dim ea As Single = CSng(ar(6))
        Dim rotate As Integer = 0
        Dim angle As Single = 0

        ' Field 2, when present, is the rotation angle in degrees; field 3 is read into rotate.
        If pl >= 3 Then angle = CSng(para(2))
        If pl >= 4 Then rotate = CInt(para(3))

        ' gx,gy is the box corner. With an angle, the corner is first turned about the centre (in
        ' radians), so that after translating to it and rotating the world by the same angle the
        ' arc stays centred on (xc,yc).
        Dim gx As Single = xc - rx
        Dim gy As Single = yc - ry
        If angle <> 0 Then RadianRotateMove(xc, yc, CSng(DegreeToRadian(angle)), gx, gy)

        Dim state As Drawing2D.GraphicsState = grfx.Save()

        grfx.TranslateTransform(gx, gy)
        If angle <> 0 Then
            grfx.RotateTransform(angle)
        End If

        grfx.DrawArc(pn, 0, 0, rx * 2, ry * 2, sa, ea)
        grfx.Restore(state)

    End Sub

    'string'Text'X'Y'Horizon'vertical'ShadowColor'FontColor' sx'sy'angle
    Friend Sub ShadowString(ByVal grfx As Graphics, ByVal fn As Font, ByVal txt As String, _
                                ByVal X As Single, ByVal Y As Single, _
                                ByVal Horizon As Integer, ByVal Vertical As Integer, _
                    ByVal ShadowColor As String, ByVal FontColor As String, _
                        ByVal ShadowSizeX As Single, ByVal ShadowSizeY As Single, _
                        ByVal ang As Single)


        Dim format As New StringFormat()
        ' AlignFormat sets the alignment, which applies about the anchor after the move and
        ' rotation. The measured size is not used afterwards.
        AlignFormat(Horizon, Vertical, format)
        Dim size As SizeF = grfx.MeasureString(txt, fn)
        Dim sp As New PointF

        sp.X = 0.0!
        sp.Y = 0.0!

        Dim ShadowBrush As New SolidBrush(Color.FromName(ShadowColor))
        Dim FontBrush As New SolidBrush(Color.FromName(FontColor))
        '-----------------------------------
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)

        grfx.RotateTransform(ang)
        ' The shadow is drawn first at the offset and the face second at the anchor, so the face
        ' covers its shadow. The offsets are in the rotated frame.
        grfx.DrawString(txt, fn, ShadowBrush, sp.X + ShadowSizeX, sp.Y + ShadowSizeY, format)
        grfx.DrawString(txt, fn, FontBrush, sp.X, sp.Y, format)
        grfx.Restore(state)
        ' The brushes and format made here are disposed. The overloads below take brushes and a
        ' format owned by the caller instead.
        ShadowBrush.Dispose()
        FontBrush.Dispose()
        format.Dispose()


    End Sub
    Friend Sub ShadowString(ByVal grfx As Graphics, ByVal txt As String, ByVal X As Single, ByVal Y As Single, _
                    ByVal fn As Font, ByVal ShadowBrush As Brush, ByVal FontBrush As Brush, _
                            ByVal ShadowSizeX As Single, ByVal ShadowSizeY As Single, _
                            ByVal Angle As Single, ByVal format As StringFormat)

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)

        grfx.RotateTransform(Angle)
        grfx.DrawString(txt, fn, ShadowBrush, ShadowSizeX, ShadowSizeY, format)
        grfx.DrawString(txt, fn, FontBrush, 0, 0, format)
        grfx.Restore(state)

    End Sub

    Friend Sub ShadowString(ByVal grfx As Graphics, ByVal txt As String, ByVal X As Single, ByVal Y As Single, _
                    ByVal fn As Font, ByVal ShadowBrush As Brush, _
                            ByVal ShadowSizeX As Single, ByVal ShadowSizeY As Single, _
                            ByVal Angle As Single, ByVal format As StringFormat)

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)

        grfx.RotateTransform(Angle)
        ' Draws only the shadow layer, for callers that draw the face separately.
        grfx.DrawString(txt, fn, ShadowBrush, ShadowSizeX, ShadowSizeY, format)
        grfx.Restore(state)

    End Sub
    Friend Sub BlockString(ByVal grfx As Graphics, ByVal txt As String, ByVal X As Single, ByVal Y As Single, _
                    ByVal fn As Font, _
                    ByVal ShadowBrush As Brush, ByVal FontBrush As Brush, _
                            ByVal ShadowSizeX As Single, ByVal ShadowSizeY As Single, _
                            ByVal Angle As Single, ByVal format As StringFormat)

        Dim i As Integer
        ' The shadow is a stack of copies. Count is the larger offset size times 50, and each copy
        ' moves an equal step toward the full offset, stopping one step short. Example: offsets
        ' 0.2 and 0.1 give Count 10 and steps of 0.02 and 0.01, with copies from 0 to 0.18 and 0
        ' to 0.09. When Count rounds to 0, no copy is drawn and only the face appears.
        Dim xx As Single = Math.Abs(ShadowSizeX)
        Dim yy As Single = Math.Abs(ShadowSizeY)
        Dim Count As Integer = CInt(Math.Max(xx, yy) * 50)
        Dim Six As Single = ShadowSizeX / Count
        Dim Siy As Single = ShadowSizeY / Count
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(Angle)
        For i = 0 To Count - 1
            grfx.DrawString(txt, fn, ShadowBrush, Six * i, Siy * i, format)
        Next i
        ' The face is drawn last, at the anchor, on top of the stack.
        grfx.DrawString(txt, fn, FontBrush, 0, 0, format)
        grfx.Restore(state)


    End Sub
    Friend Sub BlockString(ByVal grfx As Graphics, ByVal txt As String, _
                            ByVal X As Single, ByVal Y As Single, _
                    ByVal fn As Font, _
                    ByVal ShadowBrush As Brush, _
                            ByVal ShadowSizeX As Single, ByVal ShadowSizeY As Single, _
                            ByVal Angle As Single, ByVal format As StringFormat)

        Dim i As Integer
        ' Here the larger signed offset sets Count, so when both offsets are negative Count is not
        ' positive and no copy is drawn.
        Dim Count As Integer = CInt(Math.Max(ShadowSizeX, ShadowSizeY) * 50)
        Dim Six As Single = ShadowSizeX / Count
        Dim Siy As Single = ShadowSizeY / Count

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(Angle)

        For i = 0 To Count - 1
            grfx.DrawString(txt, fn, ShadowBrush, Six * i, Siy * i, format)
        Next i
        grfx.Restore(state)


    End Sub
    Friend Sub taoHatchString(ByVal grfx As Graphics, ByVal para() As String)

        ' Fields: 1 the text, 2–3 the anchor, 4–5 the alignment codes, 6–8 the font name, size and
        ' style, 9 the hatch style name for Enum.Parse, 10–11 the fore and back colour names.
        Dim txt As String = para(1)
        Dim X As Single = CSng(para(2))
        Dim Y As Single = CSng(para(3))
        Dim Horizon As Integer = CInt(para(4))
        Dim Vertical As Integer = CInt(para(5))
        Dim fontname As String = para(6)
        Dim fontsize As Single = CSng(para(7))
        ' The style is given as a number and converted to FontStyle, so combined styles such as
        ' bold plus italic are given as the sum of their flags.
        Dim fontstyle As FontStyle = CInt(para(8))
        Dim fn As New Font(fontname, fontsize, fontstyle)

        ' The rotation is an optional last field, after the hatch style and its two colours.
        Dim ang As Single = 0
        If para.Length > 12 Then
            ang = CSng(para(12))
        End If

        Dim hatchstyle As Drawing2D.HatchStyle = CInt([Enum].Parse(GetType(Drawing2D.HatchStyle), para(9)))
        Dim fcol As Color = Color.FromName(para(10))
        Dim bcol As Color = Color.FromName(para(11))

        taoHatchString(grfx, fn, txt, X, Y, Horizon, Vertical, fcol, bcol, hatchstyle, ang)

    End Sub
    Friend Sub taoHatchString(ByVal grfx As Graphics, ByVal fn As Font, ByVal txt As String, _
                    ByVal X As Single, ByVal Y As Single, ByVal Horizon As Integer, ByVal Vertical As Integer, _
        ByVal fColor As Color, ByVal bColor As Color, ByVal hsy As Drawing2D.HatchStyle, ByVal ang As Single)

        Dim format As New StringFormat()
        AlignFormat(Horizon, Vertical, format)
        Dim tsize As SizeF = grfx.MeasureString(txt, fn)
        ' AlignPos turns the alignment codes and measured size into a drawing point. The text is
        ' drawn from that point and rotated about it.
        Dim tp As PointF = AlignPos(X, Y, tsize, Horizon, Vertical)
        Dim fbrs As New Drawing2D.HatchBrush(hsy, fColor, bColor)

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(tp.X, tp.Y)

        grfx.RotateTransform(ang)
        grfx.DrawString(txt, fn, fbrs, 0, 0)
        grfx.Restore(state)
    End Sub
    Friend Sub taoHatchString(ByVal grfx As Graphics, ByVal txt As String, _
                            ByVal X As Single, ByVal Y As Single, _
                   ByVal fn As Font, _
            ByVal hbr As Brush, ByVal Angle As Single, ByVal format As StringFormat)

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(Angle)
        grfx.DrawString(txt, fn, hbr, 0, 0, format)
        grfx.Restore(state)

    End Sub
    '透かし文字
    Friend Sub taoTransString(ByVal grfx As Graphics, ByVal txt As String, _
                             ByVal X As Single, ByVal Y As Single, _
                    ByVal fn As Font, ByVal pn As Pen, ByVal brs As Brush, _
                            ByVal Angle As Single, ByVal format As StringFormat)

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(Angle)

        Dim gpath As New Drawing2D.GraphicsPath()
        ' AddString takes an em size in world units. Size×25.4/72 converts points to millimetres
        ' (72 points and 25.4 mm per inch), so 12 pt gives about 4.23, which suits a Graphics
        ' working in millimetres.
        Dim param As Single = fn.Size * 25.4F / 72
        Dim sp As New PointF
        sp.X = 0.0!
        sp.Y = 0.0!
        gpath.AddString(txt, fn.FontFamily, fn.Style, param, sp, format)
        ' The brush and the pen are each optional, giving fill only, outline only, or both.
        If brs IsNot Nothing Then
            grfx.FillPath(brs, gpath)
        End If

        If (pn IsNot Nothing) Then
            grfx.DrawPath(pn, gpath)
        End If
        grfx.Restore(state)
        gpath.Dispose()
    End Sub
    Friend Sub taoTransString(ByVal grfx As Graphics, ByVal txt As String, _
                    ByVal X As Single, ByVal Y As Single, ByVal Horizon As Integer, ByVal Vertical As Integer, _
                    ByVal fn As Font, ByVal pn As Pen, ByVal brs As SolidBrush, ByVal ang As Single)

        Dim format As New StringFormat()
        AlignFormat(Horizon, Vertical, format)
        Dim tsize As SizeF = grfx.MeasureString(txt, fn)
        Dim tp As PointF = AlignPos(X, Y, tsize, Horizon, Vertical)

        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(tp.X, tp.Y)

        grfx.RotateTransform(ang)
        ' After moving to the aligned point, the path is built at the new origin.
        tp.X = 0
        tp.Y = 0.0!

        Dim gpath As New Drawing2D.GraphicsPath()
        Dim param As Single = fn.Size * 25.4F / 72
        gpath.AddString(txt, fn.FontFamily, fn.Style, param, tp, format)
        ' Both the brush and the pen are needed here.
        grfx.FillPath(brs, gpath)
        grfx.DrawPath(pn, gpath)
        grfx.Restore(state)
        gpath.Dispose()


    End Sub
    '文字(ground-brush)は未対応
    Friend Sub GradientString(ByVal grfx As Graphics, ByVal fn As Font, ByVal txt As String, _
ByVal X As Single, ByVal Y As Single, ByVal Color1 As Color, ByVal Color2 As Color, ByVal GradientMode As Integer, _
ByVal mode As Integer, _
ByVal sx As Single, ByVal sy As Single, ByVal ang As Single, ByVal format As StringFormat)

        Dim tsize As SizeF = grfx.MeasureString(txt, fn)
        Dim zp As PointF
        Dim state As Drawing2D.GraphicsState = grfx.Save()

        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(ang)
        'グラデーション枠
        zp.X = 0.0F
        zp.Y = 0.0F

        ' A positive sx or sy shrinks the gradient box relative to the text size. For example, sx
        ' 2 makes the gradient span half the text width, and the WrapMode from mode decides what
        ' lies beyond it.
        If sx > 0 Then tsize.Width /= sx
        If sy > 0 Then tsize.Height /= sy

        Dim rect As New RectangleF(zp, tsize)
        ' With an angle, RectFRotate gives the box used for the brush, and the text is drawn from
        ' that box's corner instead of the origin.
        If ang <> 0 Then
            rect = RectFRotate(rect, ang)
            zp.X = rect.X
            zp.Y = rect.Y
        End If

        ' GradientMode and mode are plain integers, converted to the LinearGradientMode and
        ' WrapMode enums.
        Dim gbr As New Drawing2D.LinearGradientBrush(rect, Color1, Color2, GradientMode)
        gbr.WrapMode = mode
        grfx.DrawString(txt, fn, gbr, zp, format)
        grfx.Restore(state)

    End Sub

    Friend Sub taoAlignOut(ByVal grfx As Graphics, ByVal txt As String, _
                ByVal X As Single, ByVal Y As Single, ByVal Horizon As Integer, _
                ByVal Vertical As Integer, ByVal fn As Font, ByVal brs As SolidBrush)


        Dim format As New StringFormat()
        AlignFormat(Horizon, Vertical, format)
        grfx.DrawString(txt, fn, brs, X, Y, format)


    End Sub
    Friend Sub taoRotatedString(ByVal grfx As Graphics, ByVal txt As String, ByVal X As Single, ByVal Y As Single, _
        ByVal degree As Single, ByVal Horizon As Integer, ByVal Vertical As Integer, ByVal fn As Font, ByVal brs As SolidBrush)

        Dim format As New StringFormat()
        AlignFormat(Horizon, Vertical, format)

        Dim state As Drawing2D.GraphicsState = grfx.Save()

        grfx.TranslateTransform(X, Y)
        grfx.RotateTransform(degree)
        ' The dimension methods use this for their midpoint labels. The alignment applies about
        ' the rotated anchor.
        grfx.DrawString(txt, fn, brs, 0, 0, format)
        grfx.Restore(state)

    End Sub
    Friend Sub taoPolygon(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        ' Unlike taoLines, the point list here is field 1.
        Dim xy() As PointF = String2PointF(para(1), Chr(3))
        grfx.DrawPolygon(pn, xy)

    End Sub
    Friend Function Diamont2PointF(ByVal para() As String) As PointF()
        'diamond'X,Y,Width,Height[,Angle]
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim w As Single = CSng(para(3))
        Dim h As Single = CSng(para(4))

        ' (X,Y) is the top vertex, not a corner of the bounding box. The points go top, right
        ' (X+w/2, Y+h/2), bottom (X, Y+h), left (X−w/2, Y+h/2) and back to the top. Example: X 10,
        ' Y 0, w 20 and h 40 give (10,0), (20,20), (10,40), (0,20), (10,0).
        Dim xp1 As Single = X + w / 2.0!
        Dim yp1 As Single = Y + h / 2.0!
        Dim xp2 As Single = X
        Dim yp2 As Single = Y + h
        Dim xp3 As Single = X - w / 2.0!
        Dim yp3 As Single = yp1
        Dim pts() As PointF = {New PointF(X, Y), _
                                                    New PointF(xp1, yp1), _
                                                    New PointF(xp2, yp2), _
                                                    New PointF(xp3, yp3), _
                                                    New PointF(X, Y)}
        Dim angle As Single
        ''回転 の場合

        If para.Length = 6 Then
            ' The angle field is read only when the array has exactly six elements.
            ' RadianRotateMove then turns the points about the top vertex, in radians.
            angle = CSng(para(5))
            If angle <> 0 Then
                angle = CSng(DegreeToRadian(angle))
                RadianRotateMove(X, Y, angle, pts)
            End If

        End If

        Return pts
    End Function
    'regularpoly'Cx','Cy'Cr,PolyN'angle
    Friend Function regPoly2PointF(ByVal cx As Single, ByVal cy As Single, ByVal cr As Single, ByVal polyn As Integer, ByVal angle As Single) As PointF()

        Dim n As Integer = polyn

        ' Returns polyn+1 points; the last repeats the first to close the outline.
        Dim pt(n) As PointF

        Dim i As Integer
        Dim rad As Single = CSng((2.0! * Math.PI / polyn))
        ' Vertices sit at dtx + k·rad. dtx is one step past −π/2, so for positive polyn one vertex
        ' points straight up on screen, and the list starts one step clockwise from it. Example:
        ' polyn 4 gives dtx 0, so the vertices are right, bottom, left, top.
        Dim dtx As Single = CSng(rad - Math.PI / 2.0)
        Dim x, y, ang As Single
        ang = CSng(DegreeToRadian(angle))
        For i = 0 To n - 1

            x = CSng(cr * Math.Cos(dtx + rad * i))
            y = CSng(cr * Math.Sin(dtx + rad * i))

            ' The rotation by angle degrees (converted to radians) is about the centre, applied
            ' before the offset to (cx,cy).
            If ang <> 0 Then
                RadianRotateMove(0, 0, ang, x, y)
            End If
            x += cx
            y += cy

            pt(i).X = x
            pt(i).Y = y

        Next i
        pt(n).X = pt(0).X
        pt(n).Y = pt(0).Y

        Return pt

    End Function
    ''' <summary>
    ''' Gives the direction from (X1,Y1) to (X2,Y2) in radians, in [0, 2π). It is measured with y
    ''' pointing down as on screen, so it turns the same way as RotateTransform. A nonzero Degree
    ''' converts the result to degrees.
    ''' </summary>
    Friend Function taoAngle(ByVal X1 As Single, ByVal Y1 As Single, _
                        ByVal X2 As Single, ByVal Y2 As Single, _
                                        ByVal Degree As Integer) As Single
        Dim dy, dx, ang As Single

        dx = X2 - X1
        dy = Y2 - Y1

        ' Near-vertical case: dx rounded to four places is 0. If dy also rounds to 0, the function
        ' exits and returns 0. Otherwise a downward direction gives π/2 and an upward one 3π/2.
        If Math.Round(dx, 4) = 0 Then
            If Math.Round(dy, 4) = 0 Then Exit Function
            If Y2 > Y1 Then
                ang = CSng(PI / 2.0#)
            ElseIf Y2 < Y1 Then
                ang = CSng(3 * PI / 2.0#)
            End If
        Else
            ' Atan of |dy/dx| gives the reference angle, then the signs pick the quadrant.
            ' Example: (0,0) to (−1,−1) has reference angle π/4 with both signs negative, giving
            ' 5π/4. (0,0) to (1,−1) gives 7π/4, and a leftward horizontal line gives π.
            ang = CSng(Math.Atan(dy / dx))
            ang = Math.Abs(ang)

            dy = CSng(Math.Round(dy, 4))
            If dy < 0.0! And dx < 0.0! Then ang = CSng(PI + ang)
            If dy >= 0.0! And dx < 0.0! Then ang = CSng(PI - ang)
            If dy < 0.0! And dx > 0.0! Then ang = CSng(2 * PI - ang)
        End If

        If Degree <> 0 Then ang = CSng(RadianToDegree(ang))
        taoAngle = ang

    End Function

    Friend Sub ImageOut(ByVal grfx As Graphics, ByVal ImageFile As String, _
                                                ByVal X As Single, ByVal Y As Single, _
                                                ByVal Width As Single, ByVal Height As Single)

        ' pfTextureBitMap is given the file and the size. The bitmap is drawn at (X,Y) and
        ' disposed straight after.
        Dim image As Bitmap = pfTextureBitMap(ImageFile, Width, Height)
        grfx.DrawImage(image, X, Y)
        image.Dispose()

    End Sub

    'table'x,y,n[,m[,width,height]],[pit(n)/w(n)],[pit(m)/h(m)] 
    Friend Sub taoTable(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        ' Fields: 1–2 the top-left, 3–4 the counts wcount and hcount, 5–6 the total width and
        ' height. Then come wcount+1 column widths from field 7 and hcount+1 row heights from
        ' field wcount+8. Example: wcount 2 and hcount 1 read widths from fields 7–9 and heights
        ' from 10–11. Table then draws 2 vertical dividers and 1 horizontal one.
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim wcount As Integer = CInt(para(3))
        Dim hcount As Integer = CInt(para(4))
        Dim width() As Single
        Dim height() As Single

        ReDim width(wcount)
        ReDim height(hcount)

        Dim mw As Single = CSng(para(5))
        Dim mh As Single = CSng(para(6))
        Dim i As Integer
        For i = 0 To wcount
            width(i) = CSng(para(7 + i))
        Next i
        For i = 0 To hcount
            height(i) = CSng(para(wcount + 8 + i))
        Next i

        Table(grfx, pn, X, Y, mw, mh, width, height)

    End Sub
    Friend Sub taoBezier(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim x1 As Single = CSng(para(1))
        Dim y1 As Single = CSng(para(2))
        Dim x2 As Single = CSng(para(3))
        Dim y2 As Single = CSng(para(4))
        Dim x3 As Single = CSng(para(5))
        Dim y3 As Single = CSng(para(6))
        Dim x4 As Single = CSng(para(7))
        Dim y4 As Single = CSng(para(8))
        grfx.DrawBezier(pn, x1, y1, x2, y2, x3, y3, x4, y4)

    End Sub
    Friend Sub taoBeziers(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim xy() As PointF = String2PointF(para(1), Chr(3))
        Dim n As Integer = xy.Length
        ' DrawBeziers needs a start point plus three points per segment, so only counts such as 4,
        ' 7 or 10 are drawn. Other counts are skipped without an error.
        If n Mod 3 = 1 Then grfx.DrawBeziers(pn, xy)

    End Sub
    Friend Sub taoCurve(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        ' Field 2 holds the points and field 3 the tension of the cardinal spline; 0 gives
        ' straight segments.
        Dim xy() As PointF = String2PointF(para(2), Chr(3))
        Dim tn As Single = CSng(para(3))
        grfx.DrawCurve(pn, xy, tn)

    End Sub
    'closecurve'points'n
    Friend Sub taoClosedCurve(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim xy() As PointF = String2PointF(para(2), Chr(3))
        Dim tn As Single = CSng(para(3))
        ' Uses the same fields as taoCurve, and the curve closes back to its first point.
        grfx.DrawClosedCurve(pn, xy, tn, Drawing2D.FillMode.Alternate)

    End Sub
    '     wrapstring'string'font-name'font-style'font-size[,ABSF]'font color
    '     'string'param1'param2'...(Paramに"NOTAX"(カーブトランスをしない)を追加する)
    Friend Sub WrapString(ByVal grfx As Graphics, _
                          ByVal txt As String, _
                          ByVal fnt As Font, _
                          ByVal brs As Brush, _
                          ByVal pos() As PointF)


        ' WarpStringPath returns the path already warped onto pos.
        Dim gp As Drawing2D.GraphicsPath = WarpStringPath(grfx, txt, fnt, pos)

        ' The path comes back already warped, so it is filled as it is and disposed here.
        grfx.FillPath(brs, gp)
        gp.Dispose()

    End Sub

    Friend Function WarpStringPath(ByVal grfx As Graphics, _
                         ByVal txt As String, _
                         ByVal fnt As Font, _
                         ByVal pos() As PointF) As Drawing2D.GraphicsPath


        '文字パスの作成
        Dim sf As New StringFormat()

        Dim gp As New Drawing2D.GraphicsPath()

        gp.Reset()  'Pathのリセット
        ' The em size is the font's line height in this Graphics' units. Starting at pos(0) only
        ' moves the bounds that Warp then maps, so the final placement depends on pos alone. Its
        ' three or four points are where the upper-left, upper-right, lower-left and (with four
        ' points) lower-right corners of the bounds go.
        gp.AddString(txt, fnt.FontFamily, CInt(fnt.Style), fnt.GetHeight(grfx), pos(0), sf)
        gp.CloseFigure()

        'World Transformation
        Dim bnd As RectangleF = gp.GetBounds()
        gp.Warp(pos, bnd)
        Return gp


    End Function
    'wrapline'string'font-name'font-style'font-size[,ABSF]'font color,pen
    '     ;workplate file'pen-ini-name['*'*'*''.font-color-name]',',pen-color-name','x1';'y1'&'
    Friend Sub WrapLineString(ByVal grfx As Graphics, _
                                           ByVal txt As String, _
                                           ByVal fnt As Font, _
                                           ByVal brs As Brush, ByVal pn As Pen, _
                                           ByVal pos() As PointF)


        Dim sf As New StringFormat()

        ' The centred alignment only moves the path before warping, and Warp maps whatever bounds
        ' result onto pos. Here the em size is fnt.Size, not the line height used by
        ' WarpStringPath.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        '文字パスの作成
        Dim gp As New Drawing2D.GraphicsPath()

        gp.Reset()  'Pathのリセット
        gp.AddString(txt, fnt.FontFamily, CInt(fnt.Style), fnt.Size, pos(0), sf)
        gp.CloseFigure()

        'World Transformation
        Dim bnd As RectangleF = gp.GetBounds()
        gp.Warp(pos, bnd)
        grfx.FillPath(brs, gp)
        ' Fill first, then outline, so the outline stays visible.
        grfx.DrawPath(pn, gp)
        gp.Dispose()

    End Sub

    ''wrapellipse'string'font-name'font-style[,fsiza'style'anti]'font color'FontStyle,x,y[,Rx,Ry]
    'pos配列長さ１

    Friend Sub WarpEllipseString(ByVal grfx As Graphics, _
                                ByVal txt As String, _
                                ByVal fnt As Font, _
                                ByVal brs As Brush, ByVal pn As Pen, _
                                ByVal Xc As Single, ByVal Yc As Single, _
                                ByVal Rx As Single, ByVal Ry As Single, ByVal Angle As Single)

        '文字パスの作成
        Dim gp As New Drawing2D.GraphicsPath()
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        ' The text is built with the font ascent as its em size, then reshaped around the ellipse.
        Dim delta As Single = GetAscent(grfx, fnt)

        gp.AddString(txt, fnt.FontFamily, CInt(fnt.Style), delta, New PointF(0, 0), sf)


        Dim bndr As RectangleF = gp.GetBounds()
        ' Flips y and shifts: x − Left makes the text start at 0, and y becomes delta − y, so
        ' height counts upward and the top line, y 0, ends up at delta.
        gp.Transform(New Drawing2D.Matrix(1, 0, 0, -1, -bndr.Left, delta))
        ' A uniform scale by 2π/width makes the text's width one full turn and scales its heights
        ' by the same factor. Example: width 200 gives about 0.0314, so a point 10 units up
        ' becomes 0.314.
        Dim theta As Single = CSng(2.0! * PI / bndr.Width)
        gp.Transform(New Drawing2D.Matrix(theta, 0, 0, theta, 0, 0))

        '円周に合わせて Text PointFを変換
        Dim Sp() As PointF = gp.PathPoints
        Dim i As Integer
        Dim x, y As Single
        Dim t0 As Single = PI
        For i = 0 To Sp.GetLength(0) - 1

            ' Polar mapping: x becomes the angle, offset by π so the text starts at the left of
            ' the ellipse, and 1+y scales the radii, pushing taller parts outward. As the angle
            ' grows from π toward 3π/2, points move from the left to the top, so the text runs
            ' clockwise on screen. Example: a height of 0.314 places a point at 1.314 times Rx and
            ' Ry.
            x = Rx * (1.0! + Sp(i).Y) * Math.Cos(Sp(i).X + t0)
            y = Ry * (1.0! + Sp(i).Y) * Math.Sin(Sp(i).X + t0)
            Sp(i) = New PointF(x, y)
        Next
        '新しいPath
        gp = New Drawing2D.GraphicsPath(Sp, gp.PathTypes)
        ' The rebuilt path keeps the original point types, so curves and figure breaks survive. It
        ' is drawn centred on (Xc,Yc) and turned by Angle.
        Dim state As Drawing2D.GraphicsState = grfx.Save()

        grfx.TranslateTransform(Xc, Yc)
        grfx.RotateTransform(Angle)
        If pn IsNot Nothing Then grfx.DrawPath(pn, gp)
        grfx.FillPath(brs, gp)
        grfx.Restore(state)
        gp.Dispose()

    End Sub
    '     'ellipsefan'Cx','Cy'Rx,Ry'StartAngle,SweepAngle'Angle
    '     'ellipsefan'Cx','Cy'Rx,Ry,fRx'startAngle'SweepAngle'Angle

    Friend Sub EllipseFan(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim hr As Single = CSng(para(8))
        ' EllipseFanPath has already placed and turned the path, so it is drawn with no transform.
        Dim gp As Drawing2D.GraphicsPath = EllipseFanPath(para)
        grfx.DrawPath(pn, gp)
        gp.Dispose()

    End Sub

    Friend Function EllipseFanPath(ByVal para() As String) As Drawing2D.GraphicsPath
        'ellipsefan'Cx','Cy'Rx,Ry'StartAngle,SweepAngle'Angle
        'ellipsefan'Cx','Cy'Rx,Ry,fRx'startAngle'SweepAngle'Angle

        Dim pl As Integer = para.Length
        ' Fields: 1–2 the centre, 3–4 the outer radii, 5 the ring thickness fr taken off both
        ' radii, 6 the start angle, 7 the sweep, 8 the rotation in degrees.
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim Rx As Single = CSng(para(3))
        Dim ry As Single = CSng(para(4))
        Dim fr As Single = CSng(para(5))
        Dim Sa As Single = CSng(para(6))
        Dim sw As Single = CSng(para(7))
        Dim Angle As Single = CSng(para(8))
        Dim frr As Single = (Rx - fr) / Rx
        Dim p1, p2, p3, p4 As PointF
        Dim gp As New Drawing2D.GraphicsPath()

        '外形
        EllipsePoint(0.0F, 0.0F, Rx, ry, Sa, sw, p1, p2)
        ' The outer arc runs from the start through the sweep. p1 and p2 from EllipsePoint are its
        ' two ends, and p3, p4 are the ends of the inner arc.
        gp.AddArc(-Rx, -ry, Rx * 2, ry * 2, Sa, sw)
        '内側
        EllipsePoint(0.0F, 0.0F, Rx - fr, ry - fr, Sa, sw, p3, p4)

        ' The ring is traced as one loop: the outer arc, a line to the inner end, the inner arc
        ' backwards (start Sa+sw, sweep −sw), then a line back to the outer start.
        gp.AddLine(p2, p4)
        gp.AddArc(-Rx + fr, -ry + fr, (Rx - fr) * 2, (ry - fr) * 2, Sa + sw, -sw)
        gp.AddLine(p3, p1)
        gp.CloseAllFigures()

        ' Matrix.Rotate prepends by default, so points are rotated about the origin first and then
        ' moved to (X,Y); the fan turns about its own centre.
        Dim mtx As New Drawing2D.Matrix()
        mtx.Translate(X, Y)

        If Angle <> 0 Then mtx.Rotate(Angle)
        gp.Transform(mtx)

        Return gp

    End Function
    'elipsefan'Cx','Cy'Rx,Ry,fRx'startAngle'SweepAngle'Angle

    Friend Sub EllipseFanFill(ByVal grfx As Graphics, ByVal brs As Brush, _
                            ByVal para() As String, ByVal pn As Pen)

        Dim pl As Integer = para.Length
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim Rx As Single = CSng(para(3))
        Dim ry As Single = CSng(para(4))
        Dim fr As Single = CSng(para(5))
        Dim Sa As Single = CSng(para(6))
        Dim sw As Single = CSng(para(7))
        Dim Angle As Single = CSng(para(8))
        Dim frr As Single = (Rx - fr) / Rx
        Dim gp As Drawing2D.GraphicsPath = EllipseFanPath(para)
        Dim state As Drawing2D.GraphicsState = grfx.Save()

        ' Uses the same path as EllipseFan, filled first and then outlined if a pen is given.
        grfx.FillPath(brs, gp)
        If pn IsNot Nothing Then grfx.DrawPath(pn, gp)
        grfx.Restore(state)

    End Sub
    '矩形状のグリッドを描く
    Friend Sub LineGrid(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim pl As Integer = para.Length
        ' As the code uses them, fields 1 and 2 are the left and right x limits and fields 3 and 4
        ' the top and bottom y limits. Fields 5–6 are the pitches, and 7–8 how far lines run past
        ' the limits: ExtH for vertical lines, ExtW for horizontal ones.
        Dim X As Single = CSng(para(1))
        Dim Y As Single = CSng(para(2))
        Dim w As Single = CSng(para(3))
        Dim h As Single = CSng(para(4))

        Dim PitX As Single = CSng(para(5))
        Dim PitY As Single = CSng(para(6))
        Dim ExtW As Single = CSng(para(7))
        Dim ExtH As Single = CSng(para(8))

        Dim x1, x2, y1, y2 As Single
        ' Vertical lines start one pitch right of the left limit and stop before the right limit.
        ' Example: limits 0 and 30 with pitch 10 give lines at 10 and 20. PitX must be positive or
        ' the loop never ends.
        x1 = X + PitX
        x2 = Y
        y1 = w - ExtH
        y2 = h + ExtH
        While x1 < x2


            grfx.DrawLine(pn, x1, y1, x1, y2)
            x1 += PitX
        End While

        ' Horizontal lines likewise start one PitY below the top limit; PitY must be positive.
        x1 = X - ExtW
        x2 = Y + ExtW
        y1 = w + PitY
        y2 = h

        While y1 < y2

            grfx.DrawLine(pn, x1, y1, x2, y1)
            y1 += PitY
        End While

    End Sub
    Friend Sub taoWaveLine(ByVal grfx As Graphics, ByVal pn As Pen, ByVal X1 As Single, ByVal Y1 As Single, _
                    ByVal X2 As Single, ByVal Y2 As Single, ByVal Pit As Single)
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        ' The angle is in degrees (last argument 1) for RotateTransform, and the waves are then
        ' laid along +x from the start point.
        Dim angle As Single = taoAngle(X1, Y1, X2, Y2, 1)
        Dim r As Single = Pit / 2
        grfx.TranslateTransform(X1, Y1)
        grfx.RotateTransform(angle)

        Dim p1, p2, p3, p4 As Single
        p1 = 0
        p2 = -r
        p3 = X2 - X1
        p4 = LineLength(X1, Y1, X2, Y2, 0)
        Dim p5 As Single = 180


        ' Each pass draws a Pit-wide half circle bulging to one side (start 180, sweep 180), then
        ' one bulging to the other side (sweep −180), advancing 2·Pit in all. The loop runs while
        ' the start is short of the length, so the last pair can overrun. Example: length 25 and
        ' Pit 10 draw arcs at 0, 10, 20 and 30, ending at 40. Pit must be positive or the loop
        ' never ends.
        While p1 < p4
            grfx.DrawArc(pn, p1, p2, Pit, Pit, p5, 180)

            p1 = p1 + Pit
            grfx.DrawArc(pn, p1, p2, Pit, Pit, p5, -180)
            p1 = p1 + Pit
        End While
        grfx.Restore(state)

    End Sub

    Private Function pfArcSizeData(ByVal X As Single, ByVal Y As Single, _
                    ByVal Rx As Single, ByVal Ry As Single, _
                    ByVal StartAngle As Single, ByVal SweepAngle As Single) As String
        ''arcsize''X,Y,Rx,Ry,Start,Sweep
        Dim lx(6) As String
        ' Arc record: entry 0 is the tag and entries 1–6 are X, Y, Rx, Ry, start and sweep, joined
        ' with "'*'". Readers split on the same token and read entries 1–6. Values are written
        ' with ToString in the current culture, which the CSng reads elsewhere also use.
        lx(0) = "''arcsize''"
        lx(1) = X.ToString()
        lx(2) = Y.ToString()
        lx(3) = Rx.ToString()
        lx(4) = Ry.ToString()
        lx(5) = StartAngle.ToString()
        lx(6) = SweepAngle.ToString()

        Return Join(lx, "'*'")
    End Function
    ''雲マーク配列データ　戻り値
    Friend Function CloudArcData(ByVal pointpara As String, ByVal heidata As String, _
ByVal FukidasiNo As Integer, ByVal PosX As Single, Optional ByVal PosY As Single = 0) As String()

        ' Points and bulge heights are both separated by Chr(4). With pl+1 points there are pl
        ' segments and one record per segment, so the heights need at least pl entries.
        Dim xy() As PointF = String2PointF(pointpara, Chr(4))
        Dim hei() As Single = String2Single(heidata, Chr(4))

        Dim pl As Integer = xy.Length - 1
        Dim x1, y1, x2, y2, Angle1, a1, a2, X, Y, RR, StartAngle, SweepAngle As Single
        Dim i As Integer
        Dim cx As Single = 0.0!
        Dim cy As Single = 0.0!
        Dim Soff As Single
        Dim Eoff As Single
        Dim lix(pl - 1) As String
        For i = 0 To pl - 1
            '吹き出し部分のみ
            If i = FukidasiNo Then
                ' The balloon segment gets a marker record instead of an arc. Its radius slots
                ' hold −PosX and −PosY, and its angle slots hold the next point (the first point
                ' for the last segment). Readers treat a negative first radius as two lines: from
                ' this point out to (PosX,PosY), then on to the next point. This needs PosX > 0;
                ' otherwise the record is read as an arc.
                cx = xy(i).X
                cy = xy(i).Y
                '吹き出し部分の角度を求める
                If i = (pl - 1) Then

                    Soff = xy(0).X
                    Eoff = xy(0).Y
                Else
                    Soff = xy(i + 1).X
                    Eoff = xy(i + 1).Y
                End If
                lix(i) = pfArcSizeData(cx, cy, -PosX, -PosY, Soff, Eoff)
            Else
                x1 = xy(i).X
                y1 = xy(i).Y
                x2 = xy(i + 1).X
                y2 = xy(i + 1).Y
                Angle1 = taoAngle(x1, y1, x2, y2, 0)

                ' The bulge point is the segment midpoint pushed sideways by hei(i). Example:
                ' (0,0) to (10,0) with height 3 gives angle 0 and the point (5,−3), above the
                ' segment on screen.
                X = CSng(Math.Sin(Angle1) * hei(i) + (x1 + x2) / 2)
                Y = CSng((y1 + y2) / 2 - Math.Cos(Angle1) * hei(i))
                cx = x1
                cy = y1
                ' cx and cy start as the segment's start point and go to Point3Circle with the
                ' bulge and end points. After the call they are used as the centre of the circle
                ' through all three points, and RR as its radius.
                RR = Point3Circle(cx, cy, X, Y, x2, y2)

                ' Only a positive radius produces a record. Otherwise the entry stays Nothing,
                ' which the "" comparisons in taoCloud and taoCloudFill treat as empty.
                If (RR > 0.0F) Then
                    a1 = taoAngle(cx, cy, x1, y1, 1)
                    a2 = taoAngle(cx, cy, x2, y2, 1)
                    '角度
                    StartAngle = a1
                    ' Start and end angles are in degrees about the centre, and pfSweepAngle picks
                    ' the short way round for the sweep.
                    SweepAngle = pfSweepAngle(a1, a2)
                    lix(i) = pfArcSizeData(cx, cy, RR, RR, StartAngle, SweepAngle)
                End If
            End If
        Next
        Return lix

    End Function
    '雲　マーク
    Friend Sub taoCloud(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)


        Dim fukidasino As Integer = CInt(para(3))
        Dim offx As Single = CSng(para(4))
        Dim offy As Single = CSng(para(5))
        ' Fields: 1 the points, 2 the heights, 3 the balloon segment index, 4–5 the balloon tip.
        Dim lx() As String = CloudArcData(para(1), para(2), fukidasino, offx, offy)

        Dim pl As Integer = lx.Length
        Dim i As Integer
        For i = 0 To pl - 1
            If lx(i) <> "" Then
                Dim ar() As String = Split(lx(i), "'*'")
                Dim cx, cy, r, a1, a2, RR As Single
                cx = CSng(ar(1))
                cy = CSng(ar(2))
                RR = CSng(ar(3))
                r = CSng(ar(4))
                a1 = CSng(ar(5))
                a2 = CSng(ar(6))
                ' A negative first radius marks the balloon tail written by CloudArcData, drawn as
                ' two lines through the tip instead of an arc.
                If RR < 0.0F Then
                    grfx.DrawLine(pn, cx, cy, -RR, -r)
                    grfx.DrawLine(pn, -RR, -r, a1, a2)
                Else
                    grfx.DrawArc(pn, cx - RR, cy - r, RR * 2, r * 2, a1, a2)
                End If

            End If
        Next

    End Sub
    'angryat'Angry'points'StartX'StartY
    Friend Sub taoAngryFill(ByVal grfx As Graphics, ByVal brs As Brush, ByVal para() As String, Optional ByVal pn As Pen = Nothing)

        ' Fields 1 and 2 are the points and heights for CloudAngryData. The polygon is filled,
        ' then outlined if a pen is given.
        Dim xy() As PointF = CloudAngryData(para(1), para(2))
        grfx.FillPolygon(brs, xy)
        If pn IsNot Nothing Then grfx.DrawPolygon(pn, xy)


    End Sub
    Friend Sub taoAngry(ByVal grfx As Graphics, ByVal pn As Pen, ByVal para() As String)

        Dim xy() As PointF = CloudAngryData(para(1), para(2))
        grfx.DrawPolygon(pn, xy)

    End Sub
    '雲マーク
    Friend Sub taoCloudFill(ByVal grfx As Graphics, ByVal brs As Brush, ByVal para() As String, Optional ByVal pn As Pen = Nothing)


        Dim fukidasino As Integer = CInt(para(3))
        Dim offx As Single = CSng(para(4))
        Dim offy As Single = CSng(para(5))

        Dim lx() As String = CloudArcData(para(1), para(2), fukidasino, offx, offy)
        Dim i As Integer
        Dim gp As New Drawing2D.GraphicsPath()

        Dim pl As Integer = lx.Length
        For i = 0 To pl - 1
            If lx(i) = "" Then Continue For
            Dim ar() As String = Split(lx(i), "'*'")

            Dim cx, cy, r, a1, a2, RR As Single
            cx = CSng(ar(1))
            cy = CSng(ar(2))
            RR = CSng(ar(3))
            r = CSng(ar(4))
            a1 = CSng(ar(5))
            a2 = CSng(ar(6))
            If RR < 0.0F Then
                gp.AddLine(cx, cy, -RR, -r)
                gp.AddLine(-RR, -r, a1, a2)
            Else
                gp.AddArc(cx - RR, cy - r, RR * 2, r * 2, a1, a2)
            End If
        Next
        ' When a brush is given it fills the path and the pen is not used. The pen draws an
        ' outline only when there is no brush.
        If brs IsNot Nothing Then
            grfx.FillPath(brs, gp)
        ElseIf pn IsNot Nothing Then
            grfx.DrawPath(pn, gp)
        End If

    End Sub
    Friend Function CloudPath(ByVal arcdata() As String) As Drawing2D.GraphicsPath
        '描画
        Dim gp As New Drawing2D.GraphicsPath
        Dim cx, RR, cy, r, a1, a2 As Single

        Dim pl As Integer = arcdata.Length()
        ' Unlike taoCloud and taoCloudFill, this loop does not skip empty entries, so each record
        ' must be a full arc record.
        For i As Integer = 0 To pl - 1
            Dim ar() As String = Split(arcdata(i), "'*'")

            cx = CSng(ar(1))
            cy = CSng(ar(2))
            RR = CSng(ar(3))
            r = CSng(ar(4))
            a1 = CSng(ar(5))
            a2 = CSng(ar(6))
            If RR < 0.0F Then
                gp.AddLine(cx, cy, -RR, -r)
                gp.AddLine(-RR, -r, a1, a2)
            Else
                gp.AddArc(cx - RR, cy - r, RR * 2, r * 2, a1, a2)
            End If
        Next
        Return gp

    End Function
    '雲　マーク
    Friend Function CloudPath(ByVal pointpara As String, ByVal heidata As String, _
ByVal no As Integer, ByVal x As Single, ByVal y As Single) As Drawing2D.GraphicsPath

        ' Builds the same records as taoCloud and returns them as a path for the caller to fill or
        ' draw.
        Dim arcdata() As String = CloudArcData(pointpara, heidata, no, x, y)
        Return CloudPath(arcdata)

    End Function

    'angryat'Angry'points'StartX'StartY
    Friend Function CloudAngryData(ByVal pointpara As String, ByVal heidata As String) As PointF()

        Dim xy() As PointF = String2PointF(pointpara, Chr(4))
        Dim hei() As Single = String2Single(heidata, Chr(4))

        Dim pl As Integer = xy.Length - 1
        Dim x1, y1, x2, y2, Angle1, X, Y As Single
        Dim i As Integer
        ' Zigzag outline: each segment adds its start point and its bulge point, 2·pl points in
        ' all. The last input point is not added; the polygon closes back to the first point.
        ' Example: (0,0) and (10,0) with height 3 give (0,0) and (5,−3).
        Dim p(pl * 2 - 1) As PointF

        For i = 0 To pl - 1

            x1 = xy(i).X
            y1 = xy(i).Y
            x2 = xy(i + 1).X
            y2 = xy(i + 1).Y

            Angle1 = taoAngle(x1, y1, x2, y2, 0)

            ' Same bulge formula as CloudArcData: the midpoint moved sideways by hei(i), using the
            ' segment angle.
            X = CSng(Math.Sin(Angle1) * hei(i) + (x1 + x2) / 2)
            Y = CSng((y1 + y2) / 2 - Math.Cos(Angle1) * hei(i))

            p(i * 2) = New PointF(x1, y1)
            p(i * 2 + 1) = New PointF(X, Y)
        Next
        Return p

    End Function

End Class
