Imports TALTELIX

''' <summary>
''' Recording, replay and print: pages recorded through TalteLix replay onto a bitmap or the
''' printer stand-in.
''' </summary>
Public Class PrintTests
    ''' <summary>
    ''' The first pages of tl drawn onto an A4 bitmap at 100 dpi (paper corner at the origin),
    ''' through one Graphics, as Mono hands the same Graphics to every page.
    ''' </summary>
    Private Function PageBitmap(ByVal tl As TALTELIX.TalteLix, Optional ByVal pages As Integer = 1) As Bitmap
        ' 827 x 1169 pixels is A4 at 100 dpi: 210 / 25.4 × 100 ≈ 826.8 and 297 / 25.4 × 100 ≈
        ' 1169.3. The resolution is set so the Graphics reports the same 100 dpi the sizes were
        ' worked out for.
        Dim bm As New Bitmap(827, 1169)
        bm.SetResolution(100, 100)
        Using g As Graphics = Graphics.FromImage(bm)
            g.Clear(Color.White)
            ' PrintStart is called once, before any page. Each page is then drawn at offset (0, 0)
            ' through the same g, with indexes counted from 0.
            tl.PrintStart()
            For page As Integer = 0 To pages - 1
                tl.PagePrint(g, page, 0, 0)
            Next
        End Using
        Return bm
    End Function

    Private Function Px(ByVal mm As Single) As Integer
        ' Millimetres become pixels at 100 dpi. For example 25 mm gives 98.43, which CInt rounds
        ' to 98.
        Return CInt(mm * 100 / 25.4)
    End Function

    Private Function Ink(ByVal bm As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return bm.GetPixel(x, y).ToArgb() <> Color.White.ToArgb()
    End Function

    <Fact>
    Public Sub PageReplaysWhereItsCommandsPutItInsideTheMargins()
        Dim tl As New TALTELIX.TalteLix
        tl.tao_FillRectangle(0, 0, 20, 10, tl.tao_Brush.SolidBrushData(Color.Red))
        tl.tao_Rectangle(30, 30, 40, 20, tl.tao_Pen.SolidPenData(Color.Blue, 1))
        tl.tao_String("文字", 100, 100, 1, 1, tl.tao_Font.FontData("IPAGothic", 20, FontStyle.Bold))
        tl.tao_Line(0, 200, 180, 200)
        Dim bm As Bitmap = PageBitmap(tl)
        ' Commands are placed 15 mm in from the paper edge. The red rectangle at (0, 0) with size
        ' 20 x 10 covers 15–35 by 15–25 mm, so its centre (25, 20) must be red.
        Assert.Equal(Color.Red.ToArgb(), bm.GetPixel(Px(15 + 10), Px(15 + 5)).ToArgb())
        ' (65, 45) mm lies on the middle of the blue rectangle's top edge, which runs at y = 15 +
        ' 30.
        Assert.Equal(Color.Blue.ToArgb(), bm.GetPixel(Px(15 + 50), Px(15 + 30)).ToArgb())
        ' The blue rectangle's centre at (65, 55) mm stays white because only its outline is
        ' drawn.
        Assert.False(Ink(bm, Px(15 + 50), Px(15 + 40)))
        ' Some ink of the text placed at (100, 100) must fall in the 20 mm square that starts at
        ' 105 mm on both axes.
        Assert.True(Enumerable.Range(Px(105), Px(20)).Any(Function(x) Enumerable.Range(Px(105), Px(20)).Any(Function(y) Ink(bm, x, y))))
        ' The line at y = 200 lands at 215 mm, so three pixel rows around that height are checked
        ' at x = 100 mm.
        Assert.True(Enumerable.Range(Px(215) - 1, 3).Any(Function(y) Ink(bm, Px(100), y)))
        For y As Integer = 0 To bm.Height - 1 Step 3
            For x As Integer = 0 To bm.Width - 1 Step 3
                ' Every third pixel outside 15–195 by 15–282 mm must stay white, allowing one
                ' pixel of slack. Those bounds are A4 less 15 mm on each side.
                If x < Px(15) - 1 OrElse y < Px(15) - 1 OrElse x > Px(195) + 1 OrElse y > Px(282) + 1 Then
                    Assert.False(Ink(bm, x, y), "ink at " & x & "," & y)
                End If
            Next
        Next
    End Sub

    <Fact>
    Public Sub EveryPageStartsAtTheMarginsNotWhereThePageBeforeLeftOff()
        Dim tl As New TALTELIX.TalteLix
        For page As Integer = 1 To 3
            ' tao_NewPage comes between pages, never before the first, so there are three pages.
            If page > 1 Then tl.tao_NewPage()
            tl.tao_FillRectangle(0, 0, 10, 10, tl.tao_Brush.SolidBrushData(Color.Red))
        Next
        Dim bm As Bitmap = PageBitmap(tl, 3)
        Assert.True(Ink(bm, Px(15 + 5), Px(15 + 5)))
        ' Had each page kept the offset of the one before, the second and third squares would land
        ' 15 mm further in each time. They do not, so the first square is the only ink.
        Assert.False(Ink(bm, Px(30 + 5), Px(30 + 5)))
        Assert.False(Ink(bm, Px(45 + 5), Px(45 + 5)))
    End Sub

    <Fact>
    Public Sub PenStateRecordChangesThePenOfTheNextLine()
        Dim tl As New TALTELIX.TalteLix
        tl.tao_Line(0, 20, 180, 20)
        tl.tao_Pen.PenDashStyle = Drawing2D.DashStyle.Dash
        tl.tao_Line(0, 40, 180, 40)
        ' Setting PenDashStyle between the two lines writes a state record into page 0.
        ' DashStyle.Dash has the value 1, which gives the field "dashstyle", ChrW(1), "1".
        Assert.Contains("dashstyle" & ChrW(1) & "1", tl.tao_PageData(0))
        Dim bm As Bitmap = PageBitmap(tl)
        ' The lines at y = 20 and 40 land at 35 and 55 mm. The count runs over x from 20 to 180
        ' mm, inside the line's 15–195 mm span.
        Dim solid As Integer = Enumerable.Range(Px(20), Px(160)).Count(Function(x) Ink(bm, x, Px(35)))
        Dim dashed As Integer = Enumerable.Range(Px(20), Px(160)).Count(Function(x) Ink(bm, x, Px(55)))
        Assert.Equal(Px(160), solid)
        ' The dashed line must leave gaps but still ink at least a third of the span.
        Assert.InRange(dashed, Px(160) \ 3, Px(160) - 10)
    End Sub

    <Fact>
    Public Sub HeaderTextLandsAboveTheBodyInsideTheMargins()
        Dim tl As New TALTELIX.TalteLix
        Dim sdata() As String = TalteLixTests.StyleArray("0")
        ' sdata(6) is the top margin (the margins run left, top, right, bottom from index 5), so
        ' the body starts 25 mm down.
        sdata(6) = "25" : sdata(27) = "0"
        tl.toTalteLixValue(sdata)
        Dim bm As Bitmap = PageBitmap(tl)
        Dim rows = Enumerable.Range(0, Px(25)).Where(Function(y) Enumerable.Range(Px(10), Px(60)).Any(Function(x) Ink(bm, x, y))).ToArray()
        Assert.NotEmpty(rows)
        ' The header's lowest ink row must lie at least 3 mm above the body's top. One row near 22
        ' mm must be inked, and others must be higher up.
        Assert.True(rows.Max() <= Px(25 - 3) + 1)
        Assert.Contains(rows, Function(y) Math.Abs(y - Px(22)) <= 1)
        Assert.Contains(rows, Function(y) y < Px(21))
        ' Nothing may be inked left of the 10 mm left margin within the header band.
        Assert.False(Enumerable.Range(0, Px(10) - 1).Any(Function(x) Enumerable.Range(0, Px(25)).Any(Function(y) Ink(bm, x, y))))
    End Sub

    <Fact>
    Public Sub TwoPagesPrintToTheStandInAsATwoPagePdf()
        Dim tl As New TALTELIX.TalteLix
        tl.tao_String("1", 10, 10)
        tl.tao_NewPage()
        tl.tao_String("2", 10, 10)
        ' The folder's files are listed just before printing, so the new job shows up as an added
        ' or rewritten entry.
        Dim before() As String = PdfFiles()
        Assert.Equal(0, tl.tao_Print())
        Assert.Equal(2, NewPdfPages(before))
    End Sub

    <Fact>
    Public Sub CustomPaperPrintsOnItsOwnSize()
        Dim tl As New TALTELIX.TalteLix
        ' PaperSize counts in hundredths of an inch. 413 x 583 is 4.13 x 5.83 in, which is 297.36
        ' x 419.76 points, and that is why the page-size pattern reads 297 x 419.
        tl.CustomPaper = {New PaperSize("(custom)Card105", 413, 583)}
        Dim sdata() As String = TalteLixTests.StyleArray("0")
        sdata(1) = "(custom)Card105" : sdata(37) = "(custom)Card105"
        tl.toTalteLixValue(sdata)
        tl.tao_String("card", 10, 10)
        Dim before() As String = PdfFiles()
        Assert.Equal(0, tl.tao_Print())
        Assert.Matches("Page size: +297(\.\d+)? x 419\b", NewPdfInfo(before))
    End Sub

    <Fact>
    Public Sub StartDocOnAnUnknownPrinterShowsTheErrorAndDoesNotPrint()
        Dim shown As String = ""
        ' The handler is set up before StartDoc because the error form is shown modally and blocks
        ' the call until it is dismissed.
        WhenShown(Of frmError)(Sub(f)
                                   shown = f.txtFatal.Text
                                   f.cmdOK.PerformClick()
                               End Sub)
        Dim prev As New taoPreviewData(Nothing)
        ' An unknown printer makes StartDoc return -10, and the error text names the printer.
        Assert.Equal(-10, prev.StartDoc("doc", "NoSuchPrinter", "A4", taoPreviewData.TaoPaperOrient.Portrait))
        Assert.Contains("NoSuchPrinter", shown)
    End Sub

    <Fact>
    Public Sub PageDataViewerPagesThroughTheRecords()
        Dim tl As New TALTELIX.TalteLix
        tl.tao_Line(1, 2, 3, 4)
        tl.tao_NewPage()
        tl.tao_Rectangle(5, 6, 7, 8)
        Dim first As String = "", second As String = "", third As String = ""
        Dim err As Exception = Nothing
        ' The handler reads the records box, pages with Button4, and then clicks Button3 and
        ' Button4 again with the page box cleared.
        WhenShown(Of codedebug)(Sub(f)
                                    first = f.TextBox1.Text
                                    f.Button4.PerformClick()
                                    second = f.TextBox1.Text
                                    ' A cleared page box: the previous and next buttons still page.
                                    Try
                                        f.TextBox2.Text = ""
                                        f.Button3.PerformClick()
                                        f.TextBox2.Text = ""
                                        f.Button4.PerformClick()
                                        third = f.TextBox1.Text
                                    Catch ex As Exception
                                        err = ex
                                    End Try
                                    f.Button1.PerformClick()
                                End Sub)
        tl.tao_PageDataShow()
        ' Each record begins with its command name, then ChrW(1), then its first field.
        Assert.StartsWith("line" & ChrW(1) & "1", first)
        Assert.StartsWith("rect" & ChrW(1) & "5", second)
        Assert.Null(err)
        ' With the page box cleared, paging back and forth must not throw, and the first page's
        ' records must come back.
        Assert.Equal(first, third)
    End Sub
End Class
