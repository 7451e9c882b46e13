''' <summary>
''' Reads month, day, year start and leap month for a date from a JapaneseLunisolarCalendar. Rokuyou
''' combines these values: it moves months at or after the leap month back by one, then uses (month
''' + day) Mod 6 as an index into RokuyouName.
''' </summary>
Public Class ClsJapanesLunar
    Private ReadOnly lunar As System.Globalization.JapaneseLunisolarCalendar
    Private ReadOnly RokuyouName() As String
    Public Sub New()
        lunar = New System.Globalization.JapaneseLunisolarCalendar()
        Me.RokuyouName = New String() {"大安", "赤口", "先勝", "友引", "先負", "仏滅"}
    End Sub
    ''' <summary>
    ''' 旧暦の月を返す 1-13 の値
    ''' </summary>
    ''' <param name="theday"></param>
    ''' <returns></returns>
    ''' 
    Public Function LunarMonth(theday As Date) As Integer
        Return lunar.GetMonth(theday)
    End Function
    ''' <summary>
    ''' 旧暦の日付を返す 1--30 の値
    ''' </summary>
    ''' <param name="theday"></param>
    ''' <returns></returns>
    Public Function LunarDay(theday As Date) As Integer
        Return lunar.GetDayOfMonth(theday)
    End Function
    ''' <summary>
    '''   旧暦年の開始日
    ''' </summary>
    ''' <param name="theday"></param>
    ''' <returns></returns>
    Public Function FirstDayOfYear(theday As Date) As Date
        ' Steps back GetDayOfYear - 1 days, so a date that is day 40 of its lunar year moves back
        ' 39 days to day 1.
        Return lunar.AddDays(theday, 1 - lunar.GetDayOfYear(theday))
    End Function
    ''' <summary>
    ''' 閏月(１月から次の閏まで)
    ''' </summary>
    ''' <param name="theday"></param>
    ''' <returns></returns>
    Public Function LeapMonth(theday As Date) As Integer
        Dim yearFirst As Date = FirstDayOfYear(theday)
        ' Year and era are read from the year's first day; GetLeapMonth returns 0 when that year
        ' has no leap month.
        Return lunar.GetLeapMonth(lunar.GetYear(yearFirst), lunar.GetEra(yearFirst))
    End Function
    ''' <summary>
    ''' `六曜
    ''' </summary>
    ''' <param name="theday"></param>
    ''' <returns></returns>
    Public Function Rokuyou(theday As Date) As String
        Dim ndate As Integer
        Dim LunMonth As Integer = LunarMonth(theday)
        Dim LunDay As Integer = LunarDay(theday)
        Dim LeapMon As Integer = LeapMonth(theday)
        If LeapMon > 0 Then
            ' GetMonth numbers every month from the leap month onward one higher; with leap month
            ' 5, month 5 is the leap fourth month and becomes 4.
            If LeapMon > LunMonth Then
            Else
                LunMonth = LunMonth - 1I
            End If
            ' 旧暦の閏前月を一か月前の名前にする(慣習)
        End If
        ndate = LunMonth + LunDay
        ' Leap month 5 and lunar day 1 give (4 + 1) Mod 6 = 5, which selects 仏滅; the index is 0-5,
        ' matching the six names.
        ndate = ndate Mod 6I
        Return RokuyouName(ndate)
    End Function
End Class
