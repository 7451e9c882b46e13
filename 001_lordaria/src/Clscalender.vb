Imports System.IO
Imports System.Text

''' <summary>
''' カレンダー: 祝日 (祝日法データ CSV、または令和の祝日法の規定)、元号、六曜を付けて、
''' 月のページと年のページを TALTELIX で印刷する
''' </summary>
Public Class Clscalender
    Private ReadOnly m_lunar As New ClsJapanesLunar
    Private ReadOnly m_font As New TALTELIX.ClsFont
    Private ReadOnly m_brush As New TALTELIX.Tao_brush
    ''' <summary>
    ''' Replaced wholesale by SyujituRawFile. While it is empty, Holidays ignores it and computes
    ''' the holidays by rule for any year.
    ''' </summary>
    Private m_rawholiday As New Dictionary(Of Date, String)     '祝日法データ
    ''' <summary>
    ''' Years of the first and last date read by SyujituRawFile. They stay 0 until a file is set. A
    ''' file with no parsable dates sets them to 9999 and 1, because RawRange leaves its start
    ''' values in place.
    ''' </summary>
    Private m_rawmin As Integer
    Private m_rawmax As Integer

    Private Const FONT_NAME As String = "ＭＳ ゴシック"
    Private ReadOnly WeekName() As String = {"日", "月", "火", "水", "木", "金", "土"}
    ''' <summary>
    ''' Newest era first, kept parallel to EraName. WarekiYearName takes the first start year not
    ''' above the given year, so this descending order is required.
    ''' </summary>
    Private ReadOnly EraStart() As Integer = {2019, 1989, 1926, 1912, 1868}
    Private ReadOnly EraName() As String = {"令和", "平成", "昭和", "大正", "明治"}
    '六曜の暦の範囲
    Private ReadOnly LunarMin As New Date(1960, 1, 28)
    ''' <summary>
    ''' MonthPage prints a rokuyou only for days inside this range, both ends included.
    ''' </summary>
    Private ReadOnly LunarMax As New Date(2050, 1, 22)

    ''' <summary>
    ''' True: 祝日法データを使わず、令和の祝日法の規定で祝日を決める
    ''' </summary>
    Public Property CheckRaw As Boolean
    ''' <summary>
    ''' 各日の六曜を印刷する
    ''' </summary>
    Public Property RokuyouOut As Boolean
    ''' <summary>
    ''' Handed to ClsPrint for the paper orientation. YearPage also reads it to choose 4 columns in
    ''' landscape and 3 in portrait.
    ''' </summary>
    Public Property PaperOrient As TALTELIX.TalteLix.taoPaperOrient = TALTELIX.TalteLix.taoPaperOrient.ePortrait

    ''' <summary>
    ''' 印刷するプリンター名 (ClsPrint.PrinterName)
    ''' </summary>
    Public Property PrinterName As String
        Get
            ' The value is Shared in ClsPrint, so every Clscalender instance reads and writes the
            ' same printer name.
            Return ClsPrint.PrinterName
        End Get
        Set(ByVal value As String)
            ClsPrint.PrinterName = value
        End Set
    End Property

#Region "祝日法データ"
    ''' <summary>
    ''' プログラムのフォルダーにある祝日法データ (CSV) のファイル名、新しいデータが先
    ''' </summary>
    Public ReadOnly Property RawFileList As String()
        Get
            Dim names As New List(Of String)
            Dim lastdays As New List(Of Date)
            Dim first, last As Date
            ' Each CSV in the program folder is read in full just to find its last date. Files
            ' with no parsable date line are left out of the list.
            For Each f As String In Directory.GetFiles(My.Application.Info.DirectoryPath, "*.csv")
                Dim days As Dictionary(Of Date, String) = RawRead(f)
                If days.Count = 0 Then Continue For
                RawRange(days, first, last)
                '最後の日の新しい順に並べる
                Dim ndx As Integer = 0
                ' This is an insertion sort on last date, newest first. It walks past every entry
                ' whose last date is equal or later, so files with equal last dates keep the order
                ' GetFiles returned them in.
                While ndx < lastdays.Count AndAlso lastdays(ndx) >= last
                    ndx += 1
                End While
                ' names and lastdays are inserted at the same index, so the two lists stay
                ' parallel.
                names.Insert(ndx, Path.GetFileName(f))
                lastdays.Insert(ndx, last)
            Next
            Return names.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' 祝日法データを読む (内閣府の CSV: Shift_JIS、見出し行、yyyy/m/d,名称)
    ''' </summary>
    Public WriteOnly Property SyujituRawFile As String
        Set(ByVal value As String)
            Dim first, last As Date
            ' RawRead combines the value with the program folder. Path.Combine returns the second
            ' path unchanged when it is rooted, so a bare name from RawFileList or a full path
            ' both work.
            m_rawholiday = RawRead(value)
            RawRange(m_rawholiday, first, last)
            m_rawmin = first.Year
            m_rawmax = last.Year
        End Set
    End Property

    Public ReadOnly Property RawMinYear As Integer
        Get
            Return m_rawmin
        End Get
    End Property

    Public ReadOnly Property RawMaxYear As Integer
        Get
            Return m_rawmax
        End Get
    End Property

    Private Function RawRead(ByVal FileName As String) As Dictionary(Of Date, String)
        Dim days As New Dictionary(Of Date, String)
        ' Code page 932 is Shift_JIS. Every line is read at once.
        Dim lines() As String = File.ReadAllLines(Path.Combine(My.Application.Info.DirectoryPath, FileName), Encoding.GetEncoding(932))
        For Each line As String In lines
            Dim fld() As String = line.Split(","c)
            Dim day As Date
            ' The heading line and any malformed line fail TryParseExact and are skipped. "M/d"
            ' accepts one- or two-digit months and days. A date that appears twice keeps the name
            ' from its later line.
            If fld.Length >= 2 AndAlso Date.TryParseExact(fld(0).Trim, "yyyy/M/d", Globalization.CultureInfo.InvariantCulture,
                                                          Globalization.DateTimeStyles.None, day) Then
                days(day) = fld(1).Trim
            End If
        Next
        Return days
    End Function

    ''' <summary>
    ''' データの最初の日と最後の日
    ''' </summary>
    Private Sub RawRange(ByVal days As Dictionary(Of Date, String), ByRef first As Date, ByRef last As Date)
        ' These start values are replaced by the first key. With no keys they come back unchanged.
        first = Date.MaxValue
        last = Date.MinValue
        For Each day As Date In days.Keys
            If day < first Then first = day
            If day > last Then last = day
        Next
    End Sub
#End Region

#Region "元号と祝日"
    ''' <summary>
    ''' 西暦年の元号 (明治から令和、1年は元年): 2019 → 令和元年
    ''' </summary>
    Public Function WarekiYearName(ByVal year As Integer) As String
        ' The era is chosen by year alone. For example, 1989 gives 1989−1989+1 = 1, so the result
        ' is "平成元年". 2024 gives 2024−2019+1 = 6, so the result is "令和6年". Years before 1868 give
        ' "".
        For i As Integer = 0 To EraStart.Length - 1
            If year >= EraStart(i) Then
                Dim n As Integer = year - EraStart(i) + 1
                Return EraName(i) & If(n = 1, "元", n.ToString) & "年"
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' その年の祝日と名称: 祝日法データから、CheckRaw かデータがないときは令和の規定から
    ''' </summary>
    Friend Function Holidays(ByVal year As Integer) As Dictionary(Of Date, String)
        ' Rule holidays are used when CheckRaw is set or no data is loaded, whatever years the
        ' data covers. A loaded file that lacks the year yields an empty dictionary.
        If CheckRaw OrElse m_rawholiday.Count = 0 Then Return RuleHolidays(year)
        Dim days As New Dictionary(Of Date, String)
        For Each h As KeyValuePair(Of Date, String) In m_rawholiday
            ' Add cannot collide, because the source dictionary's keys are already unique.
            If h.Key.Year = year Then days.Add(h.Key, h.Value)
        Next
        Return days
    End Function

    ''' <summary>
    ''' 令和の祝日法の規定による祝日: 固定日、ハッピーマンデー、春分・秋分の日、国民の休日、振替休日
    ''' </summary>
    Friend Function RuleHolidays(ByVal year As Integer) As Dictionary(Of Date, String)
        Dim days As New Dictionary(Of Date, String)
        ' Each entry is "month/day" followed directly by the name, with no separator after the
        ' day.
        Dim fixedday() As String = {"1/1元日", "2/11建国記念の日", "2/23天皇誕生日", "4/29昭和の日", "5/3憲法記念日",
                                    "5/4みどりの日", "5/5こどもの日", "8/11山の日", "11/3文化の日", "11/23勤労感謝の日"}
        For Each f As String In fixedday
            Dim md() As String = f.Split("/"c)
            ' Val reads only the leading digits. For "2/11建国記念の日", md(1) is "11建国記念の日" and dd =
            ' 11, so Substring(2) leaves "建国記念の日".
            Dim dd As Integer = CInt(Val(md(1)))
            days(New Date(year, CInt(md(0)), dd)) = md(1).Substring(dd.ToString.Length)
        Next
        days(NthMonday(year, 1, 2)) = "成人の日"
        days(NthMonday(year, 7, 3)) = "海の日"
        days(NthMonday(year, 9, 3)) = "敬老の日"
        days(NthMonday(year, 10, 2)) = "スポーツの日"
        ' Worked example for 2024: 20.8431 + 0.242194×44 = 31.4996, whose floor is 31. Subtracting
        ' floor(44/4) = 11 gives March 20.
        days(New Date(year, 3, EquinoxDay(year, 20.8431))) = "春分の日"
        days(New Date(year, 9, EquinoxDay(year, 23.2488))) = "秋分の日"
        '前日と翌日が祝日の日は国民の休日
        For Each day As Date In New List(Of Date)(days.Keys)
            Dim nextday As Date = day.AddDays(1)
            If Not days.ContainsKey(nextday) AndAlso days.ContainsKey(nextday.AddDays(1)) Then days(nextday) = "国民の休日"
        Next
        '日曜の祝日は、その後の祝日でない最初の日が振替休日
        For Each day As Date In New List(Of Date)(days.Keys)
            If day.DayOfWeek <> DayOfWeek.Sunday Then Continue For
            Dim sub1 As Date = day.AddDays(1)
            While days.ContainsKey(sub1)
                sub1 = sub1.AddDays(1)
            End While
            days(sub1) = "振替休日"
        Next
        Return days
    End Function

    Private Function NthMonday(ByVal year As Integer, ByVal month As Integer, ByVal n As Integer) As Date
        Dim first As New Date(year, month, 1)
        ' (8 − DayOfWeek) Mod 7 is the number of days to the first Monday. For January 2024, the
        ' 1st is a Monday, giving 0 + 7×1, so the second Monday is January 8.
        Return first.AddDays((8 - CInt(first.DayOfWeek)) Mod 7 + 7 * (n - 1))
    End Function

    Private Function EquinoxDay(ByVal year As Integer, ByVal baseday As Double) As Integer
        ' Math.Floor applies to the whole sum, and the year term uses floating division before its
        ' floor. Years before 1980 give negative terms that floor downward.
        Return CInt(Math.Floor(baseday + 0.242194 * (year - 1980)) - Math.Floor((year - 1980) / 4))
    End Function
#End Region

#Region "印刷"
    ''' <summary>
    ''' 印刷する: m1 か m2 が 0 なら年カレンダーだけ、そうでなければ m1 から m2 までの月 (mm なら年カレンダーを先に)
    ''' </summary>
    Public Sub Calender(ByVal yy As Short, ByVal m1 As Integer, ByVal m2 As Integer, ByVal mm As Boolean)
        CalenderPages(yy, m1, m2, mm).Print()
    End Sub

    ''' <summary>
    ''' ページを記録した ClsPrint
    ''' </summary>
    Friend Function CalenderPages(ByVal yy As Integer, ByVal m1 As Integer, ByVal m2 As Integer, ByVal mm As Boolean) As ClsPrint
        Dim prn As New ClsPrint(PaperOrient)
        Dim tl As TALTELIX.TalteLix = prn.TalteLix
        ' When either month is 0, only the year page is recorded and mm is ignored.
        If m1 = 0 OrElse m2 = 0 Then
            YearPage(tl, yy)
        Else
            If mm Then
                YearPage(tl, yy)
                ' TalteLix starts with one empty page, so a new page is opened only between pages,
                ' never before the first.
                tl.tao_NewPage()
            End If
            For m As Integer = m1 To m2
                If m > m1 Then tl.tao_NewPage()
                MonthPage(tl, yy, m)
            Next
        End If
        Return prn
    End Function

    ''' <summary>
    ''' 月のページ: 年と元号、月、曜日の枠、祝日名、六曜
    ''' </summary>
    Private Sub MonthPage(ByVal tl As TALTELIX.TalteLix, ByVal yy As Integer, ByVal mm As Integer)
        Dim W As Single = tl.talteLixableWidth
        Dim H As Single = tl.talteLixableHeight
        ' Holidays is rebuilt for every page, so a change to CheckRaw or the data applies to the
        ' next page drawn.
        Dim hol As Dictionary(Of Date, String) = Holidays(yy)
        tl.tao_String(yy & "年　" & WarekiYearName(yy), 0, 0, 0, 0, FontData(14, FontStyle.Bold))
        tl.tao_String(mm & "月", W / 2, 0, 1, 0, FontData(28, FontStyle.Bold))
        Dim first As New Date(yy, mm, 1)
        ' DayOfWeek puts Sunday at 0, which matches WeekName's column 0. lead is the number of
        ' blank cells before day 1.
        Dim lead As Integer = CInt(first.DayOfWeek)
        Dim days As Integer = Date.DaysInMonth(yy, mm)
        ' Weeks needed, rounded up. A 31-day month starting on Saturday gives (6+31+6)\7 = 6. A
        ' 28-day February starting on Sunday gives 4.
        Dim rows As Integer = (lead + days + 6) \ 7
        Dim top As Single = 20
        Dim headH As Single = 8
        Dim cw As Single = W / 7
        ' Below the 20 mm title band and the 8 mm weekday header, the remaining height is shared
        ' equally by the week rows.
        Dim rh As Single = (H - top - headH) / rows
        Dim widths(6) As Single
        For c As Integer = 0 To 6
            widths(c) = cw
            tl.tao_String(WeekName(c), c * cw + cw / 2, top + headH / 2, 1, 1, FontData(11, FontStyle.Bold), BrushData(WeekColor(c)))
        Next
        For d As Integer = 1 To days
            Dim day As New Date(yy, mm, d)
            Dim cell As Integer = lead + d - 1
            Dim x As Single = (cell Mod 7) * cw
            Dim y As Single = top + headH + (cell \ 7) * rh
            Dim clr As Color = DayColor(day, hol)
            ' DayColor is red for Sundays and holidays and blue for Saturdays, so those cells get
            ' a pale fill. The fill is recorded before the grid, which is drawn over it.
            If clr <> Color.Black Then tl.tao_FillRectangle(x, y, cw, rh, BrushData(If(clr = Color.Red, Color.MistyRose, Color.LightCyan)))
            tl.tao_String(d.ToString, x + 1.5F, y + 1, 0, 0, FontData(18, FontStyle.Bold), BrushData(clr))
            If hol.ContainsKey(day) Then tl.tao_String(hol(day), x + 1.5F, y + 10, 0, 0, FontData(8, FontStyle.Regular), BrushData(Color.Red))
            If RokuyouOut AndAlso day >= LunarMin AndAlso day <= LunarMax Then
                ' Horizon 2 anchors the rokuyou's far edge 1.5 mm inside the cell's right side.
                tl.tao_String(m_lunar.Rokuyou(day), x + cw - 1.5F, y + 1, 2, 0, FontData(8, FontStyle.Regular))
            End If
        Next
        ' heights has rows+1 entries: the weekday header followed by each week. widths has 7
        ' columns.
        Dim heights(rows) As Single
        heights(0) = headH
        For r As Integer = 1 To rows
            heights(r) = rh
        Next
        tl.tao_Table(0, top, widths, heights, tl.tao_Pen.BlackPenData(0.3F))
    End Sub

    ''' <summary>
    ''' 年のページ: 12 か月 (縦 3 列、横 4 列)
    ''' </summary>
    Private Sub YearPage(ByVal tl As TALTELIX.TalteLix, ByVal yy As Integer)
        Dim W As Single = tl.talteLixableWidth
        Dim H As Single = tl.talteLixableHeight
        Dim hol As Dictionary(Of Date, String) = Holidays(yy)
        tl.tao_String(yy & "年　" & WarekiYearName(yy), W / 2, 0, 1, 0, FontData(20, FontStyle.Bold))
        ' Twelve months must divide evenly: 4 columns give 3 rows, and 3 columns give 4 rows,
        ' through 12 \ cols.
        Dim cols As Integer = If(PaperOrient = TALTELIX.TalteLix.taoPaperOrient.eLandscape, 4, 3)
        Dim top As Single = 14
        Dim bw As Single = W / cols
        Dim bh As Single = (H - top) / (12 \ cols)
        ' Each month block loses 6 mm of width. Its height, less 11 mm for the month title, is
        ' split into 7 rows: the weekday header plus up to six weeks.
        Dim cw As Single = (bw - 6) / 7
        Dim rh As Single = (bh - 11) / 7
        For mm As Integer = 1 To 12
            Dim bx As Single = ((mm - 1) Mod cols) * bw + 3
            Dim by As Single = top + ((mm - 1) \ cols) * bh + 2
            tl.tao_String(mm & "月", bx, by, 0, 0, FontData(12, FontStyle.Bold))
            For c As Integer = 0 To 6
                tl.tao_String(WeekName(c), bx + c * cw + cw / 2, by + 7 + rh / 2, 1, 1, FontData(8, FontStyle.Regular), BrushData(WeekColor(c)))
            Next
            tl.tao_Line(bx, by + 7 + rh, bx + 7 * cw, by + 7 + rh)
            Dim lead As Integer = CInt(New Date(yy, mm, 1).DayOfWeek)
            For d As Integer = 1 To Date.DaysInMonth(yy, mm)
                Dim cell As Integer = lead + d - 1
                Dim x As Single = bx + (cell Mod 7) * cw + cw / 2
                ' Row 0 holds the weekday names, so week rows start at 1 + cell \ 7, each centred
                ' in its cell.
                Dim y As Single = by + 7 + (1 + cell \ 7) * rh + rh / 2
                tl.tao_String(d.ToString, x, y, 1, 1, FontData(9, FontStyle.Regular), BrushData(DayColor(New Date(yy, mm, d), hol)))
            Next
        Next
    End Sub

    ''' <summary>
    ''' 日曜と祝日は赤、土曜は青
    ''' </summary>
    Private Function DayColor(ByVal day As Date, ByVal hol As Dictionary(Of Date, String)) As Color
        ' A holiday stays red even on a Saturday, overriding the weekday's blue.
        If hol.ContainsKey(day) Then Return Color.Red
        Return WeekColor(CInt(day.DayOfWeek))
    End Function

    Private Function WeekColor(ByVal week As Integer) As Color
        ' The numbering follows DayOfWeek: 0 is Sunday and 6 is Saturday.
        If week = 0 Then Return Color.Red
        If week = 6 Then Return Color.Blue
        Return Color.Black
    End Function

    Private Function FontData(ByVal size As Single, ByVal style As FontStyle) As String
        Return m_font.FontData(FONT_NAME, size, style)
    End Function

    Private Function BrushData(ByVal clr As Color) As String
        Return m_brush.SolidBrushData(clr)
    End Function
#End Region
End Class
