''' <summary>Issue 4: the pick lists of stores, seasons and departments narrow the ranking.</summary>
<TestFixture>
Public Class PickListTests

    <SetUp>
    Public Sub subSetUp()
        subSettings_Reset()
        subData_Reset()
        subData_Seed()
        IO.File.Delete(gstrDefFile)
    End Sub

    ''' <summary>
    ''' Opens each pick list with its button, unticks the given entries (by position) and presses OK
    ''' (or Cancel), then builds the May ranking (top 3) as CSV and returns its lines.
    ''' </summary>
    Private Function fncPick(ByVal ParamArray objPick() As Object) As String()
        Dim wstrFile As String = fncTempFile("pick.csv")
        Dim wRun As New ProgramRun
        Dim wintPick As Integer = 0
        wRun.SaveAnswers.Enqueue(wstrFile)
        wRun.OnForm = Sub(wForm)
                          Dim wlst As CheckedListBox = fncControls(wForm).OfType(Of CheckedListBox).First()
                          For Each intI As Integer In CType(objPick(wintPick + 1), Integer())
                              wlst.SetItemChecked(intI, False)
                          Next
                          fncControls(wForm).OfType(Of Button).First(Function(b) b.Name = CStr(objPick(wintPick + 2))).PerformClick()
                          wintPick += 3
                      End Sub
        Dim wSteps As New List(Of Func(Of Boolean))
        For i As Integer = 0 To objPick.Length - 1 Step 3
            Dim wstrButton As String = CStr(objPick(i))
            wSteps.Add(Function()
                           fncControls(gFrmプリント範囲).OfType(Of Button).First(Function(b) b.Name = wstrButton).PerformClick()
                           Return True
                       End Function)
        Next
        wSteps.Add(fncBuild(Keys.F8, "2026/05/20", "3", 3))
        wRun.RunSteps(wSteps.ToArray())
        Return fncCSV(wstrFile)
    End Function

    <Test>
    Public Sub TwoOfThreeStores_OnlyThoseStoresAndTheirTotals_CancelDiscards()
        ' Cancel after unticking store 1, then OK after unticking store 3.
        Dim wstrLines() As String = fncPick("btn店舗選択", New Integer() {0}, "btnCancel", "btn店舗選択", New Integer() {2}, "btnOK")
        Assert.That(wstrLines.Where(Function(l) l.StartsWith("1,本店,")).Count(), [Is].EqualTo(3))
        Assert.That(wstrLines.Where(Function(l) l.StartsWith("2,支店,")).Count(), [Is].EqualTo(3))
        Assert.That(wstrLines.Any(Function(l) l.StartsWith("3,") Or l.StartsWith("20,")), [Is].False)
        Assert.That(wstrLines.Where(Function(l) l.StartsWith("10,東事業部,")).Count(), [Is].EqualTo(3))
        Assert.That(wstrLines.First(Function(l) l.StartsWith(",店舗合計,1,")), Does.StartWith(",店舗合計,1,2,ブランドB,3000,46.15,"))
    End Sub

    <Test>
    Public Sub OneSeason_OnlyItsProductsSales()
        ' Season 1 (春夏) holds the products of brands B and D only.
        Dim wstrLines() As String = fncPick("btn季節選択", New Integer() {1}, "btnOK")
        Assert.That(wstrLines(3), Does.StartWith("1,本店,1,2,ブランドB,3000,85.71,"))
        Assert.That(wstrLines(4), Does.StartWith("1,本店,2,4,ブランドD,500,14.29,"))
        Assert.That(wstrLines.First(Function(l) l.StartsWith(",店舗合計,1,")), Does.StartWith(",店舗合計,1,2,ブランドB,3000,85.71,"))
    End Sub

    <Test>
    Public Sub DepartmentWithFlag10_GetsAButtonAndItsTicksNarrow()
        Call New ProgramRun().RunSteps()
        Dim wstrDef As String = IO.File.ReadAllText(gstrDefFile, gencSJIS)
        IO.File.WriteAllText(gstrDefFile, wstrDef.Replace("部門*:         ,0000,", "部門*:         ,0010,"), gencSJIS)

        ' Department 2 holds brand B's product.
        Dim wstrLines() As String = fncPick("btn部門選択", New Integer() {1}, "btnOK")
        Assert.That(wstrLines(3), Does.StartWith("1,本店,1,3,ブランドC,2000,57.14,"))
        Assert.That(wstrLines.Any(Function(l) l.Contains(",ブランドB,3000,")), [Is].False)
    End Sub

End Class
