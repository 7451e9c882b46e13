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
        Assert.Equal(Color.FromArgb(200, 10, 20, 30).ToArgb(), solid.Color.ToArgb())
        Dim hatch As HatchBrush = brs.BrushData2Brush(brs.HatchBrushData(HatchStyle.Cross, Color.Red, Color.White))
        Assert.Equal(HatchStyle.Cross, hatch.HatchStyle)
        Assert.Equal(Color.Red.ToArgb(), hatch.ForegroundColor.ToArgb())
        Assert.Equal(Color.White.ToArgb(), hatch.BackgroundColor.ToArgb())
        Dim pts() As PointF = {New PointF(0, 0), New PointF(10, 0), New PointF(10, 10)}
        Dim path As PathGradientBrush = brs.BrushData2Brush(brs.PathGradientBrushData(Color.Yellow, {Color.Blue, Color.Green, Color.Red}, pts))
        Assert.Equal(Color.Yellow.ToArgb(), path.CenterColor.ToArgb())
        Assert.Equal({Color.Blue.ToArgb(), Color.Green.ToArgb(), Color.Red.ToArgb()}, path.SurroundColors.Select(Function(c) c.ToArgb()))
    End Sub

    <Fact>
    Public Sub PointsNumbersAndColoursRoundTrip()
        Dim pts() As PointF = {New PointF(1.5F, -2), New PointF(3, 4.25F)}
        Assert.Equal(pts, String2PointF(PointF2String(pts, ChrW(3)), ChrW(3)))
        Assert.Equal({1.5F, 2, 3}, String2Single(Single2String({1.5F, 2, 3}, "'*'"), "'*'"))
        Assert.Empty(String2Single("", ChrW(3)))
        Dim clr As Color = Color.FromArgb(128, 1, 2, 3)
        Assert.Equal(clr.ToArgb(), pfColorData2Color(ColorToString(clr, "1")).ToArgb())
        Assert.Equal({Color.Red.ToArgb(), Color.Blue.ToArgb()},
                     pfColorData2Colors(ColorToString(Color.Red, "0") & ChrW(3) & ColorToString(Color.Blue, "1")).Select(Function(c) c.ToArgb()))
        Assert.Equal(Color.FromArgb(&H336699).ToArgb() Or &HFF000000, ColorName2Color(Color.FromArgb(255, &H33, &H66, &H99).Name).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), ColorName2Color("Red").ToArgb())
    End Sub

    <Fact>
    Public Sub GeometryHelpers()
        Dim x1 As Single = 10, y1 As Single = 5
        Dim r As Single = Point3Circle(x1, y1, 0, 15, -10, 5)
        Assert.Equal(10, r, 3)
        Assert.Equal(0, x1, 3)
        Assert.Equal(5, y1, 3)
        Dim ax As Single = 0, ay As Single = 0
        Assert.Equal(0, Point3Circle(ax, ay, 1, 1, 2, 2))

        Dim x As Single = 2, y As Single = 1
        RadianRotateMove(1, 1, CSng(Math.PI / 2), x, y)
        Assert.Equal(1, x, 4)
        Assert.Equal(2, y, 4)

        Dim size As New SizeF(20, 10)
        Assert.Equal(New PointF(100, 50), AlignPos(100, 50, size, 0, 0))
        Assert.Equal(New PointF(90, 45), AlignPos(100, 50, size, 1, 1))
        Assert.Equal(New PointF(80, 40), AlignPos(100, 50, size, 2, 2))
        Dim fmt As New StringFormat
        AlignFormat(2, 1, fmt)
        Assert.Equal(StringAlignment.Far, fmt.Alignment)
        Assert.Equal(StringAlignment.Center, fmt.LineAlignment)
    End Sub

    <Fact>
    Public Sub EllipseLineCrossFindsBothPointsOfACircle()
        Dim pos() As PointF = {}
        Dim n As Integer = New Clstaofunction().EllipseLineCross(0, 0, 5, 5, -10, -10, 10, 10, pos)
        Assert.Equal(2, n)
        Dim d As Single = CSng(5 / Math.Sqrt(2))
        Dim xs = pos.Select(Function(p) Math.Round(p.X, 3)).OrderBy(Function(v) v).ToArray()
        Assert.Equal({Math.Round(-d, 3), Math.Round(d, 3)}, xs)
        Assert.All(pos, Sub(p) Assert.Equal(p.X, p.Y, 3))
    End Sub
End Class
