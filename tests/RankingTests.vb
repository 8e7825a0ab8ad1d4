''' <summary>Issue 5: the ranking for each period, written as CSV with F8.</summary>
<TestFixture>
Public Class RankingTests

    <SetUp>
    Public Sub subSetUp()
        subSettings_Reset()
        subData_Reset()
        IO.File.Delete(gstrDefFile)
    End Sub

    <Test>
    Public Sub F8_Monthly_Top3_WritesTheRankingWithSharesAndRates()
        subData_Seed()
        Dim wstrFile As String = fncTempFile("rank.csv")
        Dim wRun As New ProgramRun
        ' The queued path answers the save dialog that F8 opens.
        wRun.SaveAnswers.Enqueue(wstrFile)
        wRun.RunSteps(fncBuild(Keys.F8, "2026/05/20", "3", 3))
        Dim wstrLines() As String = fncCSV(wstrFile)

        Assert.That(wstrLines(0), [Is].EqualTo("ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ(月次)(SK3003)"))
        Assert.That(wstrLines(2), Does.StartWith("店舗／事業部,店舗名称／事業部名称,順位,ﾌﾞﾗﾝﾄﾞ,ﾌﾞﾗﾝﾄﾞ名称,売上金額＿指定期間,構成比＿指定期間,売上原価＿指定期間"))
        ' Store 1 in May: B 3000/2000, C 2000/1500, A 1000/600, D 500/100; April adds D 10000/5000.
        Assert.That(wstrLines(3), [Is].EqualTo("1,本店,1,2,ブランドB,3000,46.15,2000,47.62,66.67,1000,43.48,33.33,3000,18.18,2000,21.74,66.67,1000,13.70,33.33,0,0.00,"))
        Assert.That(wstrLines(4), Does.StartWith("1,本店,2,3,ブランドC,2000,30.77,"))
        ' Shares are of the store's May totals. Sales 1000/6500 gives 15.38, cost 600/4200 gives
        ' 14.29 and gross 400/2300 gives 17.39. The year-to-date figures add April's D: 1000/16500
        ' gives 6.06, 600/9200 gives 6.52 and 400/7300 gives 5.48.
        Assert.That(wstrLines(5), [Is].EqualTo("1,本店,3,1,ブランドA,1000,15.38,600,14.29,60.00,400,17.39,40.00,1000,6.06,600,6.52,60.00,400,5.48,40.00,700,100.00,"))
        ' Store 2 has no sales: its brands still rank, at zero.
        Assert.That(wstrLines.Where(Function(l) l.StartsWith("2,支店,")).Count(), [Is].EqualTo(3))
        ' Column 5 is the period's sales.
        Assert.That(wstrLines.Where(Function(l) l.StartsWith("2,支店,")).All(Function(l) l.Split(","c)(5) = "0"), [Is].True)
        ' Division 20 holds only brand E's sales, so every share is 100.00.
        Assert.That(wstrLines, Has.Member("20,西事業部,1,5,ブランドE,4000,100.00,3000,100.00,75.00,1000,100.00,25.00,4000,100.00,3000,100.00,75.00,1000,100.00,25.00,0,0.00,"))
        ' Store 2 adds nothing, so division 10's brand B row repeats store 1's 3000 and 46.15.
        Assert.That(wstrLines.Where(Function(l) l.StartsWith("10,東事業部,1,2,ブランドB,3000,46.15,")).Count(), [Is].EqualTo(1))
        ' The all-stores block is last. E's 4000 out of the combined May sales of 6500 + 4000 =
        ' 10500 gives 38.10.
        Assert.That(wstrLines(wstrLines.Length - 3), Does.StartWith(",店舗合計,1,5,ブランドE,4000,38.10,"))
        ' Three heading lines come first, then six groups of three ranks: stores 1 to 3, divisions
        ' 10 and 20, and the all-stores total.
        Assert.That(wstrLines.Length, [Is].EqualTo(3 + 6 * 3))
        Assert.That(wRun.SaveProposed, [Is].EqualTo(New String() {"ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ_SK3003.csv"}))

        ' After F1 the settings keep the folder last written, and it is offered next time.
        Dim wstrSettings As String = IO.File.ReadAllText(gstrCommonFile, gencSJIS)
        ' The folder of the written file is stored as the last CSV path.
        Assert.That(wstrSettings, Does.Contain("<XmlCSV_WRITE_PATHLast>" & IO.Path.GetDirectoryName(wstrFile) & "</XmlCSV_WRITE_PATHLast>"))
        Assert.That(wstrSettings, Does.Contain("<Xml担当者>00001</Xml担当者>"))
    End Sub

    <Test>
    Public Sub EachPeriod_TakesItsOwnRange_AndYearToDateRunsFromTheFiscalYearStart()
        ' 2026/08/20 is a Thursday; the fiscal year starts in April, months close at month end.
        DB("INSERT INTO TENPO VALUES (1, 1, '本店', 10)")
        DB("INSERT INTO MAKER VALUES (1, 1, 'ブランドA')")
        DB("INSERT INTO KISETU VALUES (1, 1, '春夏')")
        DB("INSERT INTO SYOHN (KAISYA, CD, NM, MAKER, KISETU) VALUES (1, 101, '商品1', 1, 1)")
        ' Each sale is a different power of ten, so the summed figure shows exactly which dates a
        ' period counted.
        For Each wobjSale In {({20260820, 1}), ({20260817, 10}), ({20260803, 100}), ({20260710, 1000}), ({20260510, 10000}), ({20260331, 100000}), ({20260821, 1000000})}
            subSales(1, wobjSale(0), 101, wobjSale(1), 0)
        Next
        Dim wstrFiles As New List(Of String)
        Dim wRun As New ProgramRun
        Dim wSteps As New List(Of Func(Of Boolean))
        ' Six builds each open a save dialog, so six answers are queued in order.
        For intPeriod As Integer = 1 To 6
            wstrFiles.Add(fncTempFile("period" & intPeriod & ".csv"))
            wRun.SaveAnswers.Enqueue(wstrFiles.Last)
        Next
        For intPeriod As Integer = 1 To 5
            wSteps.Add(fncBuild(Keys.F8, "2026/08/20", "1", intPeriod))
        Next
        ' Period 6 takes its range from the From and To fields, 8/03 to 8/21, rather than from the
        ' base date.
        wSteps.Add(Function()
                       gFrmプリント範囲.txt日付To.Text = "2026/08/21"
                       Return fncBuild(Keys.F8, "2026/08/03", "1", 6)()
                   End Function)
        wRun.RunSteps(wSteps.ToArray())

        ' The digits trace the dates counted. Period 1 takes 8/20 only. Period 2 adds 8/17, period
        ' 3 adds 8/03, period 4 adds 7/10 and period 5 adds 5/10. The range period sums 8/21 +
        ' 8/03 + 8/17 + 8/20 = 1000111. None takes 3/31, which falls before the April start.
        Dim wstrExpected() As String = {"1", "11", "111", "1111", "11111", "1000111"}
        ' The range's year to date runs up to its From date.
        Dim wstrYear() As String = {"11111", "11111", "11111", "11111", "11111", "11100"}
        For intPeriod As Integer = 0 To 5
            ' Column 5 is the period's sales and column 13 the year-to-date sales.
            Dim wstrLine() As String = fncCSV(wstrFiles(intPeriod)).First(Function(l) l.StartsWith("1,本店,1,1,")).Split(","c)
            Assert.That(wstrLine(5), [Is].EqualTo(wstrExpected(intPeriod)), "period " & (intPeriod + 1))
            ' Year to date for periods 1 to 5 runs from April to 8/20, giving 11111. For the range
            ' it stops at 8/03, giving 100 + 1000 + 10000 = 11100.
            Assert.That(wstrLine(13), [Is].EqualTo(wstrYear(intPeriod)), "period " & (intPeriod + 1))
        Next
    End Sub

    <Test>
    Public Sub Worst_NoCostColumns_AndOneOutputLevel()
        subData_Seed()
        Dim wstrSettings As String = IO.File.ReadAllText(gstrCommonFile, gencSJIS)
        ' A cost display setting of 0 drops the cost columns from the output.
        IO.File.WriteAllText(gstrCommonFile, wstrSettings.Replace("<Xml下代表示>1</Xml下代表示>", "<Xml下代表示>0</Xml下代表示>"), gencSJIS)
        Dim wstrFile As String = fncTempFile("worst.csv")
        Dim wRun As New ProgramRun
        wRun.SaveAnswers.Enqueue(wstrFile)
        wRun.RunSteps(Function()
                   ' rbn1_2 ranks from the lowest sales. Unticking the first two levels leaves
                   ' only the all-stores total.
                   gFrmプリント範囲.rbn1_2.Checked = True
                   gFrmプリント範囲.chk1_1.Checked = False
                   gFrmプリント範囲.chk1_2.Checked = False
                   Return True
               End Function, fncBuild(Keys.F8, "2026/05/20", "3", 3))
        Dim wstrLines() As String = fncCSV(wstrFile)

        Assert.That(wstrLines(2), [Is].EqualTo("店舗／事業部,店舗名称／事業部名称,順位,ﾌﾞﾗﾝﾄﾞ,ﾌﾞﾗﾝﾄﾞ名称,売上金額＿指定期間,構成比＿指定期間,粗利金額＿指定期間,構成比＿指定期間, 粗利率＿指定期間,売上金額＿当年累計,構成比＿当年累計,粗利金額＿当年累計,構成比＿当年累計,粗利率＿当年累計,在庫金額＿当年累計,構成比＿当年累計"))
        ' Only the all-stores total, lowest May sales first: D 500, A 1000, C 2000.
        Assert.That(wstrLines.Skip(3).Select(Function(l) l.Split(","c)(3)), [Is].EqualTo(New String() {"4", "1", "3"}))
        ' D's 500 of 10500 gives 4.76. Gross 400 of 3300 gives 12.12, and 400/500 gives 80.00.
        ' Year to date, 10500 of 20500 gives 51.22, and gross 5400 of 8300 gives 65.06.
        Assert.That(wstrLines(3), [Is].EqualTo(",店舗合計,1,4,ブランドD,500,4.76,400,12.12,80.00,10500,51.22,5400,65.06,51.43,0,0.00,"))
    End Sub

    <Test>
    Public Sub NoSalesAndNoBrands_Message15AndNoFileDialog()
        ' A store with no brands and no sales leaves nothing to rank.
        DB("INSERT INTO TENPO VALUES (1, 1, '本店', 10)")
        Dim wRun As New ProgramRun
        wRun.RunSteps(fncBuild(Keys.F8, "2026/05/20", "3", 3))
        Assert.That(wRun.Messages, [Is].EqualTo(New String() {"該当するデータがありません。"}))
        Assert.That(wRun.SaveProposed, [Is].Empty)
    End Sub

    <Test>
    Public Sub FileDialog_CancelShows21_AndAWrongExtensionShows22_NothingWritten()
        subData_Seed()
        Dim wstrFile As String = fncTempFile("rank.txt")
        Dim wstrMsg As New List(Of String)
        Dim wRun As New ProgramRun
        ' Nothing answers the first save dialog as a cancel. The second answer is a name without
        ' the .csv extension.
        wRun.SaveAnswers.Enqueue(Nothing)
        wRun.SaveAnswers.Enqueue(wstrFile)
        Dim fncMsg As Func(Of Boolean) = fncFooterMsg(wstrMsg)
        ' Each build is followed by a step that reads the footer message it left.
        wRun.RunSteps(fncBuild(Keys.F8, "2026/05/20", "3", 3), fncMsg, fncBuild(Keys.F8, "2026/05/20", "3", 3), fncMsg)
        Assert.That(wstrMsg, [Is].EqualTo(New String() {"ファイル名の入力がありません。", "ファイル名に不備があります。（CSV）"}))
        Assert.That(IO.File.Exists(wstrFile), [Is].False)
    End Sub

    <Test>
    Public Sub ItemsWithFlag1_NarrowTheSalesToTheirRanges()
        subData_Seed()
        Dim wRun As New ProgramRun
        ' A run with no steps writes the default screen definition, which is then edited.
        wRun.RunSteps()
        ' 大分類 (product n: n) 2 to 4 and 品番 (product n: Hn) H1 to H3 leave brands B and C.
        Dim wstrDef As String = IO.File.ReadAllText(gstrDefFile, gencSJIS)
        wstrDef = wstrDef.Replace("大分類*:     ,0000,", "大分類*:     ,0001,").Replace("品番*: 　　　　,0000,", "品番*: 　　　　,0001,")
        IO.File.WriteAllText(gstrDefFile, wstrDef, gencSJIS)
        Dim wstrFile As String = fncTempFile("flag1.csv")
        wRun = New ProgramRun
        wRun.SaveAnswers.Enqueue(wstrFile)
        wRun.RunSteps(Function()
                         gFrmプリント範囲.txt大分類From.Text = "2"
                         gFrmプリント範囲.txt大分類To.Text = "4"
                         gFrmプリント範囲.txt品番From.Text = "H1"
                         gFrmプリント範囲.txt品番to.Text = "H3"
                         Return True
                     End Function, fncBuild(Keys.F8, "2026/05/20", "3", 3))
        Dim wstrLines() As String = fncCSV(wstrFile)
        ' Only B and C remain, so the shares are out of 5000: 3000 gives 60.00.
        Assert.That(wstrLines(3), Does.StartWith("1,本店,1,2,ブランドB,3000,60.00,"))
        Assert.That(wstrLines(4), Does.StartWith("1,本店,2,3,ブランドC,2000,40.00,"))
    End Sub

End Class
