Imports System.Drawing.Drawing2D
Imports TALTELIX

''' <summary>
''' The rules the drawing rests on: records of brushes, points, numbers and colours; geometry.
''' </summary>
Public Class DrawingRuleTests
    <Fact>
    Public Sub BrushRecordsComeBackAsTheBrushesTheyDescribe()
        Dim brs As New Tao_brush With {.taocolor = New ClsColor}
        Dim solid As SolidBrush = brs.BrushData2Brush(brs.SolidBrushData(Color.FromArgb(10, 20, 30), 200))
        ' Brush records are compared through ToArgb because Color equality also weighs how a
        ' colour was made, not only its value. The second argument of SolidBrushData becomes the
        ' alpha, so RGB (10, 20, 30) with 200 comes back as ARGB (200, 10, 20, 30).
        Assert.Equal(Color.FromArgb(200, 10, 20, 30).ToArgb(), solid.Color.ToArgb())
        ' The record is assigned to a HatchBrush variable, so if BrushData2Brush returned any
        ' other kind of brush the conversion would throw before the asserts run.
        Dim hatch As HatchBrush = brs.BrushData2Brush(brs.HatchBrushData(HatchStyle.Cross, Color.Red, Color.White))
        Assert.Equal(HatchStyle.Cross, hatch.HatchStyle)
        Assert.Equal(Color.Red.ToArgb(), hatch.ForegroundColor.ToArgb())
        Assert.Equal(Color.White.ToArgb(), hatch.BackgroundColor.ToArgb())
        Dim pts() As PointF = {New PointF(0, 0), New PointF(10, 0), New PointF(10, 10)}
        ' Three points go with three surround colours, one per point, and yellow is the centre
        ' colour.
        Dim path As PathGradientBrush = brs.BrushData2Brush(brs.PathGradientBrushData(Color.Yellow, {Color.Blue, Color.Green, Color.Red}, pts))
        Assert.Equal(Color.Yellow.ToArgb(), path.CenterColor.ToArgb())
        ' SurroundColors must keep the order the colours were given in: blue, green, red.
        Assert.Equal({Color.Blue.ToArgb(), Color.Green.ToArgb(), Color.Red.ToArgb()}, path.SurroundColors.Select(Function(c) c.ToArgb()))
    End Sub

    <Fact>
    Public Sub PenAndFontRecordsKeepWhatTheyCarry()
        Dim brs As New Tao_brush With {.taocolor = New ClsColor}
        Dim pn As New Tao_pen With {.taobrs = brs, .taocolor = New ClsColor}
        ' The BrushPenData record is split on ChrW(7) into its fields and replayed by OneCmdPen
        ' under the command name "brushpen". The pen it builds is read back from m_pn.
        pn.OneCmdPen("brushpen", Split(pn.BrushPenData(0.5F, PenAlignment.Center, brs.SolidBrushData(Color.Red), DashStyle.Dash), ChrW(7)))
        Assert.NotEqual(DashStyle.Solid, pn.m_pn.DashStyle)
        ' A new colour on a linear gradient pen keeps it a gradient.
        Dim linear As String = pn.LinearPenData(New PointF(0, 0), New PointF(10, 0), Color.Blue, Color.Green, 1)
        ' PenColorChange rewrites only the colour inside the record text, and PenData2Pen rebuilds
        ' the pen from the result. The pen type read from it must still be LinearGradient.
        Assert.Equal(PenType.LinearGradient, pn.PenData2Pen(pn.PenColorChange(linear, Color.Red)).PenType)
        Dim fnt As New ClsFont With {.FontScale = 2}
        ' A font record of size 10 read through a ClsFont with FontScale 2 gives a 20-point font,
        ' so the scale multiplies the recorded size.
        Assert.Equal(20, fnt.Para2Font({fnt.FontData("IPAGothic", 10, FontStyle.Regular)}).Size)
    End Sub

    <Fact>
    Public Sub PointsNumbersAndColoursRoundTrip()
        Dim pts() As PointF = {New PointF(1.5F, -2), New PointF(3, 4.25F)}
        ' Fractional and negative coordinates survive the trip to text and back when the same
        ' ChrW(3) separator is used both ways.
        Assert.Equal(pts, String2PointF(PointF2String(pts, ChrW(3)), ChrW(3)))
        ' The separator may be several characters long, here "'*'".
        Assert.Equal({1.5F, 2, 3}, String2Single(Single2String({1.5F, 2, 3}, "'*'"), "'*'"))
        ' An empty string parses to no numbers, not to a single zero.
        Assert.Empty(String2Single("", ChrW(3)))
        Dim clr As Color = Color.FromArgb(128, 1, 2, 3)
        ' The alpha of 128 survives ColorToString with the "1" flag and the parse back through
        ' pfColorData2Color.
        Assert.Equal(clr.ToArgb(), pfColorData2Color(ColorToString(clr, "1")).ToArgb())
        ' Two colour strings joined by ChrW(3) come back as two colours in their written order,
        ' whichever flag each string was made with.
        Assert.Equal({Color.Red.ToArgb(), Color.Blue.ToArgb()},
                     pfColorData2Colors(ColorToString(Color.Red, "0") & ChrW(3) & ColorToString(Color.Blue, "1")).Select(Function(c) c.ToArgb()))
        ' An unnamed colour's Name is its ARGB hex text, here "ff336699". FromArgb(&H336699) has
        ' alpha 0, so OR-ing in &HFF000000 gives the fully opaque value ColorName2Color must
        ' return.
        Assert.Equal(Color.FromArgb(&H336699).ToArgb() Or &HFF000000, ColorName2Color(Color.FromArgb(255, &H33, &H66, &H99).Name).ToArgb())
        ' A known colour name is accepted as well as hex text.
        Assert.Equal(Color.Red.ToArgb(), ColorName2Color("Red").ToArgb())
    End Sub

    <Fact>
    Public Sub GeometryHelpers()
        Dim x1 As Single = 10, y1 As Single = 5
        ' The points (10, 5), (0, 15) and (-10, 5) all lie 10 from (0, 5). Point3Circle returns
        ' that radius and overwrites x1 and y1 with the centre, which is why both are variables.
        Dim r As Single = Point3Circle(x1, y1, 0, 15, -10, 5)
        Assert.Equal(10, r, 3)
        Assert.Equal(0, x1, 3)
        Assert.Equal(5, y1, 3)
        Dim ax As Single = 0, ay As Single = 0
        ' Three points on one line, (0, 0), (1, 1) and (2, 2), have no circle, and the result is
        ' 0.
        Assert.Equal(0, Point3Circle(ax, ay, 1, 1, 2, 2))

        Dim x As Single = 2, y As Single = 1
        ' Turning (2, 1) about (1, 1) by π/2 takes the offset (1, 0) to (0, 1), so the point
        ' becomes (1, 2). The asserts allow four decimals because Single arithmetic is inexact.
        RadianRotateMove(1, 1, CSng(Math.PI / 2), x, y)
        Assert.Equal(1, x, 4)
        Assert.Equal(2, y, 4)

        Dim size As New SizeF(20, 10)
        ' Codes 0, 1 and 2 subtract none, half and all of the size from the point: with 20 x 10
        ' that gives (100, 50), (90, 45) and (80, 40).
        Assert.Equal(New PointF(100, 50), AlignPos(100, 50, size, 0, 0))
        Assert.Equal(New PointF(90, 45), AlignPos(100, 50, size, 1, 1))
        Assert.Equal(New PointF(80, 40), AlignPos(100, 50, size, 2, 2))
        Dim fmt As New StringFormat
        ' With the same codes, 2 maps to Far on the horizontal axis and 1 maps to Center on the
        ' vertical.
        AlignFormat(2, 1, fmt)
        Assert.Equal(StringAlignment.Far, fmt.Alignment)
        Assert.Equal(StringAlignment.Center, fmt.LineAlignment)
    End Sub

    <Fact>
    Public Sub EllipseLineCrossFindsBothPointsOfACircle()
        Dim pos() As PointF = {}
        ' A circle of radius 5 at the origin meets the line y = x at x = ±5/√2 ≈ ±3.536. The
        ' method fills pos and returns how many points it found.
        Dim n As Integer = New Clstaofunction().EllipseLineCross(0, 0, 5, 5, -10, -10, 10, 10, pos)
        Assert.Equal(2, n)
        Dim d As Single = CSng(5 / Math.Sqrt(2))
        Dim xs = pos.Select(Function(p) Math.Round(p.X, 3)).OrderBy(Function(v) v).ToArray()
        Assert.Equal({Math.Round(-d, 3), Math.Round(d, 3)}, xs)
        ' Both crossing points must lie on y = x.
        Assert.All(pos, Sub(p) Assert.Equal(p.X, p.Y, 3))

        ' Upright and level lines between the ends of the axes cross twice, whatever their start.
        Assert.Equal(2, New Clstaofunction().EllipseLineCross(0, 0, 5, 3, 3, -10, 3, 10, pos))
        ' The upright line x = 3 meets the ellipse with radii 5 and 3 at y = ±3·√(1 - 9/25) =
        ' ±2.4. The pos array from the earlier call is overwritten, not appended to.
        Assert.Equal({Math.Round(-2.4, 3), Math.Round(2.4, 3)}, pos.Select(Function(p) Math.Round(CDbl(p.Y), 3)).OrderBy(Function(v) v))
        ' This level line runs right to left along y = 0 and still yields the two axis ends, x =
        ' ±5.
        Assert.Equal(2, New Clstaofunction().EllipseLineCross(0, 0, 5, 3, 10, 0, -10, 0, pos))
        Assert.Equal({-5.0, 5.0}, pos.Select(Function(p) Math.Round(CDbl(p.X), 3)).OrderBy(Function(v) v))
    End Sub

    <Fact>
    Public Sub TiltedEllipsesAndCirclesCrossWhereTheyAreDrawn()
        ' Turned 90 degrees, the ellipse at (10, 10) with radii 5 and 2 stands upright: the level
        ' line y = 11 meets it at x = 10 ± 2·√(1 - 1/25).
        Dim d As Double = Math.Round(2 * Math.Sqrt(1 - 1 / 25), 3)
        Dim pos() As PointF = {}
        ' The last argument turns the ellipse by 90 degrees. The line from (0, 11) to (20, 11)
        ' then crosses it twice, and pos is filled with the crossings.
        Assert.Equal(2, EllipsLine(10, 10, 5, 2, 0, 11, 20, 11, pos, 90))
        Assert.Equal({10 - d, 10 + d}, pos.Select(Function(p) Math.Round(CDbl(p.X), 3)).OrderBy(Function(v) v))
        ' Each crossing keeps the line's y of 11.
        Assert.All(pos, Sub(p) Assert.Equal(11, p.Y, 3))
        Dim xs() As Double = {}, ys() As Double = {}
        ' EllipsePolyCross takes the same turned ellipse and a two-point polyline, and returns the
        ' crossings split into separate x and y arrays. The x values must match EllipsLine's.
        Assert.Equal(2, New Clstaofunction().EllipsePolyCross(10, 10, 5, 2, 90, {New PointF(0, 11), New PointF(20, 11)}, xs, ys))
        Assert.Equal({10 - d, 10 + d}, xs.Select(Function(x) Math.Round(x, 3)).OrderBy(Function(v) v))

        ' Circles of radius 5 at (10, 10) and (15, 10) cross at x = 12.5, y = 10 ± √18.75.
        Dim cross() As PointF = New Clstaofunction().CircleCross(New PointF(10, 10), 5, New PointF(15, 10), 5)
        ' With equal radii both crossings lie halfway between the centres, at x = 12.5. Their
        ' height is √(25 - 2.5²) = √18.75 ≈ 4.330 above and below y = 10.
        Assert.All(cross, Sub(p) Assert.Equal(12.5, p.X, 3))
        Dim h As Double = Math.Round(Math.Sqrt(18.75), 3)
        Assert.Equal({10 - h, 10 + h}, cross.Select(Function(p) Math.Round(CDbl(p.Y), 3)).OrderBy(Function(v) v))
    End Sub

    ''' <summary>True when the bitmap has a non-white pixel inside the rectangle.</summary>
    Private Function InkIn(ByVal bm As Bitmap, ByVal area As Rectangle) As Boolean
        ' The scan covers the rectangle half-open, from Top to Bottom - 1 and Left to Right - 1.
        ' It stops at the first pixel that is not white.
        For y As Integer = area.Top To area.Bottom - 1
            For x As Integer = area.Left To area.Right - 1
                If bm.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub DrawingRoutinesDrawWhereTheyAreToldAndLeaveTheSurfaceAsItWas()
        Dim out As New TaoOut
        Dim fnt As New Font("IPAGothic", 12)
        Using bm As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bm)
            g.Clear(Color.White)
            out.taoString(g, "ABC", fnt, Brushes.Black, 10, 10, 100, 100)
            out.taoRectAngle(g, Pens.Black, New RectangleF(10, 10, 20, 20), 30)
            ' Both routines must leave the Graphics transform as they found it, because later
            ' calls on the same g would otherwise draw shifted or turned.
            Assert.True(g.Transform.IsIdentity)

            ' At (60, 60), not at twice that.
            g.Clear(Color.White)
            out.taoArc(g, Pens.Black, 60, 60, 10, 10, 0, 360, 0)
            out.taoHatchString(g, "■", 60, 60, fnt, Brushes.Black, 0, New StringFormat)
            ' The ink must fall in the 40-pixel square from (60, 60), and nothing may reach x ≥
            ' 100, where an offset applied twice would put it.
            Assert.True(InkIn(bm, New Rectangle(60, 60, 40, 40)))
            Assert.False(InkIn(bm, New Rectangle(100, 0, 100, 200)))

            ' A hatched text record's last field turns it: four characters stand taller than wide.
            g.Clear(Color.White)
            ' The record carries 13 fields, with the text "ABCD" placed at x = 100 and the turn of
            ' 90 in the last field. Unturned, the four characters would spread to the right of x =
            ' 101.
            out.taoHatchString(g, {"hatchstring", "ABCD", "100", "10", "0", "0", "IPAGothic", "12", "0", "Cross", "Black", "Black", "90"})
            Assert.False(InkIn(bm, New Rectangle(101, 0, 99, 200)))

            ' Records that leave a field out still draw: an arc without its rotation flag, a ring
            ' without a pen, a cloud with a flat side.
            out.taoArc(g, Pens.Black, {"arc", "arc'*'50'*'50'*'10'*'10'*'0'*'90", "0"})
            ' In the pie record both the values "1 3" and the two colour strings are separated by
            ' spaces.
            out.PiePercent(g, {"pie", "1 3", ColorToString(Color.Red, "") & " " & ColorToString(Color.Blue, ""), "50", "50", "20", "20", "5", "0"})
            Dim square As String = PointF2String({New PointF(0, 0), New PointF(10, 0), New PointF(10, 10), New PointF(0, 10)}, Chr(4))
            ' The cloud's numbers use the same Chr(4) separator as its points.
            out.taoCloudFill(g, Brushes.Black, {"cloud", square, Single2String({2, 0, 2}, Chr(4)), "-1", "0", "0"})
        End Using
    End Sub

    <Fact>
    Public Sub UprightLevelAndPointDirections()
        ' With equal x and a rising y the result is HOUKOU_UP. With equal y and a rising x it is
        ' HOUKOU_RIGHT, and identical points give HOUKOU_POINT.
        Assert.Equal(HOUKOU_UP, Houkou(3, 0, 3, 5))
        Assert.Equal(HOUKOU_RIGHT, Houkou(0, 2, 4, 2))
        Assert.Equal(HOUKOU_POINT, Houkou(1, 1, 1, 1))
    End Sub
End Class
