''' <summary>Issue 6: the ranking as a report: preview (F5), print (F6) and PDF (F7).</summary>
<TestFixture>
Public Class ReportTests

    ''' <summary>
    ''' Same reset as the other fixtures, so each test starts with default settings and an empty
    ''' database.
    ''' </summary>
    <SetUp>
    Public Sub subSetUp()
        subSettings_Reset()
        subData_Reset()
        IO.File.Delete(gstrDefFile)
    End Sub

    ''' <summary>Runs the program with the steps and ends with F1. Gives the print forms that opened; a preview is closed once its report ran.</summary>
    Private Function fncRun(ByVal wRun As ProgramRun, ByVal ParamArray objStep() As Func(Of Boolean)) As List(Of mFrmRptPrint)
        ' OnForm may see the same form more than once, so each print form is recorded only once.
        Dim wForms As New List(Of mFrmRptPrint)
        wRun.OnForm = Sub(f)
                          Dim wPrint As mFrmRptPrint = TryCast(f, mFrmRptPrint)
                          If wPrint Is Nothing Then Exit Sub
                          If Not wForms.Contains(wPrint) Then wForms.Add(wPrint)
                          ' A visible form of print type 1 is closed only after its report is set,
                          ' so the text can still be read afterwards and the run can move on.
                          If wPrint.Visible AndAlso gintPrintType = 1 AndAlso wPrint.mRptReport IsNot Nothing Then wPrint.Close()
                      End Sub
        wRun.RunSteps(objStep)
        Return wForms
    End Function

    <Test>
    Public Sub F5_PreviewsAPagePerStoreDivisionAndAllStores()
        subData_Seed()
        ' Form feeds separate the pages of the report's text.
        Dim wstrPages() As String = fncRun(New ProgramRun, fncBuild(Keys.F5, "2026/05/20", "3", 3)).Single().mRptReport.Document.GetText().Split(vbFormFeed(0))

        Assert.That(wstrPages.Length, [Is].EqualTo(6))
        Assert.That(wstrPages.Select(Function(p) p.Split(vbLf(0))(4)), [Is].EqualTo(New String() {"店舗： 1 本店", "店舗： 2 支店", "事業部： 10 東事業部", "店舗： 3 北店", "事業部： 20 西事業部", "店舗： 店舗合計"}))
        For i As Integer = 0 To 5
            ' Each page carries the title, program id, sequence and "n / 6" page count.
            Assert.That(wstrPages(i), Does.StartWith("印字日時 : ").And.Contains("ﾌﾞ ﾗ ﾝ ﾄﾞ 別 売 上 ﾗ ﾝ ｷ ﾝ ｸﾞ（月次）" & vbLf & "PGM-ID: SK3003 ").And.Contains("SEQ: 1" & vbLf & (i + 1) & " / 6 頁"))
            Assert.That(wstrPages(i), Does.Contain("基準日付:      2026/05/20 期間指定      月　次"))
            Assert.That(wstrPages(i), Does.Contain("順位 ﾌﾞﾗﾝﾄﾞ名 売上金額 構成比 売上原価 構成比 原価率 粗利金額 構成比 粗利率 在庫金額 構成比"))
        Next
        ' Store 1 in May: B 3000, C 2000, A 1000 of 6500 (D 500 is below the rank limit).
        Assert.That(wstrPages(0), Does.Contain("1 2 ブランドB 月計 3,000 46.15% 2,000 47.62% 66.67% 1,000 43.48% 33.33%"))
        ' Each brand prints two lines: the month's figures, then the cumulative figures.
        Assert.That(wstrPages(0), Does.Contain("3 1 ブランドA 月計 1,000 15.38% 600 14.29% 60.00% 400 17.39% 40.00%" & vbLf & "累計 1,000 6.06% 600 6.52% 60.00% 400 5.48% 40.00% 700 100.00%"))
        ' Each footer's share is of its own group's total.
        Assert.That(wstrPages(0), Does.EndWith("[店舗計] 1 本店 6,000 92.31% 4,100 97.62% 68.33% 1,900 82.61% 31.67%" & vbLf & "6,000 36.36% 4,100 44.57% 68.33% 1,900 26.03% 31.67% 700 100.00%"))
        ' Store 3's only sales are brand E, so its footer shares are all 100.00%.
        Assert.That(wstrPages(3), Does.Contain("[店舗計] 3 北店 4,000 100.00% 3,000 100.00% 75.00% 1,000 100.00% 25.00%"))
        Assert.That(wstrPages(4), Does.Contain("[事業部計] 20 西事業部 4,000 100.00% 3,000 100.00% 75.00%"))
        ' The top three of the all-stores total (E, B and C) make 9,000 of the 10,500 May sales,
        ' giving 85.71%. Their cost of 6,500 out of 7,200 gives 90.28%.
        Assert.That(wstrPages(5), Does.Contain("[店舗計] 店舗合計 9,000 85.71% 6,500 90.28% 72.22% 2,500 75.76% 27.78%"))
    End Sub

    <Test>
    Public Sub F5_NoCostDisplay_HidesTheCostColumns()
        subData_Seed()
        Dim wstrSettings As String = IO.File.ReadAllText(gstrCommonFile, gencSJIS)
        IO.File.WriteAllText(gstrCommonFile, wstrSettings.Replace("<Xml下代表示>1</Xml下代表示>", "<Xml下代表示>0</Xml下代表示>"), gencSJIS)
        Dim wstrText As String = fncRun(New ProgramRun, fncBuild(Keys.F5, "2026/05/20", "3", 3)).Single().mRptReport.Document.GetText()

        Assert.That(wstrText, Does.Contain("順位 ﾌﾞﾗﾝﾄﾞ名 売上金額 構成比 粗利金額 構成比 粗利率 在庫金額 構成比"))
        Assert.That(wstrText, Does.Contain("1 2 ブランドB 月計 3,000 46.15% 1,000 43.48% 33.33%"))
        ' The lines are split on both line and page breaks, skipped up to store 1's footer, and
        ' its two lines are taken.
        Dim wstrFooter() As String = wstrText.Split(vbLf(0), vbFormFeed(0)).SkipWhile(Function(l) Not l.StartsWith("[店舗計] 1 本店")).Take(2).ToArray()
        Assert.That(wstrFooter, [Is].EqualTo(New String() {"[店舗計] 1 本店 6,000 92.31% 1,900 82.61% 31.67%", "6,000 36.36% 1,900 26.03% 31.67% 700 100.00%"}))
        Assert.That(wstrText, Does.Not.Contain("売上原価"))
    End Sub

    <Test>
    Public Sub F6_PrintsOnTheDefaultPrinter()
        subData_Seed()
        ' The queue's completed jobs are recorded first, so that only the job F6 adds counts.
        Dim wstrBefore() As String = fncJobs("PDF")
        Assert.That(fncRun(New ProgramRun, fncBuild(Keys.F6, "2026/05/20", "3", 3)).Single().mexLastError, [Is].Null)
        ' Waits for a new completed job on the queue.
        Assert.That(fncNewJobs("PDF", wstrBefore), [Is].Not.Empty)
    End Sub

    <Test>
    Public Sub F7_WritesThePdfWhereTheUserChose()
        subData_Seed()
        Dim wstrFile As String = fncTempFile("report.pdf")
        Dim wRun As New ProgramRun
        wRun.SaveAnswers.Enqueue(wstrFile)
        fncRun(wRun, fncBuild(Keys.F7, "2026/05/20", "3", 3))

        ' The PDF save dialog proposes a name with an upper-case .PDF extension.
        Assert.That(wRun.SaveProposed, [Is].EqualTo(New String() {"ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ_SK3003.PDF"}))
        Dim wstrText As String = fncPdfText(wstrFile)
        Assert.That(wstrText, Does.Contain("ﾌﾞ ﾗ ﾝ ﾄﾞ 別 売 上 ﾗ ﾝ ｷ ﾝ ｸﾞ（月次）"))
        Assert.That(wstrText, Does.Contain("ブランドB"))
    End Sub

    <Test>
    Public Sub F7_CancelOrABadName_WritesNothing()
        subData_Seed()
        Dim wstrBad As String = fncTempFile("report.txt")
        Dim wstrMsgs As New List(Of String)
        Dim wRun As New ProgramRun
        wRun.SaveAnswers.Enqueue(Nothing)
        wRun.SaveAnswers.Enqueue(wstrBad)
        Dim wMsg As Func(Of Boolean) = fncFooterMsg(wstrMsgs)
        ' A cancelled dialog and a name without the .pdf extension must both stop the output.
        Dim wForms As List(Of mFrmRptPrint) = fncRun(wRun, fncBuild(Keys.F7, "2026/05/20", "3", 3), wMsg, fncBuild(Keys.F7, "2026/05/20", "3", 3), wMsg)

        Assert.That(wstrMsgs, [Is].EqualTo(New String() {"ファイル名の入力がありません。", "ファイル名に不備があります。（PDF）"}))
        ' Both attempts still opened the save dialog.
        Assert.That(wRun.SaveProposed.Count, [Is].EqualTo(2))
        Assert.That(IO.File.Exists(wstrBad), [Is].False)
        ' No print form opened, so neither attempt got as far as building the report.
        Assert.That(wForms, [Is].Empty)
    End Sub

    <Test>
    Public Sub NoData_Message15_AndNoOutput()
        Dim wRun As New ProgramRun
        ' With no data, F5 and F7 each leave message 15 and open neither a print form nor a save
        ' dialog.
        Dim wForms As List(Of mFrmRptPrint) = fncRun(wRun, fncBuild(Keys.F5, "2026/05/20", "3", 3), fncBuild(Keys.F7, "2026/05/20", "3", 3))

        Assert.That(wRun.Messages, [Is].EqualTo(New String() {"該当するデータがありません。", "該当するデータがありません。"}))
        Assert.That(wForms, [Is].Empty)
        Assert.That(wRun.SaveProposed, [Is].Empty)
    End Sub

    ''' <summary>The ids of the completed print jobs on a queue.</summary>
    Public Shared Function fncJobs(ByVal strQueue As String) As String()
        ' Each output line begins with the job id, so the first space-separated field is kept.
        Return fncProcess("lpstat", "-W completed -o " & strQueue).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries) _
            .Select(Function(l) l.Split(" "c)(0)).ToArray()
    End Function

    ''' <summary>The jobs completed on a queue since wstrBefore, waiting up to 30 s for one (CUPS prints asynchronously).</summary>
    Public Shared Function fncNewJobs(ByVal strQueue As String, ByVal wstrBefore() As String) As String()
        ' CUPS reports a job as completed only after it finishes, so the list is polled until a
        ' deadline.
        Dim wdteEnd As Date = Now.AddSeconds(30)
        Do
            Dim wstrNew() As String = fncJobs(strQueue).Except(wstrBefore).ToArray()
            ' Returns the new jobs as soon as any appear, or the still-empty list once 30 seconds
            ' have passed.
            If wstrNew.Length > 0 OrElse Now > wdteEnd Then Return wstrNew
            Threading.Thread.Sleep(500)
        Loop
    End Function

    Public Shared Function fncPdfText(ByVal strFile As String) As String
        ' The "-" argument sends pdftotext's text to standard output. The path is quoted so spaces
        ' survive.
        Return fncProcess("pdftotext", """" & strFile & """ -")
    End Function

    Private Shared Function fncProcess(ByVal strFile As String, ByVal strArgs As String) As String
        ' Redirecting standard output requires UseShellExecute to be False.
        Dim wInfo As New ProcessStartInfo(strFile, strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        Using wProc As Process = Process.Start(wInfo)
            ' Output is read to the end before waiting for exit, so a full pipe cannot block the
            ' child process.
            Dim wstrOut As String = wProc.StandardOutput.ReadToEnd()
            wProc.WaitForExit()
            Return wstrOut
        End Using
    End Function

End Class
