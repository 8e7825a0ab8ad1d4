''' <summary>
''' Date ranges for the report periods. Each range runs from the start of the week, closing month,
''' fiscal quarter or fiscal year that holds the base date up to mintEndDate. Dates are yyyymmdd.
''' </summary>
Public Class cls日付管理
    ''' <summary>First day of the week, 1 = Sunday … 7 = Saturday as Weekday gives.</summary>
    Public mint週開始 As Integer
    ''' <summary>First month of the fiscal year.</summary>
    Public mint期首 As Integer
    ''' <summary>Closing day of a month; 0 or 31 is the month end.</summary>
    Public mint締日 As Integer
    Public mintStartDate As Integer
    Public mintEndDate As Integer

    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer
    Public mintStart４半日付 As Integer
    Public mintEnd４半日付 As Integer
    Public mintStart年日付 As Integer
    Public mintEnd年日付 As Integer

    ''' <summary>The week that holds the base date.</summary>
    Public Function Fnc日付範囲取得() As Boolean
        Dim wdteBase As Date = fnc日付(mintStartDate)
        mintStart週日付 = fnc数値(wdteBase.AddDays(-((Weekday(wdteBase) - mint週開始 + 7) Mod 7)))
        mintEnd週日付 = mintEndDate
        Return True
    End Function

    ''' <summary>
    ''' The closing month, fiscal quarter and fiscal year that hold the base date. A closing month is
    ''' named by the month it closes in; with closing day 20 the month 5 runs from 04/21 to 05/20.
    ''' </summary>
    Public Function Fnc年月範囲取得() As Boolean
        Dim wdteBase As Date = fnc日付(mintStartDate)
        Dim wdteMonth As Date = New Date(wdteBase.Year, wdteBase.Month, 1)
        If wdteBase > fnc締日付(wdteMonth) Then
            wdteMonth = wdteMonth.AddMonths(1)
        End If

        ' Closing months since the first one of the fiscal year.
        Dim wintMonths As Integer = (wdteMonth.Month - mint期首 + 12) Mod 12

        mintStart月日付 = fnc数値(fnc締日付(wdteMonth.AddMonths(-1)).AddDays(1))
        mintStart４半日付 = fnc数値(fnc締日付(wdteMonth.AddMonths(-(wintMonths Mod 3) - 1)).AddDays(1))
        mintStart年日付 = fnc数値(fnc締日付(wdteMonth.AddMonths(-wintMonths - 1)).AddDays(1))
        mintEnd月日付 = mintEndDate
        mintEnd４半日付 = mintEndDate
        mintEnd年日付 = mintEndDate
        Return True
    End Function

    ''' <summary>The closing date of the month that starts on dteMonth.</summary>
    Private Function fnc締日付(ByVal dteMonth As Date) As Date
        Dim wdteLast As Date = dteMonth.AddMonths(1).AddDays(-1)
        If mint締日 = 0 Or mint締日 >= wdteLast.Day Then
            Return wdteLast
        End If
        Return New Date(dteMonth.Year, dteMonth.Month, mint締日)
    End Function

    Private Function fnc日付(ByVal intDate As Integer) As Date
        Return New Date(intDate \ 10000, (intDate \ 100) Mod 100, intDate Mod 100)
    End Function

    Private Function fnc数値(ByVal dteDate As Date) As Integer
        Return CInt(Format(dteDate, "yyyyMMdd"))
    End Function
End Class
