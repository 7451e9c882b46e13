Imports System.Drawing.Printing

''' <summary>
''' The library's centre. A caller records drawing commands page by page; TalteLix prints them on
''' the style's printer and paper, with its margins, fonts, pens, header/footer and page sheets.
''' </summary>
Public Class TalteLix
    Public Enum taoPaperOrient
        ePortrait = 0       ' 縦
        eLandscape = 1      ' 横
    End Enum

    Private ReadOnly mc_talteLixer As New TalteLixer
    Private ReadOnly m_file As New taoFile
    Private ReadOnly m_out As New TaoOut
    Private ReadOnly m_color As New ClsColor
    Private ReadOnly m_font As New ClsFont
    Private ReadOnly m_brush As New Tao_brush
    Private ReadOnly m_pen As Tao_pen
    Private m_drawpen As Tao_pen                ' 再生用ペン (印刷の都度作る)
    Private m_topsheet() As String = {}         ' 印刷中のトップシート・エンドシートのレコード
    Private m_endsheet() As String = {}

    Friend m_custompaper() As PaperSize = {}
    Friend m_styleread As Integer = 0
    Private m_paper As PaperSize                ' 出力用紙
    Private m_empaper As PaperSize              ' EM用紙

    '*** 記録データ(ページ毎のレコード)
    Private ReadOnly m_pages As New List(Of List(Of String))
    Private m_printpage As Integer
    Private m_blockhash As New Hashtable

    Public Sub New()
        m_brush.taocolor = m_color
        m_pen = NewTaoPen()
        m_pages.Add(New List(Of String))
        tao_PrinterName = tao_DefaultPrinter
        tao_EMPrinterName = tao_PrinterName
        mc_talteLixer.GetPrinterDefaultPaper(tao_PrinterName, m_paper)
        If m_paper Is Nothing Then m_paper = New PaperSize("A4", 827, 1169)
        m_empaper = m_paper
        g_paper = m_paper
    End Sub

#Region "プリンタと用紙"
    Public ReadOnly Property tao_DefaultPrinter As String
        Get
            Return mc_talteLixer.DefaultPrinterName()
        End Get
    End Property

    ''' <summary>
    ''' Fills the combo with the installed printers and selects PrinterName, else the default
    ''' printer; the selection fires the combo's SelectedIndexChanged. Returns the printer count.
    ''' </summary>
    Public Function talteLixerSet(ByVal cmb As ComboBox, ByVal PrinterName As String) As Integer
        Dim list() As String = {}
        Dim n As Integer = mc_talteLixer.GetInstalledPrinters(list)
        cmb.Items.Clear()
        cmb.Items.AddRange(list)
        Dim ndx As Integer = -1
        For i As Integer = 0 To list.Length - 1
            If String.Compare(list(i), PrinterName, True) = 0 Then
                ndx = i
                Exit For
            End If
        Next
        If ndx < 0 Then ndx = Array.IndexOf(list, tao_DefaultPrinter)
        If ndx < 0 AndAlso n > 0 Then ndx = 0
        cmb.SelectedIndex = ndx
        Return n
    End Function

    ''' <summary>
    ''' True when the printer can be used. Windows answers through WMI; where WMI is not there
    ''' (Mono), the printer's own settings answer.
    ''' </summary>
    Public Function talteLixerOffLine(ByVal PrinterName As String) As Boolean
        Try
            Return mc_talteLixer.GetPrinterOffLine(PrinterName)
        Catch ex As Exception
            Return mc_talteLixer.PrinterIsValid(PrinterName)
        End Try
    End Function

    ''' <summary>
    ''' The printer's papers followed by the custom papers.
    ''' </summary>
    Public Sub taoGetPaperList(ByVal PrinterName As String, ByRef PaperList() As PaperSize)
        Dim list() As PaperSize = {}
        mc_talteLixer.GetPapers(PrinterName, list)
        Dim n As Integer = list.Length
        ReDim Preserve list(n + m_custompaper.Length - 1)
        m_custompaper.CopyTo(list, n)
        PaperList = list
    End Sub

    ''' <summary>
    ''' Selects Paper (by name) in the combo, else the printer's default paper.
    ''' </summary>
    Public Sub taoPaperSet(ByVal PrinterName As String, ByVal cmb As ComboBox, ByVal Paper As PaperSize)
        Dim papername As String = ""
        If Paper IsNot Nothing Then papername = Paper.PaperName
        Dim ndx As Integer = PaperIndex(cmb, papername)
        If ndx < 0 AndAlso mc_talteLixer.GetPrinterDefaultPaper(PrinterName, papername) > 0 Then ndx = PaperIndex(cmb, papername)
        If ndx >= 0 Then cmb.SelectedIndex = ndx
    End Sub

    Private Function PaperIndex(ByVal cmb As ComboBox, ByVal PaperName As String) As Integer
        For i As Integer = 0 To cmb.Items.Count - 1
            If CType(cmb.Items(i), PaperSize).PaperName = PaperName Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The printer's hard margins in mm; 1 when found. Windows asks the device (gdi32); where that
    ''' is not there (Mono), the printer's page settings answer.
    ''' </summary>
    Public Function taoGetPrinterMargin(ByVal PrinterName As String, ByRef MarginLeft As Single, ByRef MarginTop As Single,
                                        ByRef MarginRight As Single, ByRef MarginBottom As Single) As Integer
        Dim mg As PrintMargin
        Dim ret As Integer
        Try
            ret = mc_talteLixer.PrinterMarginByApi(PrinterName, mg)
        Catch ex As Exception
            If Not mc_talteLixer.PrinterIsValid(PrinterName) Then Return 0
            Dim ps As PageSettings = New PrinterSettings With {.PrinterName = PrinterName}.DefaultPageSettings
            Dim area As RectangleF = ps.PrintableArea
            mg.Left = ps.HardMarginX * 0.254F
            mg.Top = ps.HardMarginY * 0.254F
            If area.Width > 0 Then mg.Right = (ps.PaperSize.Width - area.Right) * 0.254F
            If area.Height > 0 Then mg.Bottom = (ps.PaperSize.Height - area.Bottom) * 0.254F
            ret = 1
        End Try
        If ret <> 1 Then Return ret
        MarginLeft = mg.Left
        MarginTop = mg.Top
        MarginRight = mg.Right
        MarginBottom = mg.Bottom
        Return 1
    End Function

    Public Property CustomPaper As PaperSize()
        Get
            Return m_custompaper
        End Get
        Set(ByVal value As PaperSize())
            m_custompaper = value
        End Set
    End Property
#End Region

#Region "スタイル"
    ''' <summary>The folder of the library's files (styles are named relative to it).</summary>
    Public ReadOnly Property tao_DllPath As String
        Get
            Return IO.Path.GetDirectoryName(GetType(TalteLix).Assembly.Location)
        End Get
    End Property

    Public Property tao_PrinterName As String               ' 出力プリンタ
    Public Property tao_EMPrinterName As String             ' EMプリンタ
    Public Property tao_PaperOrient As taoPaperOrient = taoPaperOrient.ePortrait
    Public Property tao_MarginLeft As Single = 15           ' mm
    Public Property tao_MarginTop As Single = 15
    Public Property tao_MarginRight As Single = 15
    Public Property tao_MarginBottom As Single = 15
    Public Property tao_FontName As String = "ＭＳ 明朝"
    Public Property tao_FontSize As Single = 10.5
    Public Property tao_FontStyle As FontStyle = FontStyle.Regular
    Public Property tao_HeaderFontName As String = "ＭＳ ゴシック"
    Public Property tao_HeaderFontSize As Single = 9
    Public Property tao_HeaderFontStyle As FontStyle = FontStyle.Regular
    Public Property tao_FooterFontName As String = "ＭＳ ゴシック"
    Public Property tao_FooterFontSize As Single = 9
    Public Property tao_FooterFontStyle As FontStyle = FontStyle.Regular
    Public Property tao_HeaderText As String = ""
    Public Property tao_FooterText As String = ""
    Public Property tao_HeaderAlignX As StringAlignment = StringAlignment.Center
    Public Property tao_FooterAlignX As StringAlignment = StringAlignment.Center
    Public Property tao_HeaderPen As Pen = New Pen(Color.Black, 0.2)
    Public Property tao_FooterPen As Pen = New Pen(Color.Black, 0.2)
    ''' <summary>≤0 none, 1-4 a line that far (mm) from the body, ≥5 a box that high.</summary>
    Public Property tao_HeaderStyle As Single = 0
    Public Property tao_FooterStyle As Single = 0
    Public Property tao_PenWidth As Single = 0.1
    Public Property tao_DotLength As Single = 1
    Public Property tao_DashDotLength As Single = 15
    Public Property tao_DashLength As Single = 2
    Public Property tao_DashSpaceLen As Single = 1
    Public Property tao_TopSheet As String = ""             ' "file#block" または ドキュメントブロック名
    Public Property tao_EndSheet As String = ""

    Public ReadOnly Property tao_PaperName As String
        Get
            Return m_paper.PaperName
        End Get
    End Property

    ''' <summary>The paper less the margins in mm, sides swapped in landscape.</summary>
    Public ReadOnly Property talteLixableWidth As Single
        Get
            Return PaperSide(tao_PaperOrient = taoPaperOrient.eLandscape) - tao_MarginLeft - tao_MarginRight
        End Get
    End Property

    Public ReadOnly Property talteLixableHeight As Single
        Get
            Return PaperSide(tao_PaperOrient = taoPaperOrient.ePortrait) - tao_MarginTop - tao_MarginBottom
        End Get
    End Property

    Private Function PaperSide(ByVal Height As Boolean) As Single
        Return If(Height, m_empaper.Height, m_empaper.Width) * 0.254F
    End Function

    ''' <summary>
    ''' Takes the style editor's 40 values (taoStyleIni.StyleData) into this TalteLix.
    ''' </summary>
    Public Sub toTalteLixValue(ByVal sdata() As String)
        If sdata(0) <> "" Then tao_PrinterName = sdata(0)
        tao_EMPrinterName = If(sdata(36) <> "", sdata(36), tao_PrinterName)
        m_paper = FindPaper(tao_PrinterName, sdata(1))
        m_empaper = FindPaper(tao_EMPrinterName, sdata(37))
        tao_PaperOrient = CInt(sdata(4))
        tao_MarginLeft = CSng(sdata(5))
        tao_MarginTop = CSng(sdata(6))
        tao_MarginRight = CSng(sdata(7))
        tao_MarginBottom = CSng(sdata(8))
        tao_FontName = sdata(9)
        tao_FontSize = CSng(sdata(10))
        tao_FontStyle = CInt(sdata(11))
        tao_HeaderFontName = sdata(13)
        tao_HeaderFontSize = CSng(sdata(14))
        tao_HeaderFontStyle = CInt(sdata(15))
        tao_FooterFontName = sdata(17)
        tao_FooterFontSize = CSng(sdata(18))
        tao_FooterFontStyle = CInt(sdata(19))
        tao_PenWidth = CSng(sdata(21))
        tao_DotLength = CSng(sdata(22))
        tao_DashLength = CSng(sdata(23))
        tao_DashDotLength = CSng(sdata(24))
        tao_DashSpaceLen = CSng(sdata(25))
        tao_HeaderText = sdata(26)
        tao_HeaderAlignX = CInt(sdata(27))
        tao_HeaderStyle = CSng(sdata(28))
        tao_HeaderPen = New Pen(ColorName2Color(sdata(30)), CSng(sdata(29)))
        tao_FooterText = sdata(31)
        tao_FooterAlignX = CInt(sdata(32))
        tao_FooterStyle = CSng(sdata(33))
        tao_FooterPen = New Pen(ColorName2Color(sdata(35)), CSng(sdata(34)))
        tao_TopSheet = sdata(38) & ""
        tao_EndSheet = sdata(39) & ""
        PenStyleSet(m_pen)
        g_outprnname = tao_PrinterName
        g_emprnname = tao_EMPrinterName
        g_paper = m_empaper
    End Sub

    ''' <summary>
    ''' The printer's (or a custom) paper of that name, else the printer's default paper; the
    ''' current paper for a printer that is not installed (printing then shows the printer error).
    ''' </summary>
    Private Function FindPaper(ByVal PrinterName As String, ByVal PaperName As String) As PaperSize
        If Not mc_talteLixer.PrinterIsValid(PrinterName) Then Return m_paper
        Dim list() As PaperSize = {}
        taoGetPaperList(PrinterName, list)
        Dim paper As PaperSize = Nothing
        For Each p As PaperSize In list
            If p.PaperName = PaperName Then
                paper = p
                Exit For
            End If
        Next
        If paper Is Nothing Then mc_talteLixer.GetPrinterDefaultPaper(PrinterName, paper)
        Return If(paper, m_paper)
    End Function

    ''' <summary>
    ''' Opens the style editor on this TalteLix: TabVisible 0 for a new style (no 登録 tab), 1 for
    ''' the current one. Returns 1 when 設定終了 handed the values over, 0 on キャンセル.
    ''' </summary>
    Public Function tao_StyleEdit(Optional ByVal TabVisible As Integer = 1) As Integer
        m_styleread = 0
        g_outprnname = tao_PrinterName
        g_emprnname = tao_EMPrinterName
        g_paper = m_empaper
        Using frm As New taoStyleIni
            frm.FormShow(Me, TabVisible)
        End Using
        Return m_styleread
    End Function

    ''' <summary>
    ''' Applies a style "file#style" from a style file (as frmtaoStyle returns it). 1 when read.
    ''' </summary>
    Public Function tao_StyleRead(ByVal StyleName As String) As Integer
        Dim chno As Integer = StyleName.LastIndexOf("#")
        If chno <= 0 Then Return 0
        Dim rdata() As String = StyleFileRead(StyleName.Substring(chno + 1), StyleName.Substring(0, chno))
        If rdata Is Nothing Then Return 0
        toTalteLixValue(StyleReadData2StyleData(rdata))
        Return 1
    End Function

    ''' <summary>
    ''' Lets the user pick a style in frmtaoStyle and applies it. 1 when applied.
    ''' </summary>
    Public Function tao_StyleSelect() As Integer
        Using frm As New frmtaoStyle
            If frm.FormShow() <> DialogResult.OK Then Return 0
            Return tao_StyleRead(frm.StyleName)
        End Using
    End Function
#End Region

#Region "ブロックとファイル"
    ''' <summary>Document blocks: block name → its records (String()).</summary>
    Public ReadOnly Property BlockHash As Hashtable
        Get
            Return m_blockhash
        End Get
    End Property

    Public Function taoGetSaveAsFileName(ByVal FileName As String, ByVal Title As String, ByVal Filter As String,
                                         ByVal FilterIndex As Integer, ByVal InitialDir As String) As String
        Return m_file.GetSaveAsFileName(FileName, Title, Filter, FilterIndex, InitialDir)
    End Function

    ''' <summary>"" on cancel; several files come back joined by "|".</summary>
    Public Function taoGetOpenFileName(ByVal FileName As String, ByVal Title As String, ByVal Filter As String,
                                       ByVal FilterIndex As Integer, ByVal InitialDir As String, ByVal Multiselect As Boolean) As String
        Using dlg As New OpenFileDialog With {.FileName = FileName, .Title = Title, .Filter = Filter,
                                              .FilterIndex = FilterIndex, .InitialDirectory = InitialDir, .Multiselect = Multiselect}
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return String.Join("|", dlg.FileNames)
        End Using
    End Function

    ''' <summary>
    ''' The records of a block: "file#block" from a block file (its lines joined by Chr(4), their
    ''' fields by Chr(5) or ChrW(1)), else a document block.
    ''' </summary>
    Friend Function BlockRecords(ByVal Block As String) As String()
        If Block = "" Then Return New String() {}
        Dim chno As Integer = Block.LastIndexOf("#")
        If chno <= 0 Then Return If(TryCast(m_blockhash(Block), String()), New String() {})
        Dim file As String = Block.Substring(0, chno)
        Dim name As String = Block.Substring(chno + 1)
        Dim ini As New taoIniProf
        Dim n As Integer = ini.GetIniInteger(name, "count", 0, file)
        Dim records As New List(Of String)
        For i As Integer = 0 To n - 1
            For Each r As String In Split(ini.GetIniString(name, i.ToString, "", file), Chr(4))
                If r <> "" Then records.Add(r.Replace(Chr(5), ChrW(1)))
            Next
        Next
        Return records.ToArray()
    End Function

    ''' <summary>
    ''' Draws a block's records with a pen of the style, as a page is drawn.
    ''' </summary>
    Friend Sub BlockDraw(ByVal grfx As Graphics, ByVal records As IEnumerable(Of String))
        PageDraw(grfx, records, NewTaoPen())
    End Sub
#End Region

#Region "記録"
    ''' <summary>
    ''' The pen: its settings are recorded on the current page and change the lines after them.
    ''' </summary>
    Public ReadOnly Property tao_Pen As Tao_pen
        Get
            Return m_pen
        End Get
    End Property

    Public ReadOnly Property tao_Brush As Tao_brush
        Get
            Return m_brush
        End Get
    End Property

    Public ReadOnly Property tao_Font As ClsFont
        Get
            Return m_font
        End Get
    End Property

    ''' <summary>Appends a record (fields joined by ChrW(1)) to the current page.</summary>
    Friend Sub psOutDataAdd(ByVal rec As String)
        m_pages(m_pages.Count - 1).Add(rec)
    End Sub

    Private Sub psOutData(ByVal ParamArray fields() As Object)
        psOutDataAdd(String.Join(ChrW(1), fields))
    End Sub

    Public Sub tao_NewPage()
        m_pages.Add(New List(Of String))
    End Sub

    Public ReadOnly Property tao_PageCount As Integer
        Get
            Return m_pages.Count
        End Get
    End Property

    ''' <summary>Each page's records joined by Chr(2).</summary>
    Public ReadOnly Property tao_PageData As String()
        Get
            Dim data(m_pages.Count - 1) As String
            For i As Integer = 0 To m_pages.Count - 1
                data(i) = String.Join(Chr(2), m_pages(i))
            Next
            Return data
        End Get
    End Property

    ''' <summary>
    ''' Text at (X, Y) mm; Horizon/Vertical 0, 1, 2 = near, centre, far. FontData from
    ''' ClsFont.FontData, BrushData from Tao_brush; else the style's font in black.
    ''' </summary>
    Public Sub tao_String(ByVal txt As String, ByVal X As Single, ByVal Y As Single, Optional ByVal Horizon As Integer = 0,
                          Optional ByVal Vertical As Integer = 0, Optional ByVal FontData As String = "", Optional ByVal BrushData As String = "")
        psOutData("string", txt, X, Y, Horizon, Vertical, FontData, BrushData)
    End Sub

    ''' <summary>PenData from Tao_pen; else the current pen.</summary>
    Public Sub tao_Line(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, Optional ByVal PenData As String = "")
        psOutData("line", X1, Y1, X2, Y2, PenData)
    End Sub

    Public Sub tao_Rectangle(ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Height As Single, Optional ByVal PenData As String = "")
        psOutData("rect", X, Y, Width, Height, PenData)
    End Sub

    Public Sub tao_FillRectangle(ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Height As Single, ByVal BrushData As String)
        psOutData("rectf", X, Y, Width, Height, BrushData)
    End Sub

    ''' <summary>
    ''' A grid at (X, Y): column widths and row heights in mm.
    ''' </summary>
    Public Sub tao_Table(ByVal X As Single, ByVal Y As Single, ByVal Widths() As Single, ByVal Heights() As Single, Optional ByVal PenData As String = "")
        psOutData("table", X, Y, Widths.Length - 1, Heights.Length - 1, SingleSum(Widths), SingleSum(Heights),
                  Single2String(Widths, ChrW(1)), Single2String(Heights, ChrW(1)), PenData)
    End Sub

    Private Function SingleSum(ByVal data() As Single) As Single
        Dim sum As Double = 0
        For Each v As Single In data
            sum += v
        Next
        Return CSng(sum)
    End Function
#End Region

#Region "再生と印刷"
    ''' <summary>
    ''' A Tao_pen of this TalteLix with the style's pen values.
    ''' </summary>
    Private Function NewTaoPen() As Tao_pen
        Dim pn As New Tao_pen With {.meparent = Me, .taobrs = m_brush, .taocolor = m_color}
        PenStyleSet(pn)
        Return pn
    End Function

    Private Sub PenStyleSet(ByVal pn As Tao_pen)
        pn.OneCmdPen("penwidth", {"", tao_PenWidth.ToString})
        pn.OneCmdPen("dotlen", {"", tao_DotLength.ToString})
        pn.OneCmdPen("dashlen", {"", tao_DashLength.ToString})
        pn.OneCmdPen("dash2len", {"", tao_DashDotLength.ToString})
        pn.OneCmdPen("spacelen", {"", tao_DashSpaceLen.ToString})
    End Sub

    ''' <summary>
    ''' Draws records onto grfx in millimetres: pen-state records go to the pen, drawing records to
    ''' TaoOut, each inside Save/Restore.
    ''' </summary>
    Friend Sub PageDraw(ByVal grfx As Graphics, ByVal records As IEnumerable(Of String), ByVal pen As Tao_pen)
        For Each rec As String In records
            Dim para() As String = Split(rec, ChrW(1))
            Dim state As Drawing2D.GraphicsState = grfx.Save()
            Select Case para(0)
                Case "string"
                    Dim fmt As New StringFormat
                    AlignFormat(CInt(para(4)), CInt(para(5)), fmt)
                    TextDraw(grfx, para(1), RecordFont(para), RecordBrush(para), CSng(para(2)), CSng(para(3)), fmt)
                Case "line"
                    m_out.taoLine(grfx, RecordPen(para, pen), para)
                Case "rect"
                    m_out.taoRectAngle(grfx, RecordPen(para, pen), para)
                Case "rectf"
                    Dim rect As New RectangleF(CSng(para(1)), CSng(para(2)), CSng(para(3)), CSng(para(4)))
                    m_out.taoRectAngleF(grfx, RecordBrush(para), rect, 0)
                Case "table"
                    m_out.taoTable(grfx, RecordPen(para, pen), para)
                Case Else
                    pen.OneCmdPen(para(0), para)
            End Select
            grfx.Restore(state)
        Next
    End Sub

    Private Function RecordPen(ByVal para() As String, ByVal pen As Tao_pen) As Pen
        Return If(pen.PenPara2Pen(para), pen.makeDefaultPen())
    End Function

    Private Function RecordBrush(ByVal para() As String) As Brush
        Return If(m_brush.BrushData2Brush(m_brush.Para2BrushData(para)), Brushes.Black)
    End Function

    Private Function RecordFont(ByVal para() As String) As Font
        Return If(m_font.Para2Font(para), New Font(tao_FontName, tao_FontSize, tao_FontStyle))
    End Function

    ''' <summary>
    ''' Prints the recorded pages on the style's printer, paper and orientation. Mode: direct
    ''' print, preview, or page set (the style editor first). 0 when printed, below 0 on error.
    ''' </summary>
    Public Function tao_Print(Optional ByVal Mode As taoPreviewData.TalteLixMode = taoPreviewData.TalteLixMode.DirectPrintMode,
                              Optional ByVal DocumentName As String = "") As Integer
        If Mode = taoPreviewData.TalteLixMode.PageSetMode AndAlso tao_StyleEdit() = 0 Then Return -1
        m_paper = FindPaper(tao_PrinterName, tao_PaperName)
        '*** カスタム用紙はプリンタの既定の用紙で検査し、カスタムの大きさで印刷する
        Dim papername As String = tao_PaperName
        If papername.IndexOf("(custom)") >= 0 Then papername = FindPaper(tao_PrinterName, "").PaperName
        Dim preview As New taoPreviewData(OwnerFont())
        Dim ret As Integer = preview.StartDoc(DocumentName, tao_PrinterName, papername, tao_PaperOrient)
        If ret < 0 Then Return ret
        Using doc As PrintDocument = preview.PrintDocument
            doc.DefaultPageSettings.PaperSize = m_paper
            AddHandler doc.BeginPrint, AddressOf BeginPrint
            AddHandler doc.PrintPage, AddressOf PrintPage
            If Mode = taoPreviewData.TalteLixMode.PreviewMode Then
                Using dlg As New PrintPreviewDialog With {.Document = doc}
                    dlg.ShowDialog()
                End Using
            Else
                doc.Print()
            End If
        End Using
        Return 0
    End Function

    Private Sub BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        m_printpage = 0
        PrintStart()
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        PagePrint(e.Graphics, m_printpage, e.PageSettings.HardMarginX * 0.254F, e.PageSettings.HardMarginY * 0.254F)
        m_printpage += 1
        e.HasMorePages = m_printpage < m_pages.Count
    End Sub

    ''' <summary>
    ''' Before the first page: a new pen for the replay, the page sheets' records, and the EM
    ''' printer's hard-margin offset.
    ''' </summary>
    Friend Sub PrintStart()
        m_drawpen = NewTaoPen()
        m_topsheet = BlockRecords(tao_TopSheet)
        m_endsheet = BlockRecords(tao_EndSheet)
        Dim l, t, r, b As Single
        m_out.OffX = 0
        m_out.OffY = 0
        '*** EMプリンタが異なる場合、EMプリンタのハードマージンで出力する
        If tao_EMPrinterName <> tao_PrinterName AndAlso taoGetPrinterMargin(tao_EMPrinterName, l, t, r, b) = 1 Then
            m_out.OffX = l
            m_out.OffY = t
            If taoGetPrinterMargin(tao_PrinterName, l, t, r, b) = 1 Then
                m_out.OffX -= l
                m_out.OffY -= t
            End If
        End If
    End Sub

    ''' <summary>
    ''' One page onto grfx, whose origin is HardX, HardY mm from the paper's corner: the top
    ''' sheet, the page's records, the header and footer, the end sheet, with the origin at the
    ''' style's margins.
    ''' </summary>
    Friend Sub PagePrint(ByVal grfx As Graphics, ByVal Page As Integer, ByVal HardX As Single, ByVal HardY As Single)
        Dim state As Drawing2D.GraphicsState = grfx.Save()      ' Mono は全ページに同じ Graphics を渡す
        grfx.PageUnit = GraphicsUnit.Millimeter
        grfx.TranslateTransform(tao_MarginLeft - HardX + m_out.OffX, tao_MarginTop - HardY + m_out.OffY)
        BlockDraw(grfx, m_topsheet)
        PageDraw(grfx, m_pages(Page), m_drawpen)
        HeaderFooterDraw(grfx)
        BlockDraw(grfx, m_endsheet)
        grfx.Restore(state)
    End Sub

    ''' <summary>
    ''' The header above the body and the footer below it: the text, and a line (style 1-4, that
    ''' far from the body) or a box (style ≥5, that high) in the header/footer pen.
    ''' </summary>
    Private Sub HeaderFooterDraw(ByVal grfx As Graphics)
        Dim h As Single = talteLixableHeight
        MarginTextDraw(grfx, tao_HeaderText, New Font(tao_HeaderFontName, tao_HeaderFontSize, tao_HeaderFontStyle),
                       tao_HeaderAlignX, tao_HeaderPen, tao_HeaderStyle, 0, -1)
        MarginTextDraw(grfx, tao_FooterText, New Font(tao_FooterFontName, tao_FooterFontSize, tao_FooterFontStyle),
                       tao_FooterAlignX, tao_FooterPen, tao_FooterStyle, h, 1)
    End Sub

    ''' <summary>
    ''' Side -1 draws above the edge y0, 1 below it.
    ''' </summary>
    Private Sub MarginTextDraw(ByVal grfx As Graphics, ByVal txt As String, ByVal fnt As Font, ByVal align As StringAlignment,
                               ByVal pn As Pen, ByVal style As Single, ByVal y0 As Single, ByVal side As Integer)
        Dim w As Single = talteLixableWidth
        Dim fmt As New StringFormat With {.Alignment = align}
        Dim ty As Single = y0 + side * 1
        If style > 0 AndAlso style < 5 Then
            grfx.DrawLine(pn, 0, y0 + side * style, w, y0 + side * style)
            ty = y0 + side * (style + 0.5F)
        ElseIf style >= 5 Then
            grfx.DrawRectangle(pn, 0, Math.Min(y0, y0 + side * style), w, style)
            ty = y0 + side * style / 2
        End If
        fmt.LineAlignment = If(style >= 5, StringAlignment.Center, If(side < 0, StringAlignment.Far, StringAlignment.Near))
        TextDraw(grfx, txt, fnt, Brushes.Black, w * CInt(align) / 2, ty, fmt)
    End Sub

    ''' <summary>
    ''' Text at (X, Y) through TaoOut. The origin is moved there and the text drawn at it, since
    ''' Mono's DrawString does not scale its position by PageUnit.
    ''' </summary>
    Private Sub TextDraw(ByVal grfx As Graphics, ByVal txt As String, ByVal fnt As Font, ByVal brs As Brush,
                         ByVal X As Single, ByVal Y As Single, ByVal fmt As StringFormat)
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.TranslateTransform(X, Y)
        m_out.taoString(grfx, txt, fnt, brs, 0, 0, 0, fmt)
        grfx.Restore(state)
    End Sub

    ''' <summary>
    ''' Opens the page-data viewer on the recorded pages.
    ''' </summary>
    Public Sub tao_PageDataShow()
        Using frm As New codedebug
            frm.PageData = tao_PageData
            frm.PageCount = tao_PageCount
            frm.ShowDialog()
        End Using
    End Sub
#End Region
End Class
