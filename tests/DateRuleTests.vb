''' <summary>Issue 5: the period ranges of the date manager, up to the base date.</summary>
<TestFixture>
Public Class DateRuleTests

    ''' <summary>
    ''' Builds a date manager whose From and To dates are both the base date, then runs both range
    ''' routines, so every period start and end the tests read is already filled in.
    ''' </summary>
    Private Function fnc日付管理(ByVal int基準日 As Integer, ByVal int週開始 As Integer, ByVal int期首 As Integer, ByVal int締日 As Integer) As cls日付管理
        Dim wobj As New cls日付管理 With {.mint週開始 = int週開始, .mint期首 = int期首, .mint締日 = int締日, .mintStartDate = int基準日, .mintEndDate = int基準日}
        wobj.Fnc日付範囲取得()
        wobj.Fnc年月範囲取得()
        Return wobj
    End Function

    <Test>
    Public Sub Week_StartsOnTheSettingsWeekStartDay()
        ' 2026/12/16 is a Wednesday.
        Assert.That(fnc日付管理(20261216, 1, 4, 0).mintStart週日付, [Is].EqualTo(20261213))
        Assert.That(fnc日付管理(20261216, 2, 4, 0).mintStart週日付, [Is].EqualTo(20261214))
        Assert.That(fnc日付管理(20261216, 4, 4, 0).mintStart週日付, [Is].EqualTo(20261216))
        Assert.That(fnc日付管理(20261216, 5, 4, 0).mintStart週日付, [Is].EqualTo(20261210))
        ' The week ends on the base date, not on the last day of the week.
        Assert.That(fnc日付管理(20261216, 1, 4, 0).mintEnd週日付, [Is].EqualTo(20261216))
    End Sub

    <Test>
    Public Sub ClosingMonth_RunsFromTheDayAfterTheClosingDay()
        ' With closing day 20, 5/25 falls after the close, so its month starts 5/21. 5/20 is the
        ' closing day itself, so it belongs to the month that started 4/21.
        Assert.That(fnc日付管理(20260525, 1, 4, 20).mintStart月日付, [Is].EqualTo(20260521))
        Assert.That(fnc日付管理(20260520, 1, 4, 20).mintStart月日付, [Is].EqualTo(20260421))
        ' Closing day 0 closes at month end, so the month starts on the 1st.
        Assert.That(fnc日付管理(20260525, 1, 4, 0).mintStart月日付, [Is].EqualTo(20260501))
        ' Closing day 31 closes March on 3/31, and February's close falls on 2/28, so March's
        ' month starts 3/01.
        Assert.That(fnc日付管理(20260315, 1, 4, 31).mintStart月日付, [Is].EqualTo(20260301))
        ' A closing day past the month's end closes on the last day (2026/02/28).
        Assert.That(fnc日付管理(20260305, 1, 4, 30).mintStart月日付, [Is].EqualTo(20260301))
        Assert.That(fnc日付管理(20260525, 1, 4, 20).mintEnd月日付, [Is].EqualTo(20260525))
    End Sub

    <Test>
    Public Sub QuarterAndYear_CountClosingMonthsFromTheFiscalYearStart()
        ' The fiscal year starts in April. 2027/02/10 is in the January to March quarter of the
        ' year that began 2026/04/01.
        Dim wobj As cls日付管理 = fnc日付管理(20270210, 1, 4, 0)
        Assert.That(wobj.mintStart４半日付, [Is].EqualTo(20270101))
        Assert.That(wobj.mintStart年日付, [Is].EqualTo(20260401))
        ' The quarter and the year end on the base date.
        Assert.That(wobj.mintEnd４半日付, [Is].EqualTo(20270210))
        Assert.That(wobj.mintEnd年日付, [Is].EqualTo(20270210))

        ' May is in the first quarter, so the quarter and the year start on the same day.
        wobj = fnc日付管理(20260525, 1, 4, 0)
        Assert.That(wobj.mintStart４半日付, [Is].EqualTo(20260401))
        Assert.That(wobj.mintStart年日付, [Is].EqualTo(20260401))

        ' With closing day 20, 2026/04/25 lies in the closing month of May, the second of the year.
        wobj = fnc日付管理(20260425, 1, 4, 20)
        Assert.That(wobj.mintStart４半日付, [Is].EqualTo(20260321))
        Assert.That(wobj.mintStart年日付, [Is].EqualTo(20260321))
        ' 3/20 is the closing day, so it lies in March's closing month (2/21 to 3/20), the last of
        ' the fiscal year that began 2025/03/21. Its quarter covers the January to March closing
        ' months, which begin 2025/12/21.
        wobj = fnc日付管理(20260320, 1, 4, 20)
        Assert.That(wobj.mintStart４半日付, [Is].EqualTo(20251221))
        Assert.That(wobj.mintStart年日付, [Is].EqualTo(20250321))
    End Sub

End Class
