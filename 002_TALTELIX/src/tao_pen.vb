' Builds GDI+ Pen objects from delimited text records and holds the default pen settings the owner
' draws with. Records start with "_pen_" and a kind keyword, with fields joined by ChrW(7). The
' *PenData functions write these records, and PenData2Pen reads them back, using the Tao_brush in
' taobrs to build brushes. Property setters and SetLineCap change local fields and also send a
' ChrW(1)-joined command to meparent.psOutDataAdd; OneCmdPen applies commands with the same
' keywords back onto the fields. Pens from PenData2Pen and makeDefaultPen finish in
' PenDashPattern, so their caps, join, offset and dash lengths come from the current fields, not
' from the record.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
''' <summary>Pen Brush SubClass
''' </summary>
Public Class Tao_pen
    ''' <summary>
    ''' Turns brush data strings into brushes for the hatch, path, texture, compound and "_brush_"
    ''' cases, so it has to be set before PenData2Pen meets those kinds.
    ''' </summary>
    Friend taobrs As Tao_brush
    Friend taocolor As ClsColor
    ''' <summary>
    ''' Receives the command strings that the setters build, through psOutDataAdd; a setter that
    ''' sends a command fails while this is Nothing.
    ''' </summary>
    Friend meparent As TalteLix
    ''' <summary>Default _pen_ string data
    ''' </summary>
    Private m_defaultpendata As String = ""
    Private m_pnwid As Single = 0
    Private m_pnclr As System.Drawing.Color = Color.Black
    ''' <summary>
    ''' Field initializers run in declaration order, so this pen takes the black colour and zero
    ''' width set just above. m_blackpen then refers to this same Pen object and keeps it after
    ''' "taopen" or "brushpen" replace m_pn.
    ''' </summary>
    Friend m_pn As Pen = New Pen(m_pnclr, m_pnwid)
    Private m_blackpen As Pen = m_pn

    Private m_dashstyle As Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
    ''' <summary>
    ''' When True, PenDashPatternSet divides dash lengths by a width-based scale before applying
    ''' them. When False, the lengths go to the pen unchanged, and GDI+ treats them as multiples of
    ''' the pen width.
    ''' </summary>
    Private m_dashoption As Boolean = True
    ''' <summary>
    ''' These four lengths (dash, dash-dot dash, dot, gap) feed PenPatternData. PatternDefaultInit
    ''' restores these starting values, and a "pendashpropertyinit" command overwrites them.
    ''' </summary>
    Private m_dashlen As Single = 2.0#
    Private m_dash2len As Single = 15.0#
    Private m_dotlen As Single = 1
    Private m_spacelen As Single = 1
    ''' <summary>
    ''' Arrow sizes are only stored, checked and serialized here (see "arrowsize"); nothing in this
    ''' class draws with them.
    ''' </summary>
    Private m_arrwidth As Single = 2.5
    Private m_arrlen As Single = 2.5

    Private m_dashoff As Single = 0
    ''' <summary>
    ''' Stored and serialized by penDashPropertyInit and GetMiterLimitData.
    ''' </summary>
    Private m_miterlimit As Single = 10
    Private m_dashcap As DashCap = DashCap.Flat

    Private m_startcap As LineCap = LineCap.Flat
    Private m_endcap As LineCap = LineCap.Flat
    Private m_linejoin As LineJoin = LineJoin.Miter

    ''' <summary>
    ''' Custom dash lengths stored as singles separated by ChrW(3). An empty string means there is
    ''' no custom pattern, and PenDashPattern then turns a Custom pen into a solid one.
    ''' </summary>
    Private m_custumpattern As String = ""

    ''' <summary>
    ''' Alignment that GetDefaultPenData writes into its record; only SolidPenData changes it.
    ''' </summary>
    Private m_penalign As PenAlignment = PenAlignment.Center

    Private m_defaultpen As String
    ''' <summary>
    ''' Multiplier applied to each width that PenData2Pen reads; a value of 1 skips the
    ''' multiplication.
    ''' </summary>
    Private m_penscale As Single = 1

    ''' <summary>Default _pen_ Width
    ''' </summary>
    Public Property PenWidth As Single
        Get
            Return m_pnwid
        End Get
        Set(ByVal value As Single)
            ' Negative widths are ignored silently and zero is accepted. Unlike the dash setters,
            ' this setter sends no command.
            If value >= 0 Then m_pnwid = value
        End Set
    End Property
    Public Property PenColor As System.Drawing.Color
        Get
            Return m_pnclr
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_pnclr = value
        End Set
    End Property
    ''' <summary>Default Pen's DashStyle
    ''' </summary>
    Public Property PenDashStyle As Drawing2D.DashStyle
        Get
            Return m_dashstyle
        End Get
        Set(ByVal value As Drawing2D.DashStyle)
            m_dashstyle = value
            ' The enum's integer value is sent, e.g. DashStyle.Dash becomes "1", which OneCmdPen's
            ' "dashstyle" case converts back with CInt.
            Dim cmdtext() As String = {"dashstyle", CInt(value).ToString}
            Dim outtext As String = Join(cmdtext, ChrW(1))
            meparent.psOutDataAdd(outtext)
        End Set
    End Property
    ''' <summary>Whether use Dash Len or Pattern when it's Solid Or Custom
    ''' </summary>
    Public Property PenDashOption As Boolean
        Get
            Return m_dashoption
        End Get
        Set(ByVal value As Boolean)
            m_dashoption = value
            ' Concatenating a Boolean yields "True" or "False", which CBool parses again in the
            ' "dashoption" case.
            meparent.psOutDataAdd("dashoption" & ChrW(1) & value)
        End Set
    End Property
    ''' <summary>Pen's Join Option
    ''' </summary>
    Public Property PenLineJoin As Drawing2D.LineJoin
        Get
            Return m_linejoin
        End Get
        Set(ByVal value As Drawing2D.LineJoin)
            m_linejoin = value
            Dim cmd As String = "taolinejoin" & ChrW(1) & CInt(value)
            meparent.psOutDataAdd(cmd)
        End Set
    End Property
    ''' <summary>Pen's dash style  Dot Len Value
    ''' </summary>
    Public Property DotLength As Single
        Get
            Return m_dotlen
        End Get
        Set(ByVal value As Single)
            m_dotlen = value
            Dim cmdtext() As String = {"dotlen", value.ToString}
            Dim outtext As String = Join(cmdtext, ChrW(1))
            meparent.psOutDataAdd(outtext)
        End Set
    End Property
    ''' <summary>Pen's dash style space len
    ''' </summary>
    Public Property DashSpaceLen As Single
        Get
            Return m_spacelen
        End Get
        Set(ByVal value As Single)
            m_spacelen = value
            Dim cmdtext() As String = {"spacelen", value.ToString}
            Dim outtext As String = Join(cmdtext, ChrW(1))
            meparent.psOutDataAdd(outtext)
        End Set
    End Property
    ''' <summary>Pen's dash style  Dash Len Value
    ''' </summary>
    Public Property DashLength As Single
        Get
            Return m_dashlen
        End Get
        Set(ByVal value As Single)
            m_dashlen = value
            Dim cmdtext() As String = {"dashlen", value.ToString}
            Dim outtext As String = Join(cmdtext, ChrW(1))
            meparent.psOutDataAdd(outtext)
        End Set
    End Property
    ''' <summary>Pen's dash-dot style   Dash Len Value
    ''' </summary>
    Public Property DashDotLength As Single
        Get
            Return m_dash2len
        End Get
        Set(ByVal value As Single)
            m_dash2len = value
            Dim cmdtext() As String = {"dash2len", value.ToString}
            Dim outtext As String = Join(cmdtext, ChrW(1))
            meparent.psOutDataAdd(outtext)
        End Set
    End Property
    ''' <summary>Set or Get pen's custom pattern
    ''' </summary>
    Public Property DashPattern As Single()
        Get
            ' The getter parses the stored text on every read; no array is kept between calls.
            Dim s() As Single = String2Single(m_custumpattern, ChrW(3))
            Return s
        End Get
        Set(ByVal value As Single())
            ' Stores the pattern as text and then forces the dash option on, which sends its own
            ' "dashoption" command first. It then sends "dashpattern" with a literal "True", which
            ' the private PenDashPattern overload reads back into m_dashoption.
            Dim pat As String = Single2String(value, ChrW(3))
            m_custumpattern = pat
            If Me.PenDashOption <> True Then Me.PenDashOption = True
            Dim cmdtext As String = "dashpattern" & ChrW(1) & pat & ChrW(1) & "True"
            meparent.psOutDataAdd(cmdtext)
        End Set
    End Property
    ''' <summary>Set or Get pen's DashCap
    ''' </summary>
    Public Property PenDashCap As Drawing2D.DashCap
        Get
            Return m_dashcap
        End Get
        Set(ByVal value As Drawing2D.DashCap)
            m_dashcap = value
            Dim ocmd As String = "pendashcap" & ChrW(1) & CInt(value).ToString
            meparent.psOutDataAdd(ocmd)
        End Set
    End Property
    ''' <summary>Set or get pen's dash-dot custom pattern offset value
    ''' </summary>
    Public Property DashOff As Single
        Get
            Return m_dashoff
        End Get
        Set(ByVal value As Single)
            m_dashoff = value
            Dim ocmd As String = "pendashoffset" & ChrW(1) & value
            meparent.psOutDataAdd(ocmd)
        End Set
    End Property
    ''' <summary>Set or get pen's arrow width which belong to one pen end or two end
    ''' </summary>
    Public Property ArrowWidth As Single
        Get
            Return m_arrwidth
        End Get
        Set(ByVal value As Single)
            ' Non-positive values are ignored here. SetArrowSize and the "arrowsize" command
            ' assign without this check.
            If value > 0 Then m_arrwidth = value
        End Set
    End Property
    ''' <summary>Set or get pen's arrow len which belong to one pen end or two end
    ''' </summary>
    Public Property ArrowLen As Single
        Get
            Return m_arrlen
        End Get
        Set(ByVal value As Single)
            If value > 0 Then m_arrlen = value
        End Set
    End Property
    ''' <summary>Set or Get pen's output output plot scale factor
    ''' </summary>
    Public Property PenScale As Single
        Get
            Return m_penscale
        End Get
        Set(ByVal value As Single)
            ' Non-positive scales are ignored. No command is sent; OneCmdPen sets the scale from a
            ' "penwidthchange" command.
            If value > 0 Then m_penscale = value
        End Set
    End Property
    ''' <summary>
    ''' Only asks the owner to record "dashpropinit". The reset of caps, join, miter limit and
    ''' offset happens when OneCmdPen handles that command.
    ''' </summary>
    Public Sub DashPropertyInit()
        meparent.psOutDataAdd("dashpropinit")
    End Sub

    Public Function CreatePen(ByVal para() As String) As Pen
        Return PenPara2Pen(para)
    End Function

    ''' <summary>
    ''' Builds the pen from the last parameter that starts with "_pen_".
    ''' </summary>
    Public Function PenPara2Pen(ByVal para() As String) As Pen
        Dim penData As String = ""
        Dim penfld As Pen = Nothing
        Dim ndx As Integer = Para2PenDataIndex(para, penData)
        ' Para2PenDataIndex never writes penData, so it is still empty here, and a negative index
        ' returns Nothing.
        If ndx < 0 Then If penData = "" Then Return penfld
        penfld = Me.PenData2Pen(para(ndx))
        Return penfld
    End Function

    ''' <summary>
    ''' Scans from the end so a later "_pen_" entry wins over an earlier one. IndexOf = 0 means the
    ''' text starts with the tag, and empty entries are skipped. Returns -1 when nothing matches.
    ''' </summary>
    Private Function Para2PenDataIndex(ByVal para() As String, ByRef penData As String) As Integer
        Dim ndx As Integer = para.Length - 1
        For ndx = ndx To 0 Step -1
            If para(ndx) <> "" Then
                If para(ndx).IndexOf("_pen_") = 0 Then Return ndx
            End If
        Next ndx
        ndx = -1
        Return ndx

    End Function

    ''' <summary>
    ''' Same backward scan, for entries that begin with "pattern"; returns -1 when none does.
    ''' </summary>
    Private Function Para2PatternIndex(ByVal para() As String) As Integer
        Dim ndx As Integer = para.Length - 1
        For ndx = ndx To 0 Step -1
            If para(ndx) <> "" Then
                If para(ndx).IndexOf("pattern") = 0 Then Return ndx
            End If
        Next ndx
        ndx = -1
        Return ndx

    End Function

    ''' <summary>
    ''' Field 1 of the record names the kind, and the kind decides where width, dash style and
    ''' alignment sit. Width and dash style start from the defaults, so a kind that sets neither
    ''' keeps them. After the Select, the shared tail applies dash style, scaled width, alignment,
    ''' caps and dash pattern.
    ''' </summary>
    Public Function PenData2Pen(ByVal pendata As String) As Pen
        Dim Align As PenAlignment
        Dim str() As String = Split(pendata, ChrW(7))
        Dim n As Integer = str.Length - 1
        ' The last field, which SolidPenData fills with the serialized dash pattern, is handed to
        ' PenDashPattern.
        Dim pntype As String = str(n)
        ' Starts black with width 0. "penblack" keeps this colour; most other kinds replace the
        ' colour, the brush or the whole pen.
        Dim retpen As New Pen(Color.Black, 0)
        Dim pnwidth As Single = Me.m_pnwid
        Dim DshStyle As DashStyle = m_dashstyle
        Select Case str(1)
            ' penblack and pensolid share one layout: width, dash style, alignment, then colour in
            ' field 5. penblack does not read field 5 and stays black.
            Case "penblack"
                pnwidth = CSng(str(2))
                DshStyle = CInt(str(3))
                Align = CInt(str(4))
            Case "pensolid"
                pnwidth = CSng(str(2))
                DshStyle = CInt(str(3))
                Align = CInt(str(4))
                Dim clr As System.Drawing.Color = pfColorData2Color(str(5))
                retpen.Color = clr
            Case "penlinear"
                pnwidth = CSng(str(2))
                DshStyle = CInt(str(3))
                ' Fields 4 to 7 are the gradient's start and end points and fields 8 and 9 its two
                ' colours, in the order LinearPenData writes them.
                Dim p1 As New PointF(CSng(str(4)), CSng(str(5)))
                Dim p2 As New PointF(CSng(str(6)), CSng(str(7)))
                Dim clr1 As System.Drawing.Color = pfColorData2Color(str(8))
                Dim clr2 As System.Drawing.Color = pfColorData2Color(str(9))
                Dim lgb As New LinearGradientBrush(p1, p2, clr1, clr2)
                retpen.Brush = lgb
                Align = CInt(str(10))
            Case "pentexture"
                pnwidth = CSng(str(2))
                DshStyle = CInt(str(3))
                Align = CInt(str(4))
                Dim imgfile As String = str(5)
                Dim imgBrs As Brush = taobrs.PenTextureBrush(imgfile)
                ' A new pen from the texture brush replaces the black one, and the shared tail
                ' below sets its width and style.
                retpen = New Pen(imgBrs)
            Case "penhatch"
                pnwidth = CSng(str(2))
                DshStyle = CInt(str(3))
                Align = CInt(str(4))
                Dim brsdata As String = str(5)
                retpen.Brush = taobrs.HatchBrush(brsdata)
            Case "penpath"
                ' penpath puts the brush data before the width, so its numeric fields sit one
                ' place later than in the solid layout.
                Dim brsdata As String = str(2)
                pnwidth = CSng(str(3))
                DshStyle = CInt(str(4))
                Align = CInt(str(5))
                retpen.Brush = taobrs.PathGradientPenBrush(brsdata)
            Case "penpath2"
                Dim centerclr As System.Drawing.Color = pfColorData2Color(str(2))
                Dim surroundColorArray() As System.Drawing.Color = {pfColorData2Color(str(3))}
                pnwidth = CSng(str(4))
                DshStyle = CInt(str(5))
                Align = CInt(str(6))
                ' The gradient path is only the two points (0,0) and (width,width), with
                ' WrapMode.Tile and the centre at (0,0). Its size therefore comes from the pen
                ' width read just above.
                Dim ptarry(1) As PointF
                ptarry(0) = New PointF(0, 0)
                ptarry(1) = New PointF(pnwidth, pnwidth)
                Dim gradientBrush As PathGradientBrush = New PathGradientBrush(ptarry, WrapMode.Tile)
                gradientBrush.CenterColor = centerclr
                gradientBrush.SurroundColors = surroundColorArray
                gradientBrush.CenterPoint = ptarry(0)
                retpen.Brush = gradientBrush
            Case "brushpen"
                pnwidth = CSng(str(2))
                Dim brsdata As String = str(3)
                DshStyle = CInt(str(4))
                Align = CInt(str(5))
                ' BrushPen builds a separate pen with this width and alignment; the shared tail
                ' then sets the width again, scaled.
                retpen = BrushPen(brsdata, pnwidth, Align)
            Case "pencompound"
                Dim brsdata As String = str(2)
                Dim brs As Brush = taobrs.BrushData2Brush(brsdata)
                ' Field 3 holds the band widths joined by "'*'". PenCompoundData turns them into
                ' the 0-to-1 positions that CompoundArray takes and returns their sum, which
                ' becomes the pen width. For example, "2'*'1'*'2" gives width 5 and positions {0,
                ' 0.4, 0.6, 1}.
                Dim aryA() As Single = String2Single(str(3), "'*'")
                DshStyle = CInt(str(4))
                pnwidth = PenCompoundData(aryA)
                ' The starting black pen is disposed before it is replaced by the brush pen.
                retpen.Dispose()
                retpen = New Pen(brs, pnwidth)
                brs.Dispose()
                retpen.CompoundArray = aryA
            Case "pencustomtexture"
            ' "nonpen" records skip the tail entirely, so callers receive no pen.
            Case "nonpen"
                Return Nothing
        End Select
        retpen.DashStyle = DshStyle
        ' For example, width 0.5 with scale 2 becomes 1. Scaling happens after parsing, so the
        ' record itself keeps the unscaled value.
        If Not m_penscale = 1 Then pnwidth *= m_penscale
        retpen.Width = pnwidth
        ' Compound pens skip this and keep the alignment their constructor gave them; their record
        ' carries no alignment field.
        If str(1) <> "pencompound" Then retpen.Alignment = Align
        PenDashPattern(retpen, pntype)
        Return retpen
    End Function
    ''' <summary>
    ''' Caps, dash cap and line join are set on every pen passed in, solid ones included; the dash
    ''' work below runs only for non-solid styles. A Custom style with no stored pattern is turned
    ''' into Solid.
    ''' </summary>
    Public Sub PenDashPattern(ByRef pn As Pen, Optional ByVal pattern As String = "")
        Me.PenCapSet(pn)
        If pn.DashStyle = Drawing2D.DashStyle.Solid Then Exit Sub
        pn.DashOffset = Me.m_dashoff
        Dim pat() As Single
        If pn.DashStyle = Drawing2D.DashStyle.Custom Then
            If Me.m_custumpattern = "" Then
                pn.DashStyle = Drawing2D.DashStyle.Solid
                Exit Sub
            End If
            pat = String2Single(m_custumpattern, ChrW(3))
        Else
            pat = Me.PenPatternData(pn.DashStyle)
        End If
        ' With the option off, the lengths go in unchanged as multiples of the width. With it on,
        ' PenDashPatternSet rescales them first.
        If Me.m_dashoption = False Then
            pn.DashPattern = pat
        Else
            Me.PenDashPatternSet(pat, pn)
        End If
    End Sub

    ''' <summary>
    ''' Builds the dash/gap array for a built-in style from the stored lengths. With the defaults,
    ''' Dash gives {2,1}, Dot {1,1}, DashDot {15,1,1,1} and DashDotDot {15,1,1,1,1,1}. Solid, and
    ''' Custom with no stored pattern, give an empty array.
    ''' </summary>
    Public Function PenPatternData(ByVal linestyle As Drawing2D.DashStyle) As Single()
        Dim pat(-1) As Single
        Select Case linestyle
            Case DashStyle.Dash
                ReDim pat(1)
                pat(0) = Me.m_dashlen
                pat(1) = m_spacelen
            Case DashStyle.Dot
                ReDim pat(1)
                pat(0) = Me.m_dotlen
                pat(1) = m_spacelen
            Case DashStyle.DashDot
                ReDim pat(3)
                pat(0) = Me.m_dash2len
                pat(1) = m_spacelen
                pat(2) = Me.DotLength
                pat(3) = m_spacelen
            Case DashStyle.DashDotDot
                ReDim pat(5)
                pat(0) = Me.m_dash2len
                pat(1) = m_spacelen
                pat(2) = Me.DotLength
                pat(3) = m_spacelen
                pat(4) = Me.DotLength
                pat(5) = m_spacelen
            Case DashStyle.Custom
                If Me.m_custumpattern <> "" Then pat = String2Single(m_custumpattern, ChrW(3))
        End Select
        Return pat
    End Function

    ''' <summary>
    ''' Serializes the pattern for SolidPenData records: empty for Solid, the stored custom text for
    ''' Custom, and otherwise PenPatternData joined by ChrW(3).
    ''' </summary>
    Private Function PatternData(ByVal linestyle As Drawing2D.DashStyle) As String
        Dim str As String = ""
        Select Case linestyle
            Case DashStyle.Solid

            Case DashStyle.Custom
                str = Me.m_custumpattern
            Case Else
                Dim pat() As Single = PenPatternData(linestyle)
                str = Single2String(pat, ChrW(3))
        End Select
        Return str
    End Function

    Private Sub PenCapSet(ByRef pn As Pen)
        pn.StartCap = m_startcap
        pn.EndCap = m_endcap
        pn.DashCap = Me.m_dashcap
        pn.LineJoin = m_linejoin
    End Sub
    ''' <summary>
    ''' GDI+ multiplies DashPattern entries by the pen width, so dividing by the width makes the
    ''' drawn dash equal the stored length for pens wider than 0.26458332. Thinner pens divide by a
    ''' fixed fraction of that number instead. For example, width 2 with {2,1} gives {1,0.5}; width
    ''' 0.1 divides by about 0.1455; width 0.25 divides by about 0.1998.
    ''' </summary>
    Private Sub PenDashPatternSet(ByVal pat As Single(), ByRef pn As Pen)
        ' An empty array leaves the pen's built-in pattern for its style in place.
        If pat.Length = 0 Then Exit Sub
        If pn.DashStyle = Drawing2D.DashStyle.Solid Then Exit Sub
        Dim n As Integer = pat.Length - 1
        Dim daspat(n) As Single
        Dim dscale As Single = 0.26458332F
        Dim pnwid As Single = pn.Width
        If pnwid > dscale Then
            dscale = pnwid
        Else
            If pnwid < 0.2 Then
                dscale = CSng(dscale * 0.55)
            Else
                dscale = CSng(dscale * 0.755)
            End If

        End If
        For i As Integer = 0 To n
            daspat(i) = pat(i) / dscale
        Next
        pn.DashPattern = daspat

    End Sub

    ''' <summary>
    ''' Makes a pen from either "_brush_" brush data or a nested "_pen_" record of a brush-capable
    ''' kind. The width and alignment passed in overwrite whatever the nested record set. Empty data
    ''' gives Nothing.
    ''' </summary>
    Private Function BrushPen(ByVal BrushData As String, ByVal Width As Single, ByVal Align As PenAlignment) As Pen
        If BrushData = "" Then Return Nothing
        Dim bpen As Pen
        If BrushData.IndexOf("_brush_") = 0 Then
            Dim brs As Brush = taobrs.BrushData2Brush(BrushData)
            bpen = New Pen(brs)
            brs.Dispose()
        Else
            Dim penstr As String = GetPenBrush(BrushData)
            bpen = PenData2Pen(penstr)
        End If
        bpen.Alignment = Align
        bpen.Width = Width
        Return bpen
    End Function

    ''' <summary>
    ''' Passes the record through unchanged only for the seven kinds listed. Any other kind,
    ''' including "brushpen" and "pencompound", yields an empty string.
    ''' </summary>
    Private Function GetPenBrush(ByVal BrushData As String) As String
        Dim sarr() As String = Split(BrushData, ChrW(7))
        Dim retdata As String = ""
        Select Case sarr(1)
            Case "penblack"
                retdata = BrushData
            Case "penhatch"
                retdata = BrushData
            Case "penlinear"
                retdata = BrushData
            Case "penpath2"
                retdata = BrushData
            Case "penpath"
                retdata = BrushData
            Case "pensolid"
                retdata = BrushData
            Case "pentexture"
                retdata = BrushData
        End Select
        Return retdata
    End Function
    ''' <summary>
    ''' Applies one command received back from the owner; para(1) onward hold the arguments in the
    ''' order the sender joined them with ChrW(1). Unknown commands are ignored. Most cases only
    ''' change fields, so their effect shows in the next pen built.
    ''' </summary>
    Friend Sub OneCmdPen(ByVal cmd As String, ByVal para() As String)
        Select Case cmd
            Case "pencolor"
                PenColorSet(para)

            Case "penwidth"
                m_pnwid = CSng(para(1))

            Case "dashstyle"
                ' "dashstyle" and "taolinestyle" both set the default dash style.
                m_dashstyle = CInt(para(1))
            Case "penwidthchange"
                m_penscale = CSng(para(1))
            Case "taolinestyle"
                m_dashstyle = CInt(para(1))
            Case "dashpattern"
                PenDashPattern(para)
            Case "pendashpropertyinit"
                ' Ten arguments in the order penDashPropertyInit writes them. para(10) equal to 1
                ' turns the dash option on; any other value turns it off.
                m_dashlen = CSng(para(1))
                m_dash2len = CSng(para(2))
                m_dotlen = CSng(para(3))
                m_spacelen = CSng(para(4))
                m_startcap = CInt(para(5))
                m_endcap = CInt(para(6))
                m_dashcap = CInt(para(7))
                m_dashoff = CSng(para(8))
                m_miterlimit = CSng(para(9))
                Dim ndx As Integer = CInt(para(10))
                m_dashoption = If(ndx = 1, True, False)
            Case "dashpropinit"
                ' Resets caps, join, miter limit and offset but leaves the dash lengths and the
                ' dash option as they are; PatternDefaultInit resets the lengths.
                m_startcap = LineCap.Flat
                m_endcap = LineCap.Flat
                m_dashcap = DashCap.Flat
                m_linejoin = Drawing2D.LineJoin.Miter
                m_miterlimit = 10
                m_dashoff = 0.0#
            Case "dashlen"
                m_dashlen = CSng(para(1))
            Case "dash2len"
                m_dash2len = CSng(para(1))
            Case "dotlen"
                m_dotlen = CSng(para(1))
            Case "spacelen"
                m_spacelen = CSng(para(1))
            Case "peninit"
                ' "peninit" edits the existing m_pn in place, while "taopen" below replaces it
                ' with a new Pen. In both, a dash style above 0 (anything but Solid) also applies
                ' caps and the dash pattern.
                m_pnwid = CSng(para(1))
                m_pnclr = System.Drawing.Color.FromArgb(CInt(para(2)), CInt(para(3)), CInt(para(4)), CInt(para(5)))
                m_dashstyle = CInt(para(6))
                m_pn.Color = m_pnclr
                m_pn.Width = m_pnwid
                m_pn.DashStyle = Me.m_dashstyle
                If CInt(Me.m_dashstyle) > 0 Then PenDashPattern(m_pn, "")
            Case "taopen"
                m_pnclr = pfColorData2Color(para(1))
                m_pnwid = CSng(para(2))
                m_dashstyle = CInt(para(3))
                m_pn = New Pen(m_pnclr, m_pnwid)
                m_pn.DashStyle = Me.m_dashstyle
                ' Alignment is optional and is applied only when a fifth element is present.
                If para.Length > 4 Then m_pn.Alignment = CInt(para(4))
                If CInt(m_dashstyle) > 0 Then PenDashPattern(m_pn, "")
            Case "newpen"
                ' "newpen" updates only the default width and colour and resets the style to
                ' Solid; m_pn itself is not rebuilt.
                m_pnwid = CSng(para(1))
                m_pnclr = System.Drawing.Color.FromArgb(CInt(para(2)), CInt(para(3)), CInt(para(4)), CInt(para(5)))
                m_dashstyle = DashStyle.Solid
                If CInt(m_dashstyle) > 0 Then PenDashPattern(m_pn, "")

            Case "linecap"
                m_startcap = CInt(para(1))
                m_endcap = CInt(para(2))
            Case "taolinejoin"
                m_linejoin = CInt(para(1))
            Case "pencompound"
                ' Same compound conversion as in PenData2Pen: m_pn's width becomes the sum of the
                ' band widths.
                Dim aryW() As Single = String2Single(para(1), "'*'")
                m_pn.Width = PenCompoundData(aryW)
                m_pn.CompoundArray = aryW
            Case "pendashcap"
                m_dashcap = CInt(para(1))
            Case "pendashoffset"
                m_dashoff = CSng(para(1))
            Case "penmiterlimit"
                m_miterlimit = CSng(para(1))
            ' "arroww" sets the length and "arrowh" the width, matching SetArrowSize's parameters.
            Case "arroww"
                m_arrlen = CSng(para(1))
            Case "arrowh"
                m_arrwidth = CSng(para(1))
            Case "arrowsize"
                m_arrlen = CSng(para(1))
                m_arrwidth = CSng(para(2))
            Case "brushpen"
                ' The arguments sit at indices 2 to 5, in the same order as fields 2 to 5 of a
                ' BrushPenData record.
                Dim bspenWid As Single = CSng(para(2))
                Dim bspenbrsdata As String = para(3)
                Dim bspendashstyle As Integer = CInt(para(4))
                Dim bspenalign As PenAlignment = CInt(para(5))
                ' BrushPen returns Nothing for empty brush data, so the following lines need
                ' non-empty data.
                m_pn = BrushPen(bspenbrsdata, bspenWid, bspenalign)
                m_pn.DashStyle = bspendashstyle
                PenDashPattern(m_pn)
            Case "dashoption"
                m_dashoption = CBool(para(1))
        End Select


    End Sub

    ''' <summary>
    ''' The argument count picks the format: one value is colour data for pfColorData2Color, three
    ''' are opaque R,G,B and four are A,R,G,B. Any other count leaves the colour unchanged.
    ''' </summary>
    Private Sub PenColorSet(ByVal para() As String)
        If para.Length = 2 Then
            m_pnclr = pfColorData2Color(para(1))
        Else
            If para.Length = 4 Then
                m_pnclr = System.Drawing.Color.FromArgb(CInt(para(1)), CInt(para(2)), CInt(para(3)))
            Else
                If para.Length = 5 Then
                    m_pnclr = System.Drawing.Color.FromArgb(CInt(para(1)), CInt(para(2)), CInt(para(3)), CInt(para(4)))
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Overload used by "dashpattern": para(1) is the ChrW(3)-separated pattern and para(2) the
    ''' dash option text that CBool reads.
    ''' </summary>
    Private Sub PenDashPattern(ByVal para() As String)
        Dim pat As String = para(1)
        Dim tp As Boolean = CBool(para(2))
        Me.m_dashoption = tp
        m_custumpattern = pat
    End Sub

    ''' <summary>
    ''' Turns band widths into CompoundArray positions by taking the running sum divided by the
    ''' total, with 0 in front. It returns the total. For {2,1,2} the total is 5, and the positions
    ''' are 0, 2/5, 3/5 and 5/5, i.e. {0, 0.4, 0.6, 1}.
    ''' </summary>
    Private Function PenCompoundData(ByRef pt() As Single) As Single
        Dim koda As Single = 0
        Dim total As Single = 0
        Dim i As Integer
        Dim n As Integer = pt.Length()
        If n Mod 2 = 0 Then
            ' An even count gets a trailing zero-width entry, e.g. {1,1} becomes {1,1,0} and
            ' yields {0, 0.5, 1, 1}. The output therefore always has an even number of positions.
            ReDim Preserve pt(n)
            pt(n) = 0
            n += 1
        End If
        For i = 0 To n - 1
            total += pt(i)
        Next
        Dim ary(n) As Single
        For i = 0 To n - 1
            koda += pt(i)
            ary(i + 1) = koda / total
        Next
        ' The last position is forced to exactly 1, so rounding in the running sum cannot leave it
        ' short of the edge.
        ary(n) = 1
        ' pt is ByRef, so the caller's array is replaced by the positions.
        pt = ary
        Return total
    End Function

    Friend Sub PenInit(ByVal Clear As Integer)
        If Clear <> 0 Then

        End If

    End Sub
    ''' <summary>
    ''' Serializes the dash settings as "pendashpropertyinit", in exactly the order OneCmdPen's
    ''' matching case reads them; the dash option travels as "1" or "0". Line join is not included;
    ''' GetLineJoinData covers it.
    ''' </summary>
    Public Function penDashPropertyInit() As String
        Dim str As String
        If Not Me.m_dashoption Then
            str = "0"
        Else
            str = "1"
        End If
        Dim cmdtext() As String = {"pendashpropertyinit", Me.m_dashlen.ToString, m_dash2len.ToString, Me.m_dotlen.ToString, m_spacelen.ToString, CInt(Me.m_startcap).ToString, CInt(Me.m_endcap).ToString,
                                   CInt(Me.m_dashcap).ToString, Me.m_dashoff.ToString, m_miterlimit.ToString, str}
        Dim outtext As String = Join(cmdtext, ChrW(1))
        Return outtext
    End Function

    ''' <summary>
    ''' Restores the four dash lengths locally, without sending a command.
    ''' </summary>
    Public Sub PatternDefaultInit()
        m_dashlen = 2
        m_dash2len = 15
        m_dotlen = 1
        m_spacelen = 1
    End Sub

    ''' <summary>
    ''' Writes the current defaults in the solid layout (kind, width, style, alignment, colour) but
    ''' without the pattern field that SolidPenData adds. The kind is "penblack" only when the
    ''' colour equals Color.Black. Color equality also compares the known-colour identity, so a
    ''' black built with FromArgb gets "pensolid".
    ''' </summary>
    Public Function GetDefaultPenData() As String
        Dim clrdata As String = ColorToString(m_pnclr, "1")
        Dim warning As String = If(m_pnclr = Color.Black, "penblack", "pensolid")
        Dim cmdtext() As String = {"_pen_", warning, m_pnwid.ToString, CInt(m_dashstyle).ToString, CInt(m_penalign).ToString,
                                   clrdata}
        m_defaultpendata = Join(cmdtext, ChrW(7))
        Return m_defaultpendata
    End Function

    ''' <summary>
    ''' Updates the three defaults only; no command is sent and m_pn is not rebuilt.
    ''' </summary>
    Public Sub SetDefaultPen(ByVal pencolor As Color, ByVal width As Single, ByVal linestyle As DashStyle)
        m_pnclr = pencolor
        m_pnwid = width
        m_dashstyle = linestyle
    End Sub
    ''' <summary>
    ''' Each call returns a new Pen built from the defaults and passed through PenDashPattern, so
    ''' the caller is responsible for disposing it.
    ''' </summary>
    Friend Function makeDefaultPen() As Pen
        Dim pn As Pen = New Pen(m_pnclr, m_pnwid)
        pn.DashStyle = m_dashstyle
        Me.PenDashPattern(pn)
        Return pn
    End Function
    ''' <summary>
    ''' Delegates to SolidPenData with black, which also makes black the default colour.
    ''' </summary>
    Public Function BlackPenData(Optional ByVal width As Single = 0.1F, Optional ByVal linestyle As DashStyle = DashStyle.Solid, Optional ByVal align As PenAlignment = PenAlignment.Center) As String
        Dim str As String = SolidPenData(Color.Black, width, linestyle, align)
        Return str
    End Function

    ''' <summary>
    ''' Besides returning the record, this overwrites the default style, alignment, colour and
    ''' width, so building a record changes later default pens. The pattern field is taken from the
    ''' dash lengths current at call time.
    ''' </summary>
    Public Function SolidPenData(ByVal PenColor As Color, Optional ByVal width As Single = 0.1F, Optional ByVal linestyle As DashStyle = DashStyle.Solid,
               Optional ByVal align As PenAlignment = PenAlignment.Center) As String
        Dim clrdata As String = ColorToString(PenColor, "1")
        Dim warningStr As String = If(PenColor = Color.Black, "penblack", "pensolid")
        Dim pattern As String = PatternData(linestyle)
        Dim cmdtext() As String = {"_pen_", warningStr, width.ToString, CInt(linestyle).ToString, CInt(align).ToString,
                                   clrdata, pattern}
        Dim pendata As String = Join(cmdtext, ChrW(7))
        Me.m_dashstyle = linestyle
        Me.m_penalign = align
        Me.m_pnclr = PenColor
        Me.m_pnwid = width

        Return pendata
    End Function
    ''' <summary>
    ''' Re-serializes the current defaults with centre alignment. Reading PenDashStyle sends no
    ''' command; only its setter does.
    ''' </summary>
    Public Function SolidPenData() As String
        Dim clr As Color = Me.PenColor
        Dim wid As Single = Me.PenWidth
        Dim lnstyle As Drawing2D.DashStyle = Me.PenDashStyle
        Dim pndata As String = SolidPenData(clr, wid, lnstyle, PenAlignment.Center)
        Return pndata
    End Function

    ''' <summary>
    ''' Replaces the dash-style field of a "_pen_" record, at the index each kind uses in
    ''' PenData2Pen. Setting PenDashStyle sends a "dashstyle" command and changes the default even
    ''' when the record comes back unchanged. Unlisted kinds, such as "pencustomtexture", keep ndx =
    ''' 1 and are returned as they came.
    ''' </summary>
    Public Function PenStyleChange(ByVal pendata As String, ByVal style As DashStyle) As String
        Dim retpendata As String = pendata
        Dim str() As String = Split(retpendata, ChrW(7))
        If str(0) <> "_pen_" Then Return retpendata
        Me.PenDashStyle = style
        Dim ndx As Integer = 1
        Select Case str(1)
            Case "penhatch"
                ndx = 3
            Case "pensolid"
                ndx = 3
            Case "penblack"
                ndx = 3
            Case "penlinear"
                ndx = 3
            Case "penpath"
                ndx = 4
            Case "pencompound"
                ndx = 4
            Case "brushpen"
                ndx = 4
            Case "penpath2"
                ndx = 5
            Case "pentexture"
                ndx = 3
        End Select
        If ndx > 1 Then
            str(ndx) = CInt(style).ToString
            retpendata = Join(str, ChrW(7))
        End If
        Return retpendata
    End Function


    ''' <summary>
    ''' Replaces the width field in the same way. "pencompound" and "pencustomtexture" are not
    ''' listed, so their records come back unchanged while the default width still changes.
    ''' </summary>
    Public Function PenWidthChange(ByVal pendata As String, ByVal width As Single) As String
        Dim retpendata As String = pendata
        Dim str() As String = Split(retpendata, ChrW(7))
        If str(0) <> "_pen_" Then Return retpendata
        Me.m_pnwid = width
        Me.PenWidth = width
        Dim ndx As Integer = 1
        Select Case str(1)
            Case "penhatch"
                ndx = 2
            Case "pensolid"
                ndx = 2
            Case "penblack"
                ndx = 2
            Case "penlinear"
                ndx = 2
            Case "penpath"
                ndx = 3
            Case "brushpen"
                ndx = 2
            Case "penpath2"
                ndx = 4
            Case "pentexture"
                ndx = 2
        End Select

        If ndx > 1 Then
            str(ndx) = width.ToString
            retpendata = Join(str, ChrW(7))
        End If
        Return retpendata
    End Function

    Public Function PenColorChange(ByVal pendata As String, ByVal clr As System.Drawing.Color) As String
        Me.PenColor = clr
        Dim warningStr As String = If(clr = Color.Black, "penblack", "pensolid")
        Dim str() As String = Split(pendata, ChrW(7))
        ' Only records holding a colour keyed "colordata1" in the solid layout's field 5 (or a
        ' linear gradient's first colour) are edited; field 5 records are then set to a solid kind.
        ' PenColor is updated even when the record comes back unchanged.
        Dim clrKey As String = "''colordata1''"
        Dim clrdata As String = ColorToString(clr, "1")
        Dim ndx As Integer = ColorDataIndex(str, clrKey)
        If ndx = 5 OrElse (ndx >= 0 AndAlso str(1) = "penlinear") Then
            If ndx = 5 Then str(1) = warningStr
            str(ndx) = clrdata
            Return Join(str, ChrW(7))
        End If
        Return pendata
    End Function

    ''' <summary>
    ''' Returns the first field that contains the key anywhere in its text, or -1. For example, a
    ''' LinearPenData record finds "''colordata1''" at field 8, while penpath2 records use an empty
    ''' number in their keys and do not match.
    ''' </summary>
    Private Function ColorDataIndex(ByVal m() As String, ByVal clrkey As String) As Integer
        Dim n As Integer = m.Length - 1
        For i As Integer = 0 To n
            If m(i).IndexOf(clrkey) >= 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Produces the key followed by A, R, G and B joined with "'*'". For example, opaque red with
    ''' No "1" gives ''colordata1'''*'255'*'255'*'0'*'0.
    ''' </summary>
    Public Function ColorToString(ByVal clr As System.Drawing.Color, ByVal No As String) As String
        Dim clrKey As String = "''colordata" & No & "''"
        Dim clrdata() As String = {clrKey, clr.A.ToString, clr.R.ToString, clr.G.ToString, clr.B.ToString}
        Return Join(clrdata, "'*'")
    End Function
    ''' <summary>
    ''' Field order matches the "penlinear" case: width, style, the four coordinates, colour 1,
    ''' colour 2, and alignment last.
    ''' </summary>
    Public Function LinearPenData(ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal Color1 As Color, ByVal Color2 As Color, ByVal Width As Single, Optional ByVal linestyle As DashStyle = DashStyle.Solid,
                             Optional ByVal align As PenAlignment = PenAlignment.Center) As String
        Dim clrdata1 As String = ColorToString(Color1, "1")
        Dim clrdata2 As String = ColorToString(Color2, "2")
        Dim cmdtext() As String = {"_pen_", "penlinear", Width.ToString, CInt(linestyle).ToString, Point1.X.ToString, Point1.Y.ToString, Point2.X.ToString,
                                   Point2.Y.ToString, clrdata1, clrdata2, CInt(align).ToString}
        Return Join(cmdtext, ChrW(7))
    End Function
    ''' <summary>
    ''' The brush data from taobrs goes in field 2, ahead of the width, as the "penpath" case
    ''' expects.
    ''' </summary>
    Public Function PathGradientPenData(ByVal centerColor As Color, ByVal colors() As Color, ByVal apt() As PointF, ByVal width As Single, Optional ByVal linestyle As DashStyle = DashStyle.Solid,
                             Optional ByVal align As PenAlignment = PenAlignment.Center, Optional ByVal wrap As WrapMode = WrapMode.Tile) As String
        Dim brushdata As String = taobrs.PathGradientBrushData(centerColor, colors, apt, wrap)
        Dim cmdtext() As String = {"_pen_", "penpath", brushdata, width.ToString, CInt(linestyle).ToString, CInt(align).ToString}
        Return Join(cmdtext, ChrW(7))
    End Function
    ''' <summary>
    ''' Both colours use an empty key number, so PenColorChange does not find them.
    ''' </summary>
    Public Function Path2ColorGraientPenData(ByVal centerColor As Color, ByVal surroundColor As Color, ByVal width As Single, Optional ByVal linestyle As DashStyle = DashStyle.Solid,
                             Optional ByVal align As PenAlignment = PenAlignment.Center) As String
        Dim ccdata As String = ColorToString(centerColor, "")
        Dim scdata As String = ColorToString(surroundColor, "")
        Dim cmdtext() As String = {"_pen_", "penpath2", ccdata, scdata, width.ToString, CInt(linestyle).ToString, CInt(align).ToString}
        Return Join(cmdtext, ChrW(7))
    End Function

    ''' <summary>
    ''' Produces a brush record, not a "_pen_" record: it starts with "_brush_" and uses ChrW(6) as
    ''' separator. It is empty when the file does not exist. The "_brush_" prefix is what BrushPen
    ''' checks when this text is used as brush data.
    ''' </summary>
    Public Function TexturePenData(imageFile As String, ByVal penwidth As Single, Optional ByVal orgwidth As Single = 0, Optional ByVal orgheight As Single = 0, Optional ByVal angle As Single = 0) As String
        If IO.File.Exists(imageFile) Then
            Dim cmdtext() As String = {"_brush_", "texture", imageFile, penwidth.ToString, orgwidth.ToString, orgheight.ToString, angle.ToString}
            Dim pendata As String = Join(cmdtext, ChrW(6))
            Return pendata
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The hatch brush data is the last field (5), after width, style and alignment.
    ''' </summary>
    Public Function HatchPenData(ByVal hs As Drawing2D.HatchStyle, ByVal ForeColor As Color, ByVal BackColor As Color, ByVal Width As Single, Optional ByVal linestyle As DashStyle = DashStyle.Solid,
                             Optional ByVal align As PenAlignment = PenAlignment.Center) As String
        Dim brushdata As String = taobrs.HatchBrushData(hs, ForeColor, BackColor, 1.0F)
        Dim cmdtext() As String = {"_pen_", "penhatch", Width.ToString, CInt(linestyle).ToString, CInt(align).ToString, brushdata}
        Return Join(cmdtext, ChrW(7))
    End Function
    Public Function CustomTexturePenData(ByVal custumtexure As String, ByVal width As Single, Optional ByVal linestyle As DashStyle = DashStyle.Solid, Optional ByVal angle As Single = 0,
                             Optional ByVal align As PenAlignment = PenAlignment.Center) As String
        Dim cmdtext() As String = {"_pen_", "pencustomtexture", custumtexure, width.ToString, CInt(linestyle).ToString, angle.ToString, CInt(align).ToString}
        Return Join(cmdtext, ChrW(7))
    End Function

    ''' <summary>
    ''' Width comes before the brush data here, matching the "brushpen" cases in PenData2Pen and
    ''' OneCmdPen.
    ''' </summary>
    Public Function BrushPenData(ByVal width As Single, ByVal align As PenAlignment, ByVal brsdata As String, Optional ByVal linestyle As DashStyle = DashStyle.Solid) As String
        Dim cmdtext() As String = {"_pen_", "brushpen", width.ToString, brsdata, CInt(linestyle).ToString, CInt(align).ToString}
        Dim outstr As String = Join(cmdtext, ChrW(7))
        Return outstr
    End Function
    ''' <summary>
    ''' The band widths are joined with "'*'", the separator PenData2Pen splits on before
    ''' PenCompoundData converts them. No alignment field is written.
    ''' </summary>
    Public Function CompoundPenData(ByVal WidthPit() As Single, ByVal brsdata As String, Optional ByVal Linestyle As DashStyle = DashStyle.Solid) As String

        Dim pitdata As String = pfData2String(WidthPit, "'*'")
        Dim cmdtext() As String = {"_pen_", "pencompound", brsdata, pitdata, CInt(Linestyle).ToString}
        Dim outstr As String = Join(cmdtext, ChrW(7))
        Return outstr
    End Function
    ''' <summary>
    ''' Assigns without the positive check that the ArrowWidth and ArrowLen properties apply, and
    ''' sends no command.
    ''' </summary>
    Friend Sub SetArrowSize(ByVal arroww As Single, ByVal arrowh As Single)
        m_arrlen = arroww
        m_arrwidth = arrowh
    End Sub
    ''' <summary>
    ''' Serializes both sizes in the order the "arrowsize" case reads them: length first, then
    ''' width.
    ''' </summary>
    Friend Function GetArrowSizeData() As String
        Dim cmd() As String = {"arrowsize", m_arrlen.ToString, m_arrwidth.ToString}
        Dim outstr As String = Join(cmd, ChrW(1))
        Return outstr
    End Function
    ''' <summary>
    ''' Unlike SetLineJoin and SetMiterLimit, this also sends a "linecap" command carrying both caps
    ''' as integers.
    ''' </summary>
    Public Sub SetLineCap(startcap As LineCap, endcap As LineCap)
        m_startcap = startcap
        m_endcap = endcap
        Dim cmd As String = "linecap" & ChrW(1) & CInt(startcap) & ChrW(1) & CInt(endcap)
        meparent.psOutDataAdd(cmd)
    End Sub

    ''' <summary>
    ''' Local-only setter; the PenDashOption property is the one that also sends "dashoption".
    ''' </summary>
    Friend Sub SetDashOption(value As Boolean)
        m_dashoption = value
    End Sub

    ''' <summary>
    ''' Builds "linecap" in the same format SetLineCap sends, so OneCmdPen can replay it.
    ''' </summary>
    Friend Function GetLineCapData() As String
        Dim cmd() As String = {"linecap", CInt(m_startcap).ToString, CInt(m_endcap).ToString}
        Dim outstr As String = Join(cmd, ChrW(1))
        Return outstr
    End Function
    ''' <summary>
    ''' Local-only setter; the PenLineJoin property is the one that also sends "taolinejoin".
    ''' </summary>
    Friend Sub SetLineJoin(value As Drawing2D.LineJoin)
        m_linejoin = value
    End Sub
    Friend Function GetLineJoinData() As String
        Dim retstr As String = "taolinejoin" & ChrW(1) & CInt(m_linejoin)
        Return retstr
    End Function

    Friend Sub SetMiterLimit(value As Single)
        m_miterlimit = value
    End Sub
    ''' <summary>
    ''' Builds the "penmiterlimit" command, which OneCmdPen reads back with CSng.
    ''' </summary>
    Friend Function GetMiterLimitData() As String
        Dim retstr As String = "penmiterlimit" & ChrW(1) & m_miterlimit.ToString
        Return retstr
    End Function


End Class
