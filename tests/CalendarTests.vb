Imports System.IO
Imports System.Text
Imports lordaria

''' <summary>
''' lordaria: lunar rules, era names, holiday rules and data, the recorded pages, the window.
''' </summary>
Public Class CalendarTests
    ''' <summary>
    ''' Each Rokuyou check is a plain date, and the same name must come back from any build. Per
    ''' these asserts, the year containing 2023-05-01 begins on 2023-01-22 and has leap month 3,
    ''' while 2022 has none, which LeapMonth reports as 0.
    ''' </summary>
    <Fact>
    Public Sub LunarRules()
        Dim lunar As New ClsJapanesLunar
        Assert.Equal("先勝", lunar.Rokuyou(New Date(2023, 1, 22)))
        Assert.Equal(New Date(2023, 1, 22), lunar.FirstDayOfYear(New Date(2023, 5, 1)))
        Assert.Equal(3, lunar.LeapMonth(New Date(2023, 5, 1)))
        Assert.Equal(0, lunar.LeapMonth(New Date(2022, 5, 1)))
        Assert.Equal("友引", lunar.Rokuyou(New Date(2023, 3, 22)))
        Assert.Equal("先負", lunar.Rokuyou(New Date(2023, 4, 20)))
    End Sub

    <Fact>
    Public Sub EraNames()
        ' Each era starts at 元年 in its first Gregorian year, so 1911 is the last Meiji year and
        ' 1912 is the first Taisho. For example, 2026 − 2019 + 1 = 8 gives 令和8年.
        Dim cal As New Clscalender
        Assert.Equal("明治元年", cal.WarekiYearName(1868))
        Assert.Equal("明治44年", cal.WarekiYearName(1911))
        Assert.Equal("大正元年", cal.WarekiYearName(1912))
        Assert.Equal("昭和元年", cal.WarekiYearName(1926))
        Assert.Equal("昭和63年", cal.WarekiYearName(1988))
        Assert.Equal("平成元年", cal.WarekiYearName(1989))
        Assert.Equal("平成30年", cal.WarekiYearName(2018))
        Assert.Equal("令和元年", cal.WarekiYearName(2019))
        Assert.Equal("令和8年", cal.WarekiYearName(2026))
    End Sub

    <Fact>
    Public Sub ReiwaRulesForOneYearAndASubstituteHoliday()
        ' RuleHolidays works from rules alone, with no data file. 2026-05-03 falls on a Sunday,
        ' and May 4 and 5 are already holidays, so the substitute day lands on May 6. September 22
        ' lies between two holidays, so it becomes 国民の休日.
        Dim hol As Dictionary(Of Date, String) = New Clscalender().RuleHolidays(2026)
        Assert.Equal("成人の日", hol(New Date(2026, 1, 12)))
        Assert.Equal("春分の日", hol(New Date(2026, 3, 20)))
        Assert.Equal("振替休日", hol(New Date(2026, 5, 6)))
        Assert.Equal("海の日", hol(New Date(2026, 7, 20)))
        Assert.Equal("敬老の日", hol(New Date(2026, 9, 21)))
        Assert.Equal("国民の休日", hol(New Date(2026, 9, 22)))
        Assert.Equal("秋分の日", hol(New Date(2026, 9, 23)))
        Assert.Equal("スポーツの日", hol(New Date(2026, 10, 12)))
        Assert.Equal("勤労感謝の日", hol(New Date(2026, 11, 23)))
        ' The count of 18 is the sixteen named days plus that substitute day and that in-between
        ' day. In 2023, January 1 is a Sunday, so January 2 is the substitute.
        Assert.Equal(18, hol.Count)
        Assert.Equal("振替休日", New Clscalender().RuleHolidays(2023)(New Date(2023, 1, 2)))
    End Sub

    Private Function WriteCsv(ByVal name As String, ByVal ParamArray lines() As String) As String
        ' The CSV goes beside the library's assembly, in code page 932, with the header row first.
        ' RawFileList is expected to list it from there.
        Dim file As String = Path.Combine(Path.GetDirectoryName(GetType(Clscalender).Assembly.Location), name)
        IO.File.WriteAllLines(file, {"国民の祝日・休日月日,国民の祝日・休日名称"}.Concat(lines), Encoding.GetEncoding(932))
        Return file
    End Function

    <Fact>
    Public Sub HolidayCsvLoadsWithItsYearRangeUnlessNoDataIsChosen()
        ' The file covers years 2024 to 2026. In 2025 it has only two dates, and its 2026-05-06
        ' entry is named 休日 rather than 振替休日.
        Dim file As String = WriteCsv("test_syukujitsu.csv", "2024/1/1,元日", "2025/1/1,元日", "2025/11/24,休日", "2026/5/6,休日")
        Try
            Dim cal As New Clscalender
            Assert.Contains("test_syukujitsu.csv", cal.RawFileList)
            cal.SyujituRawFile = "test_syukujitsu.csv"
            Assert.Equal(2024, cal.RawMinYear)
            Assert.Equal(2026, cal.RawMaxYear)
            ' With the file chosen, 2025 holds exactly its two listed days, not the rule-computed
            ' set.
            Assert.Equal("休日", cal.Holidays(2025)(New Date(2025, 11, 24)))
            Assert.Equal(2, cal.Holidays(2025).Count)
            ' With CheckRaw set, 2026 gives the 18 rule days and their names instead of the file's
            ' one entry.
            cal.CheckRaw = True
            Assert.Equal("振替休日", cal.Holidays(2026)(New Date(2026, 5, 6)))
            Assert.Equal(18, cal.Holidays(2026).Count)
        Finally
            ' The CSV is deleted in Finally, so a failed assert does not leave it behind to show
            ' up in RawFileList for other tests.
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub CalenderRecordsMonthAndYearPages()
        Dim cal As New Clscalender With {.CheckRaw = True, .RokuyouOut = True}
        ' Arguments (2026, 5, 5, True) give two pages: page 0 is the year page, holding 12月 and
        ' the era name, and page 1 is May.
        Dim pages() As String = cal.CalenderPages(2026, 5, 5, True).TalteLix.tao_PageData
        Assert.Equal(2, pages.Length)
        Assert.Contains("12月", pages(0))
        Assert.Contains("令和8年", pages(0))
        Assert.Contains("憲法記念日", pages(1))
        Assert.Contains("振替休日", pages(1))
        Assert.Contains(New ClsJapanesLunar().Rokuyou(New Date(2026, 5, 31)), pages(1))
        ' May has 31 days, so 31 must appear and no 32 may be printed.
        Assert.Contains("31", pages(1))
        Assert.DoesNotContain("32", pages(1))
        cal.RokuyouOut = False
        ' With month 0, only the year page comes out. With the last flag False, page 0 has no
        ' Rokuyou text such as 大安.
        Dim yearOnly() As String = cal.CalenderPages(2026, 0, 12, True).TalteLix.tao_PageData
        Assert.Single(yearOnly)
        Assert.DoesNotContain("大安", cal.CalenderPages(2026, 5, 5, False).TalteLix.tao_PageData(0))
    End Sub

    <Fact>
    Public Sub WindowStartsFollowsTheYearAndPrintsAMonthOnThePickedPrinter()
        Dim file As String = WriteCsv("test_window.csv", "2025/1/1,元日", "2027/1/1,元日")
        Try
            Using frm As New frmcarender
                frm.Show()
                Application.DoEvents()
                ' The window opens with PDF as its printer. Picking the test CSV narrows NumYear
                ' to the file's 2025–2027 range.
                Assert.Equal("PDF", frm.cmbprinter.Text)
                Assert.Contains("test_window.csv", frm.cmbraw.Items.Cast(Of String)())
                frm.cmbraw.SelectedItem = "test_window.csv"
                Assert.Equal(2025, frm.NumYear.Minimum)
                Assert.Equal(2027, frm.NumYear.Maximum)
                frm.NumYear.Value = 2025
                Assert.Equal("令和7年", frm.lblwareki.Text)
                frm.NumMonth1.Value = 2
                frm.NumMonth2.Value = 2
                frm.chkyear.Checked = True
                frm.cmbprinter.SelectedItem = "PDF2"
                ' PDF files for PDF2 are captured first, so only the pages from this print are
                ' counted: the year page plus February.
                Dim before() As String = PdfFiles("PDF2")
                frm.cmdprint.PerformClick()
                Assert.Equal(2, NewPdfPages(before, "PDF2"))
                frm.cmdexit.PerformClick()
                Assert.False(frm.Visible)
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub
End Class
