' Encodes brush descriptions as delimited strings and rebuilds System.Drawing brushes from them.
' The builder functions join a "_brush_" marker, a type keyword and the parameters with character
' code 6, and join nested lists with code 3. The decoders split on the same codes, and
' BrushData2Brush picks a decoder from the keyword in field 1. LinerBrushOption, ColorBlendSet and
' PathGradientCenterSet store gradient settings in instance fields that later linear and
' path-gradient builds read. These setters must therefore run before the brush is built, and their
' settings apply to every later brush until BrushInit or another setter call clears the flag.
Imports System.Drawing.Drawing2D
Public Class Tao_brush
    ''' <summary>
    ''' Color decoder used by SolidBrush; it is declared without New, so it must be assigned before
    ''' SolidBrush runs.
    ''' </summary>
    Friend taocolor As ClsColor
    ''' <summary>
    ''' Set to 1 by LinerBrushOption when it receives six fields. While above zero, LinearBrush
    ''' applies the stored wrap, gamma, focus and scale.
    ''' </summary>
    Private m_gradientoption As Integer = 0
    Private m_gradientmode As LinearGradientMode
    Private m_gradientwrap As WrapMode
    Private m_gradientgamma As Boolean
    ''' <summary>
    ''' Passed to SetBlendTriangularShape, which GDI+ accepts only in the range 0 to 1.
    ''' </summary>
    Private m_gradientfocus As Single = 0.0
    ''' <summary>
    ''' Passed to SetSigmaBellShape, which GDI+ accepts only in the range 0 to 1.
    ''' </summary>
    Private m_gradientscale As Single = 0.0
    ''' <summary>
    ''' Set to 1 by ColorBlendSet. While above zero, each linear and path-gradient build installs
    ''' m_blendcolors and m_blendpos as InterpolationColors, so both arrays must be the same length.
    ''' </summary>
    Private m_colorblend As Integer = 0
    Private m_blendcolors() As System.Drawing.Color = {}
    Private m_blendpos() As Single = {}


    Private m_pathwrapmode As Integer
    ''' <summary>
    ''' FocusScales is applied only while this is above zero; being Friend, it and m_pathfocusscale
    ''' can be set from elsewhere in the assembly.
    ''' </summary>
    Friend m_pathfocus As Integer = 0
    Friend m_pathfocusscale As New System.Drawing.PointF(0.0, 0.0)
    ''' <summary>
    ''' 1 means m_pathcenterpos replaces the brush's default center point; set by
    ''' PathGradientCenterSet.
    ''' </summary>
    Friend m_pathcenter As Integer = 0
    Friend m_pathcenterpos As New System.Drawing.PointF(0.0, 0.0)


    ' Brush Public Function

    Public Sub BrushInit(clear As Integer)
        ' Only the mode and the option flags are reset. The stored arrays and values stay, but
        ' they are ignored while their flags are zero.
        m_gradientmode = LinearGradientMode.ForwardDiagonal
        m_gradientgamma = False
        m_gradientoption = 0
        m_pathwrapmode = 0
        m_pathfocus = 0
        m_pathcenter = 0
        m_colorblend = 0

    End Sub
    Public Function SolidBrushData(clr As Drawing.Color, Optional Alfa As Integer = 255) As String
        Dim str As String
        ' Unpacks the channels and defers to the four-integer overload, so the range check happens
        ' there; the default alpha of 255 gives an opaque color.
        str = SolidBrushData(Alfa, CInt(clr.R), CInt(clr.G), CInt(clr.B))
        Return str
    End Function
    Public Function SolidBrushData(Alfa As Integer, Red As Integer, Green As Integer, Blue As Integer) As String

        ' Any component outside 0 to 255 returns an empty string instead of throwing. For example,
        ' Red = 256 gives "", so callers must treat "" as a failure.
        If Alfa >= 0 AndAlso Alfa <= 255 Then
            If Red >= 0 AndAlso Red <= 255 Then
                If Green >= 0 AndAlso Green <= 255 Then
                    If Blue >= 0 AndAlso Blue <= 255 Then
                        Dim str1 As String
                        str1 = taltelixcommon.ColorToString(Alfa, Red, Green, Blue)
                        Dim str As String
                        Dim papara(2) As String
                        papara(0) = "_brush_"
                        papara(1) = "solid"
                        papara(2) = str1
                        ' Result is "_brush_", "solid" and the color string, joined by code 6;
                        ' BrushDataType reads the keyword back from field 1.
                        str = Join(papara, ChrW(6))
                        Return str
                    End If
                End If
            End If
        End If
        Return ""

    End Function
    Public Function BlackBrushData() As String
        Dim str As String
        Dim habc As String
        habc = taltelixcommon.ColorToString(Color.Black, "")
        Dim papara(2) As String
        papara(0) = "_brush_"
        papara(1) = "black"
        papara(2) = habc
        str = Join(papara, ChrW(6))
        Return str
    End Function
    ''' <summary>
    ''' Layout: "_brush_", "pathgrd", a header, the surround colors and the points, joined by code
    ''' 6. The header holds the color count, point count, center color and wrap mode, joined by code
    ''' 3. With the default Clamp, the wrap field is "4".
    ''' </summary>
    Public Function PathGradientBrushData(CenterColor As Drawing.Color, Colors() As Drawing.Color, apt() As Drawing.PointF, Optional wrap As WrapMode = WrapMode.Clamp) As String

        Dim i As Integer
        Dim str1 As String
        str1 = taltelixcommon.ColorToString(CenterColor, "*")

        Dim papara(3) As String
        papara(0) = (Colors.Length).ToString
        papara(1) = (apt.Length).ToString
        papara(2) = str1
        papara(3) = CInt(wrap).ToString

        Dim hab(Colors.Length - 1) As String
        For i = 0 To Colors.Length - 1
            ' Each surround color passes its index as the second ColorToString argument, where the
            ' center color passes "*".
            hab(i) = taltelixcommon.ColorToString(Colors(i), (i).ToString)
        Next i
        Dim habc As String
        habc = Join(hab, ChrW(3))

        Dim habpoint As String
        habpoint = taltelixcommon.PointF2String(apt, ChrW(3))

        Dim habxyz As String
        habxyz = Join(papara, ChrW(3))

        Dim str2 As String

        str2 = habxyz + ChrW(6) + habc + ChrW(6) + habpoint
        ' Prefixed last, so that after the two leading fields are stripped the header is field 0,
        ' as PathGradientBrush expects.
        str2 = "_brush_" + ChrW(6) + "pathgrd" + ChrW(6) + str2
        Return str2
    End Function
    Public Function HatchBrushData(hs As HatchStyle, ForeColor As Drawing.Color, BackColor As Drawing.Color, Optional scale As Single = 1) As String
        Dim str As String
        Dim para1 As String
        Dim para2 As String
        para1 = taltelixcommon.ColorToString(ForeColor, "1")
        para2 = taltelixcommon.ColorToString(BackColor, "2")

        Dim papara(5) As String
        papara(0) = "_brush_"
        papara(1) = "hatch"

        ' CStr on an enum yields its numeric text, which HatchBrush turns back into the style with
        ' Enum.Parse.
        papara(2) = CStr(hs)
        papara(3) = para1
        papara(4) = para2
        papara(5) = scale.ToString
        str = Join(papara, ChrW(6))
        Return str
    End Function
    Public Function BezierBrushData(penW As Single, pit As Single, dx As Single, dy As Single, xy As Integer, pendata As String) As String
        Dim str As String
        Dim n As String
        Dim papara(8) As String
        ' Field 7 records "True" when no pen data is supplied and "False" otherwise.
        If pendata = "" Then
            n = True.ToString
        Else
            n = False.ToString
        End If
        papara(0) = "_brush_"
        papara(1) = "bezier"
        papara(2) = penW.ToString
        papara(3) = pit.ToString
        papara(4) = dx.ToString
        papara(5) = dy.ToString
        papara(6) = xy.ToString
        papara(7) = n
        papara(8) = pendata

        str = Join(papara, ChrW(6))
        Return str
    End Function
    Public Function TextureBrushData(texturefile As String, imagewidth As Single, imageheight As Single, Optional imageangle As Single = 0, Optional wrap As WrapMode = WrapMode.Tile) As String
        Dim str As String
        Dim papara(6) As String
        papara(0) = "_brush_"
        papara(1) = "texture"
        papara(2) = texturefile
        papara(3) = (imagewidth).ToString
        papara(4) = (imageheight).ToString
        papara(5) = (imageangle).ToString
        ' Stored as the numeric enum value, which TextureBrush reads back with CInt.
        papara(6) = CStr(wrap)
        str = Join(papara, ChrW(6))
        Return str
    End Function


    ' Fetch a Brush From BrushData
    Friend Function BrushDataType(brushdata As String) As Integer
        Dim prop As String
        Dim para() As String
        para = Split(brushdata, ChrW(6))
        prop = para(1)
        Select Case prop

            Case "solid"
                Return 2
            Case "black"
                Return 1
            Case "texture"
                Return 6
            Case "hatch"
                Return 3
            Case "linear"
                Return 4
            Case "pathgrd"
                Return 5
            Case "path2color"
                Return 7
            Case "bezier"
                Return 8
        End Select

        Return -1
    End Function

    Public Function SolidBrush(brushdata As String) As System.Drawing.Brush
        Dim colr As Color
        ' The whole brush-data string is handed to ClsColor, which does all the parsing.
        colr = taocolor.ColorData2Color(brushdata)
        Dim splbrush As New System.Drawing.SolidBrush(colr)
        Return splbrush

    End Function
    Public Function TextureBrush(brushdata As String) As System.Drawing.Brush


        Dim para() As String
        ' Fields 2 to 6 are laid out as TextureBrushData writes them: file, width, height, angle
        ' and wrap mode.
        para = Split(brushdata, ChrW(6))


        Dim imagefile As String
        imagefile = para(2)
        Dim imagewidth As Single
        imagewidth = CSng(para(3))
        Dim imageheight As Single
        imageheight = CSng(para(4))
        Dim imageangle As Single
        imageangle = CSng(para(5))
        Dim thewrapmode As WrapMode
        thewrapmode = CInt(para(6))
        Dim tbit As Bitmap
        tbit = taltelixcommon.pfTextureBitMap(imagefile, imagewidth, imageheight)
        Dim w As Integer = tbit.Width
        Dim h As Integer = tbit.Height
        Dim texturbr As New System.Drawing.TextureBrush(tbit)
        ' One bitmap pixel is scaled to 25.4/96 ≈ 0.265 units, the size of a 96-DPI pixel in
        ' millimetres.
        Dim scale As Single = 25.4 / 96
        texturbr.ScaleTransform(scale, scale)
        ' A zero angle skips both steps. Otherwise the tile is offset by half its pixel size, for
        ' example 50,30 for a 100×60 bitmap, and rotated by imageangle degrees.
        If imageangle <> 0 Then
            texturbr.TranslateTransform(w \ 2, h \ 2)
            texturbr.RotateTransform(imageangle)
        End If
        texturbr.WrapMode = thewrapmode
        tbit.Dispose()
        Return texturbr
    End Function
    ''' <summary>
    ''' Performs the same decoding as TextureBrush, but takes fields that are already split, with
    ''' the same indexes 2 to 6.
    ''' </summary>
    Public Function ImageBrush(para() As String) As System.Drawing.Brush
        Dim imagefile As String
        imagefile = para(2)
        Dim imagewidth As Single
        imagewidth = CSng(para(3))
        Dim imageheight As Single
        imageheight = CSng(para(4))
        Dim imageangle As Single
        imageangle = CSng(para(5))
        Dim thewrapmode As WrapMode
        thewrapmode = CInt(para(6))
        Dim tbit As Bitmap
        tbit = taltelixcommon.pfTextureBitMap(imagefile, imagewidth, imageheight)
        Dim w As Integer = tbit.Width
        Dim h As Integer = tbit.Height
        Dim texturbr As New System.Drawing.TextureBrush(tbit)
        Dim scale As Single = 25.4 / 96
        texturbr.ScaleTransform(scale, scale)
        If imageangle <> 0 Then
            texturbr.TranslateTransform(w \ 2, h \ 2)
            texturbr.RotateTransform(imageangle)
        End If
        texturbr.WrapMode = thewrapmode
        tbit.Dispose()
        Return texturbr

    End Function
    ''' <summary>
    ''' Expects data whose "_brush_" and "pathgrd" fields are already removed, as BrushData2Brush
    ''' does. Field 0 is then the code-3 header, field 1 the colors and field 2 the points.
    ''' </summary>
    Public Function PathGradientBrush(brushdata As String) As System.Drawing.Brush
        Dim papara() As String
        papara = Split(brushdata, ChrW(6))
        Dim para1() As String
        para1 = Split(papara(0), ChrW(3))
        ' The header's count texts are converted to Integer implicitly. A non-numeric field throws
        ' here.
        Dim points As Integer = para1(0)
        Dim pathes As Integer = para1(1)
        Dim ra As Color
        ra = taltelixcommon.pfColorData2Color(para1(2))
        Dim thewrapmode As WrapMode
        thewrapmode = CInt(para1(3))

        Dim para2() As Color
        para2 = taltelixcommon.pfColorData2Colors(papara(1))

        Dim para3() As Drawing.PointF
        ' A point count of zero or less returns Nothing, so callers must be ready for a missing
        ' brush.
        If pathes > 0 Then
            para3 = taltelixcommon.String2PointF(papara(2), ChrW(3))
        Else
            Return Nothing
        End If

        Dim PathGrd As Drawing2D.PathGradientBrush = New Drawing2D.PathGradientBrush(para3, thewrapmode)
        PathGrd.CenterColor = ra

        ' Extra colors are trimmed to the point count, and fewer colors are left as they are. For
        ' example, 5 colors and 4 points keep the first 4 colors.
        If para3.Length <> para2.Length Then
            Dim Length1 As Integer
            Dim Length2 As Integer
            Length1 = para2.Length
            Length2 = para3.Length
            If Length1 < Length2 Then
            ElseIf Length1 > Length2 Then
                ReDim Preserve para2(Length2 - 1)
            End If
        End If
        PathGrd.SurroundColors = para2
        ' The stored focus, center and blend settings are applied only after the geometry and
        ' colors are set.
        If m_pathfocus > 0 Then
            PathGrd.FocusScales = m_pathfocusscale
        End If

        If m_pathcenter = 1 Then
            PathGrd.CenterPoint = m_pathcenterpos
        End If

        If m_colorblend > 0 Then
            Dim myBlend As New ColorBlend

            myBlend.Colors = m_blendcolors
            myBlend.Positions = m_blendpos

            PathGrd.InterpolationColors = myBlend
        End If

        Return PathGrd
    End Function
    ''' <summary>
    ''' Expects four fields, with X in field 2 and Y in field 3, converted implicitly. Any other
    ''' length clears the flag, so later path brushes keep their default center.
    ''' </summary>
    Public Sub PathGradientCenterSet(para() As String)
        Dim pSigle As PointF
        If para.Length = 4 Then
            pSigle.X = para(2)
            pSigle.Y = para(3)
            m_pathcenterpos = pSigle
            m_pathcenter = 1
        Else
            m_pathcenter = 0

        End If
    End Sub
    ''' <summary>
    ''' Applies the stored focus, blend and center settings to a path brush built elsewhere, using
    ''' the same flags as PathGradientBrush.
    ''' </summary>
    Public Sub PathGradientOption(ByRef PathGrdBrush As Drawing2D.PathGradientBrush)

        If m_pathfocus > 0 Then
            PathGrdBrush.FocusScales = m_pathfocusscale
        End If
        If m_colorblend > 0 Then
            Dim myBlend As New ColorBlend

            myBlend.Colors = m_blendcolors
            myBlend.Positions = m_blendpos
            PathGrdBrush.InterpolationColors = myBlend
        End If


        If m_pathcenter > 0 Then
            PathGrdBrush.CenterPoint = m_pathcenterpos
        End If

    End Sub

    ''' <summary>
    ''' Expects four fields: field 2 holds the code-3 list of colors and field 3 the code-3 list of
    ''' positions. Any other length turns blending off without touching the stored arrays.
    ''' </summary>
    Public Sub ColorBlendSet(para() As String)
        If para.Length = 4 Then
            Dim para1() As String

            para1 = Split(para(2), ChrW(3))
            ' The color array is sized to the number of entries, so a list of three colors gives
            ' indexes 0 to 2.
            ReDim m_blendcolors(para1.Length - 1)

            Dim i As Integer
            For i = 0 To para1.Length - 1
                m_blendcolors(i) = taltelixcommon.pfColorData2Color(para1(i))
            Next i
            m_blendpos = taltelixcommon.String2Single(para(3), ChrW(3))
            m_colorblend = 1
        Else
            m_colorblend = 0
        End If

    End Sub

    ''' <summary>
    ''' Field 2 selects the constructor. "1" builds from two points (fields 3–6) and two colors
    ''' (fields 7–8). "3" builds from a rectangle and a mode in field 9. "5" adds an angle in field
    ''' 9, and "6" adds that angle plus a scaling flag in field 10. Any other selector returns
    ''' Nothing.
    ''' </summary>
    Public Function LinearBrush(brushdata As String) As System.Drawing.Brush
        Dim para() As String
        para = Split(brushdata, ChrW(6))
        Dim mybrush As LinearGradientBrush = Nothing
        Select Case para(2)
            Case "1"
                Dim p1, p2 As PointF
                Dim c1, c2 As Color

                p1.X = CSng(para(3))
                p1.Y = CSng(para(4))
                p2.X = CSng(para(5))
                p2.Y = CSng(para(6))
                c1 = taltelixcommon.pfColorData2Color(para(7))
                c2 = taltelixcommon.pfColorData2Color(para(8))

                mybrush = New LinearGradientBrush(p1, p2, c1, c2)

            Case "3"

                Dim rc As RectangleF
                Dim c1, c2 As Color


                ' The rectangle cases fix the origin at 0,0 and read only the width and height
                ' from fields 5 and 6; fields 3 and 4 are not used.
                rc.X = 0
                rc.Y = 0
                rc.Width = CSng(para(5))
                rc.Height = CSng(para(6))
                c1 = taltelixcommon.pfColorData2Color(para(7))
                c2 = taltelixcommon.pfColorData2Color(para(8))
                Dim m As Integer
                m = CInt(para(9))
                Dim mm As LinearGradientMode
                mm = CType(m, LinearGradientMode)
                mybrush = New LinearGradientBrush(rc, c1, c2, mm)

            Case "5"
                ' Rectanglar
                Dim rc As RectangleF
                Dim angle As Single
                Dim c1, c2 As Color

                rc.X = 0
                rc.Y = 0
                rc.Width = CSng(para(5))
                rc.Height = CSng(para(6))
                c1 = taltelixcommon.pfColorData2Color(para(7))
                c2 = taltelixcommon.pfColorData2Color(para(8))
                angle = CSng(para(9))
                mybrush = New LinearGradientBrush(rc, c1, c2, angle)

            Case "6"
                ' Rectanglar
                Dim rc As RectangleF
                Dim angle As Single
                Dim andtrue As Boolean
                Dim c1, c2 As Color

                rc.X = 0
                rc.Y = 0
                rc.Width = CSng(para(5))
                rc.Height = CSng(para(6))
                c1 = taltelixcommon.pfColorData2Color(para(7))
                c2 = taltelixcommon.pfColorData2Color(para(8))
                angle = CSng(para(9))
                andtrue = CBool(para(10))

                mybrush = New LinearGradientBrush(rc, c1, c2, angle, andtrue)
        End Select
        If Not mybrush Is Nothing Then

            ' The options take effect only after LinerBrushOption. Clamp is skipped because
            ' LinearGradientBrush rejects WrapMode.Clamp with an exception.
            If m_gradientoption > 0 Then
                If m_gradientwrap <> WrapMode.Clamp Then
                    mybrush.WrapMode = m_gradientwrap
                End If
                mybrush.GammaCorrection = m_gradientgamma
                mybrush.SetBlendTriangularShape(m_gradientfocus)
                mybrush.SetSigmaBellShape(m_gradientscale)
            End If

            ' The color blend is installed last, after the shape options.
            If m_colorblend > 0 Then
                Dim myBlend As New ColorBlend

                myBlend.Colors = m_blendcolors
                myBlend.Positions = m_blendpos
                mybrush.InterpolationColors = myBlend
            End If


        End If
        Return mybrush

    End Function
    ''' <summary>
    ''' Expects six fields: mode in field 1, wrap in 2, gamma in 3, focus in 4 and scale in 5; field
    ''' 0 is not read. Any other length turns the options off.
    ''' </summary>
    Public Sub LinerBrushOption(para() As String)
        If para.Length = 6 Then
            m_gradientmode = CInt(para(1))
            m_gradientwrap = CInt(para(2))
            m_gradientgamma = CBool(para(3))
            m_gradientfocus = CSng(para(4))
            m_gradientscale = CSng(para(5))
            m_gradientoption = 1
        Else
            m_gradientoption = 0
        End If

    End Sub
    ''' <summary>
    ''' Scales the texture by 25.4/96 times the scale. For example, a scale of 2 gives about 0.529.
    ''' </summary>
    Private Function ImageTexture(img As Image, scale As Single) As System.Drawing.TextureBrush
        Dim re As New System.Drawing.TextureBrush(img)
        Dim w As Single = 25.4F / 96 * scale
        re.ScaleTransform(w, w)
        Return re
    End Function
    ''' <summary>
    ''' Reads the style from field 2 and the fore and back colors from fields 3 and 4. Field 5, the
    ''' scale, is optional, so data without it builds at scale 1.
    ''' </summary>
    Public Function HatchBrush(brushdata As String) As System.Drawing.Brush
        Dim theColor, BackColor As Color
        Dim theScale As Single = 1
        Dim mystyle As HatchStyle
        Dim para() As String
        para = Split(brushdata, ChrW(6))
        mystyle = System.Enum.Parse(GetType(HatchStyle), para(2))
        theColor = taltelixcommon.pfColorData2Color(para(3))
        BackColor = taltelixcommon.pfColorData2Color(para(4))
        If para.Length > 5 Then
            theScale = CSng(para(5))
        End If
        Dim b As Brush = New Drawing2D.HatchBrush(mystyle, theColor, BackColor)
        ' A HatchBrush has no transform, so any scale other than 1 paints the pattern into a
        ' 1000×1000 bitmap. That bitmap is then wrapped in a TextureBrush, which can be scaled.
        If theScale = 1 Then
            Return b
        Else
            Dim mypic As New PictureBox
            mypic.Image = New Bitmap(1000, 1000)
            Dim g As Graphics = Graphics.FromImage(mypic.Image)
            Dim Rec As New Rectangle(0, 0, 1000, 1000)
            g.FillRectangle(b, Rec)
            Dim BS As System.Drawing.Image = mypic.Image
            Dim abc As System.Drawing.TextureBrush = ImageTexture(BS, theScale)
            mypic.Dispose()
            g.Dispose()
            BS.Dispose()
            b.Dispose()
            Return abc
        End If

    End Function

    ''' <summary>
    ''' Returns the last field that starts with "_brush_", or "" when no field does.
    ''' </summary>
    Public Function Para2BrushData(para() As String) As String
        Dim i As Integer
        i = ParaBrushIndex(para)
        If i < 0 Then
            Return ""
        Else
            Return para(i)
        End If

    End Function

    Public Function ParaBrushIndex(para() As String) As Integer
        Dim i As Integer
        ' The loop scans from the end, so the last brush entry wins. For example, {"x",
        ' "_brush_…a", "_brush_…b"} gives index 2.
        For i = para.Length - 1 To 0 Step -1
            If para(i) <> "" Then
                ' An index of 0 means the field starts with the marker. A marker that appears
                ' later in the field does not count.
                If para(i).IndexOf("_brush_") = 0 Then
                    Return i
                End If
            End If

        Next i
        Return -1
    End Function


    ' Convert
    Friend Function BrushData2Brush(BrushData As String) As Drawing.Brush
        Dim theBrush As Drawing.Brush
        theBrush = Nothing
        Dim pro() As String
        pro = Split(BrushData, ChrW(6))
        If pro.Length <= 1 Then
            Return theBrush
        End If

        Select Case pro(1)
            Case "solid", "pensolid"
                theBrush = SolidBrush(BrushData)
            Case "hatch"
                theBrush = HatchBrush(BrushData)
            Case "linear"
                theBrush = LinearBrush(BrushData)
            Case "pathgrd"

                ' Replace removes every occurrence of each prefix, so that PathGradientBrush sees
                ' the header as field 0.
                BrushData = Replace(BrushData, "_brush_" + ChrW(6), "")
                BrushData = Replace(BrushData, "pathgrd" + ChrW(6), "")

                theBrush = PathGradientBrush(BrushData)
            Case "texture"
                theBrush = TextureBrush(BrushData)
            Case "non"
                theBrush = Nothing
        End Select
        Return theBrush
    End Function
    ''' <summary>
    ''' Fields 2 to 6 are file, width, height, dash width and angle. This layout has no wrap field,
    ''' unlike the fill texture layout.
    ''' </summary>
    Friend Function PenTextureBrush(BrushData As String) As System.Drawing.Brush
        Dim pro() As String
        pro = Split(BrushData, ChrW(6))

        Dim imagefile As String
        imagefile = pro(2)
        Dim imagewidth As Single
        imagewidth = CSng(pro(3))
        Dim imageheight As Single
        imageheight = CSng(pro(4))
        Dim dashwidth As Single
        dashwidth = CSng(pro(5))
        Dim imageangle As Single
        imageangle = CSng(pro(6))
        Dim tbit As Bitmap
        tbit = taltelixcommon.TextureBitMap(imagefile, imageheight, dashwidth)
        Dim w As Integer = tbit.Width
        Dim h As Integer = tbit.Height
        Dim texturbr As New System.Drawing.TextureBrush(tbit)
        ' The image width is measured against the dash width. For example, a width of 10 and a
        ' dash of 5 give 25.4·10/96/5 ≈ 0.529.
        Dim scale As Single = 25.4F * imagewidth / 96 / dashwidth
        texturbr.ScaleTransform(scale, scale)
        ' Shifts the tile up by half its pixel height before any rotation offset.
        texturbr.TranslateTransform(0, -h \ 2)
        If imageangle <> 0 Then
            texturbr.TranslateTransform(w \ 2, h \ 2)
            texturbr.RotateTransform(imageangle)
        End If
        tbit.Dispose()
        Return texturbr


    End Function
    ''' <summary>
    ''' Reads the full PathGradientBrushData layout with its prefix still in place: field 2 is the
    ''' header, field 3 the colors and field 4 the points. An empty string returns Nothing.
    ''' </summary>
    Friend Function PathGradientPenBrush(BrushData As String) As System.Drawing.Brush
        If BrushData = "" Then
            Return Nothing
        End If
        Dim spl As String = ChrW(6)
        Dim pro() As String
        pro = Split(BrushData, ChrW(6))
        Dim colors As String
        colors = pro(2)
        Dim cr() As String
        ' The header holds no code-6 separators, so this split gives a single element and cr(0)
        ' equals pro(2).
        cr = Split(colors, spl)
        Dim papara() As String
        papara = Split(cr(0), ChrW(3))
        Dim points As Integer = papara(0)
        Dim pathes As Integer = papara(1)
        Dim ra As Color
        ra = taltelixcommon.pfColorData2Color(papara(2))
        Dim thewrapmode As WrapMode
        thewrapmode = CType(papara(3), WrapMode)

        Dim para2() As Color
        para2 = taltelixcommon.pfColorData2Colors(pro(3))
        Dim para3() As Drawing.PointF
        If pathes > 0 Then
            para3 = taltelixcommon.String2PointF(pro(4), ChrW(3))
        Else
            Return Nothing
        End If

        Dim PathGrd As Drawing2D.PathGradientBrush = New Drawing2D.PathGradientBrush(para3, thewrapmode)
        PathGrd.CenterColor = ra

        ' As in PathGradientBrush, extra surround colors are trimmed to the point count.
        If para3.Length <> para2.Length Then
            Dim Length1 As Integer
            Dim Length2 As Integer
            Length1 = para2.Length
            Length2 = para3.Length
            If Length1 < Length2 Then
            ElseIf Length1 > Length2 Then
                ReDim Preserve para2(Length2 - 1)
            End If
        End If
        PathGrd.SurroundColors = para2
        If m_pathfocus > 0 Then
            PathGrd.FocusScales = m_pathfocusscale
        End If
        If m_pathcenter = 1 Then
            PathGrd.CenterPoint = m_pathcenterpos
        End If

        If m_colorblend > 0 Then
            Dim myBlend As New ColorBlend

            myBlend.Colors = m_blendcolors
            myBlend.Positions = m_blendpos

            PathGrd.InterpolationColors = myBlend
        End If
        Return PathGrd
    End Function

End Class
