Imports TALTELIX

''' <summary>
''' TalteLix's printers, papers and style values, with the printer stand-in (queue PDF, the default).
''' </summary>
Public Class TalteLixTests
    <Fact>
    Public Sub TalteLixerSeesThePdfPrinterAsInstalledValidAndDefaultWithA4()
        Dim lixer As New TalteLixer
        Dim printers() As String = {}
        ' GetInstalledPrinters fills the array it is given and returns how many printers it found.
        Assert.True(lixer.GetInstalledPrinters(printers) > 0)
        Assert.Contains("PDF", printers)
        Assert.True(lixer.PrinterIsValid("PDF"))
        Assert.False(lixer.PrinterIsValid("NoSuchPrinter"))
        Assert.Equal("PDF", lixer.DefaultPrinterName())
        Dim papers() As String = {}
        Assert.True(lixer.GetPapers("PDF", papers) > 0)
        Assert.Contains("A4", papers)
    End Sub

    <Fact>
    Public Sub TalteLixerSetSelectsTheNamedPrinterElseTheDefault()
        Dim tl As New TALTELIX.TalteLix
        Dim cmb As New ComboBox
        Dim changed As Integer = 0
        AddHandler cmb.SelectedIndexChanged, Sub() changed += 1
        ' With an empty name the combo is filled and the default "PDF" is chosen, raising
        ' SelectedIndexChanged exactly once.
        Assert.True(tl.talteLixerSet(cmb, "") > 0)
        Assert.Equal("PDF", cmb.Text)
        Assert.Equal(1, changed)
        tl.talteLixerSet(cmb, "NoSuchPrinter")
        ' A name that is not installed leaves the default selected.
        Assert.Equal("PDF", cmb.Text)
        tl.talteLixerSet(cmb, "pdf2")
        ' The name match ignores case: "pdf2" selects "PDF2".
        Assert.Equal("PDF2", cmb.Text)
        Assert.True(tl.talteLixerOffLine("PDF"))
    End Sub

    <Fact>
    Public Sub PaperListPaperSetAndHardMargins()
        Dim tl As New TALTELIX.TalteLix
        Dim papers() As PaperSize = {}
        tl.taoGetPaperList("PDF", papers)
        Dim cmb As New ComboBox
        cmb.Items.AddRange(papers)
        ' A paper that is not on the list falls back to A4, while a listed paper such as A5 is
        ' selected as given.
        tl.taoPaperSet("PDF", cmb, New PaperSize("Letter?", 1, 1))
        Assert.Equal("A4", CType(cmb.SelectedItem, PaperSize).PaperName)
        tl.taoPaperSet("PDF", cmb, papers.First(Function(p) p.PaperName = "A5"))
        Assert.Equal("A5", CType(cmb.SelectedItem, PaperSize).PaperName)
        ' 394 x 197 hundredths of an inch is about 100 x 50 mm. Custom papers come after the
        ' printer's own on the list.
        tl.CustomPaper = {New PaperSize("(custom)W100H50", 394, 197)}
        tl.taoGetPaperList("PDF", papers)
        Assert.Equal("(custom)W100H50", papers.Last().PaperName)
        Dim l, t, r, b As Single
        ' A known printer returns 1 with margins of zero or more, and an unknown one returns 0.
        Assert.Equal(1, tl.taoGetPrinterMargin("PDF", l, t, r, b))
        Assert.True(l >= 0 AndAlso t >= 0 AndAlso r >= 0 AndAlso b >= 0)
        Assert.Equal(0, tl.taoGetPrinterMargin("NoSuchPrinter", l, t, r, b))
    End Sub

    ''' <summary>
    ''' A full StyleData array as the style editor hands it over.
    ''' </summary>
    Friend Shared Function StyleArray(ByVal orient As String) As String()
        ' The array holds indexes 0 to 39, and fields not set stay Nothing. Going by what the
        ' tests assert: 0 and 36 hold the printer, 1 and 37 the paper, and 4 the orientation.
        ' Indexes 5–8 are the margins left, top, right, bottom. 21 and 22 are pen width and dot
        ' length, and 30 and 35 are the header and footer pen colours, with "ff0000ff" meaning
        ' opaque blue.
        Dim sdata(39) As String
        sdata(0) = "PDF" : sdata(1) = "A4" : sdata(37) = "A4" : sdata(36) = "PDF"
        sdata(4) = orient
        sdata(5) = "10" : sdata(6) = "20" : sdata(7) = "30" : sdata(8) = "40"
        sdata(9) = "IPAGothic" : sdata(10) = "12" : sdata(11) = "1"
        sdata(13) = "IPAMincho" : sdata(14) = "8" : sdata(15) = "2"
        sdata(17) = "IPAGothic" : sdata(18) = "7" : sdata(19) = "0"
        sdata(21) = "0.3" : sdata(22) = "1.5" : sdata(23) = "3" : sdata(24) = "12" : sdata(25) = "2"
        sdata(26) = "HEADER" : sdata(27) = "2" : sdata(28) = "3" : sdata(29) = "0.5" : sdata(30) = "Red"
        sdata(31) = "" : sdata(32) = "0" : sdata(33) = "0" : sdata(34) = "0.2" : sdata(35) = "ff0000ff"
        Return sdata
    End Function

    <Fact>
    Public Sub ToTalteLixValueTakesTheStyleAndTheUsableSizeFollows()
        Dim tl As New TALTELIX.TalteLix
        ' On A4 the usable size is the paper less its margins: 210 - (10 + 30) = 170 wide and 297
        ' - (20 + 40) = 237 high.
        tl.toTalteLixValue(StyleArray("0"))
        Assert.Equal({10.0F, 20, 30, 40}, {tl.tao_MarginLeft, tl.tao_MarginTop, tl.tao_MarginRight, tl.tao_MarginBottom})
        Assert.Equal(TALTELIX.TalteLix.taoPaperOrient.ePortrait, tl.tao_PaperOrient)
        Assert.Equal("IPAGothic", tl.tao_FontName)
        Assert.Equal(12, tl.tao_FontSize)
        ' Field 11 holds "1", which is FontStyle.Bold.
        Assert.Equal(FontStyle.Bold, tl.tao_FontStyle)
        Assert.Equal(FontStyle.Italic, tl.tao_HeaderFontStyle)
        Assert.Equal(StringAlignment.Far, tl.tao_HeaderAlignX)
        Assert.Equal(Color.Red.ToArgb(), tl.tao_HeaderPen.Color.ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), tl.tao_FooterPen.Color.ToArgb())
        Assert.Equal(0.3F, tl.tao_Pen.PenWidth)
        Assert.Equal(1.5F, tl.tao_Pen.DotLength)
        Assert.Equal("A4", tl.tao_PaperName)
        Assert.Equal(210 - 40, tl.talteLixableWidth, 0)
        Assert.Equal(297 - 60, tl.talteLixableHeight, 0)
        ' Landscape swaps the paper's sides, so the usable size becomes 297 - 40 = 257 by 210 - 60
        ' = 150.
        tl.toTalteLixValue(StyleArray("1"))
        Assert.Equal(TALTELIX.TalteLix.taoPaperOrient.eLandscape, tl.tao_PaperOrient)
        Assert.Equal(297 - 40, tl.talteLixableWidth, 0)
        Assert.Equal(210 - 60, tl.talteLixableHeight, 0)
    End Sub

    <Fact>
    Public Sub StyleNamingAPrinterThatIsNotInstalledEndsInThePrinterError()
        Dim tl As New TALTELIX.TalteLix
        tl.CustomPaper = {New PaperSize("(custom)W100H50", 394, 197)}
        Dim sdata() As String = StyleArray("0")
        sdata(1) = "(custom)W100H50"
        ' The style is first taken with a custom paper. Only after that is the printer switched to
        ' one that is not installed.
        tl.toTalteLixValue(sdata)
        sdata(0) = "GonePrinter" : sdata(36) = "GonePrinter"
        tl.toTalteLixValue(sdata)
        Dim shown As String = ""
        WhenShown(Of frmError)(Sub(f)
                                   shown = f.txtFatal.Text
                                   f.cmdOK.PerformClick()
                               End Sub)
        ' tao_Print returns -10 for the missing printer, the same code StartDoc gives, and the
        ' shown error names the printer.
        Assert.Equal(-10, tl.tao_Print())
        Assert.Contains("GonePrinter", shown)
    End Sub
End Class
