''' <summary>Issue 3: the range dialog built from the screen definition.</summary>
<TestFixture>
Public Class DialogTests

    ''' <summary>
    ''' The footer message that every rejected field or build leaves.
    ''' </summary>
    Private Const C_MSG17 As String = "入力に誤りがあります。"

    ''' <summary>
    ''' Deleting the screen definition means each test starts from the default layout. Tests that
    ''' edit the definition therefore run the program once first so that it is written.
    ''' </summary>
    <SetUp>
    Public Sub subSetUp()
        subSettings_Reset()
        subData_Reset()
        IO.File.Delete(gstrDefFile)
    End Sub

    ''' <summary>Runs the program with the steps, each run once, then F1.</summary>
    Private Function fncRun(ByVal wRun As ProgramRun, ByVal ParamArray objStep() As Action) As ProgramRun
        ' RunSteps takes Func(Of Boolean), so each Action is wrapped to run once and return True.
        Return wRun.RunSteps(objStep.Select(Function(wStep) New Func(Of Boolean)(Function()
                                                                                      wStep()
                                                                                      Return True
                                                                                  End Function)).ToArray())
    End Function

    <Test>
    Public Sub DefaultScreen_ShowsTheDefaultItemsGroupsAndTicks()
        fncRun(New ProgramRun, Sub()
                                   With gFrmプリント範囲
                                       Assert.That(.btn店舗選択.Visible And .btn季節選択.Visible, [Is].True)
                                       Assert.That(.txt年月From.Visible And .txt日付From.Visible And .txtレポートFrom.Visible, [Is].True)
                                       Assert.That(.txt店舗From.Visible Or .txt大分類From.Visible Or .btn部門選択.Visible, [Is].False)
                                       ' Both date fields default to today's date, so the expected
                                       ' text is built from the clock when the test runs.
                                       Assert.That(.txt日付From.Text, [Is].EqualTo(Format(Now, "yyyy/MM/dd")))
                                       Assert.That(.txt年月From.Text, [Is].EqualTo(Format(Now, "yyyy/MM")))
                                       Assert.That(.chk1_1.Checked And .chk1_2.Checked And .chk1_3.Checked, [Is].True)
                                       Assert.That(.rbn1_1.Checked And .rbn2_6.Checked, [Is].True)
                                       ' On start, focus sits on the year-month From field.
                                       Assert.That(.ActiveControl, [Is].SameAs(.txt年月From))
                                   End With
                               End Sub)
    End Sub

    <Test>
    Public Sub FirstArgument_PreselectsThePeriod()
        Dim wblnChecked As Boolean
        ' "3" must tick rbn2_3. Any other argument, such as "x", must leave the default rbn2_6
        ' ticked.
        For Each wstrArg As String In {"3", "x"}
            ' AfterLoad stores the argument in slot 1 after loading.
            Dim wRun As New ProgramRun With {.AfterLoad = Sub() gudtCommandData(1).mstrCommand = wstrArg}
            ' Checked is copied into an outer variable because the form is only reachable while
            ' the steps run.
            fncRun(wRun, Sub() wblnChecked = If(wstrArg = "3", gFrmプリント範囲.rbn2_3, gFrmプリント範囲.rbn2_6).Checked)
            Assert.That(wblnChecked, [Is].True, wstrArg)
        Next
    End Sub

    <Test>
    Public Sub WrongRankOrNoOutputLevel_StopsTheBuildWithMessage17()
        ' Seeded data means the rejections below cannot come from an empty table.
        subData_Seed()
        Dim wstrMsg As New List(Of String)
        Dim wRun As ProgramRun = fncRun(New ProgramRun, _
            Sub()
                ' Step one puts a non-numeric rank ("a") in the field and tries F8. Step two gives
                ' a valid rank of 3 but unticks all three output levels and tries F5. Both must
                ' fail with message 17.
                gFrmプリント範囲.txtレポートFrom.Focus()
                gFrmプリント範囲.txtレポートFrom.Text = "a"
                subKey(Keys.F8)
                wstrMsg.Add(gFrmプリント範囲.CntFP.mcntFPstrMsg)
            End Sub, _
            Sub()
                gFrmプリント範囲.txtレポートFrom.Text = "3"
                gFrmプリント範囲.chk1_1.Checked = False
                gFrmプリント範囲.chk1_2.Checked = False
                gFrmプリント範囲.chk1_3.Checked = False
                subKey(Keys.F5)
                wstrMsg.Add(gFrmプリント範囲.CntFP.mcntFPstrMsg)
            End Sub)
        Assert.That(wstrMsg, [Is].EqualTo(New String() {C_MSG17, C_MSG17}))
        ' No file name was proposed, so no save dialog opened. No rows in gdtbMain means the build
        ' stopped before collecting sales.
        Assert.That(wRun.SaveProposed, [Is].Empty)
        Assert.That(gdtbMain.Rows.Count, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub F3_PutsEveryFieldBack()
        Dim wstrBefore As String = Nothing
        Dim wstrAfter As String = Nothing
        ' The snapshot covers a text, a tick, a radio button and the error flag, so F3 must also
        ' clear the error that the check of "zz" raised.
        Dim fncState As Func(Of String) = Function() String.Join("|", gFrmプリント範囲.txt日付From.Text, gFrmプリント範囲.txtレポートFrom.Text, _
                                                                  gFrmプリント範囲.chk1_1.Checked, gFrmプリント範囲.rbn2_6.Checked, gFrmプリント範囲.mblnERR_On)
        fncRun(New ProgramRun, _
            Sub()
                wstrBefore = fncState()
                gFrmプリント範囲.txt日付From.Text = "2020/01/01"
                gFrmプリント範囲.txtレポートFrom.Text = "zz"
                ' Check 27 is the rank field's check, which FieldChecks_RangeOrderAndDates shows
                ' rejecting bad input.
                gFrmプリント範囲.fncBox_Check(27)
                gFrmプリント範囲.chk1_1.Checked = False
                gFrmプリント範囲.rbn2_2.Checked = True
                subKey(Keys.F3)
                wstrAfter = fncState()
            End Sub)
        Assert.That(wstrAfter, [Is].EqualTo(wstrBefore))
    End Sub

    <Test>
    Public Sub ShiftF1_ChangesTheOperator_OrShowsMessage87()
        Dim wstrHeader As New List(Of String)
        Dim wRun As New ProgramRun
        ' The first Shift+F1 is answered with "99", the second with "7".
        wRun.InputAnswers.Enqueue("99")
        wRun.InputAnswers.Enqueue("7")
        fncRun(wRun, _
            Sub()
                subKey(Keys.F1 Or Keys.Shift)
                ' The unknown code 99 leaves header item 8 at the default 00001 and shows the
                ' message. Code 7 is then shown zero-padded as 00007.
                wstrHeader.Add(gFrmプリント範囲.CntHP.mcntHP_NAME(8) & " " & gFrmプリント範囲.CntFP.mcntFPstrMsg)
            End Sub, _
            Sub()
                subKey(Keys.F1 Or Keys.Shift)
                wstrHeader.Add(gFrmプリント範囲.CntHP.mcntHP_NAME(8))
            End Sub)
        Assert.That(wstrHeader, [Is].EqualTo(New String() {"00001 該当する名称がありません。", "00007"}))
        ' The new operator is written to the common settings when the run ends with F1.
        Assert.That(IO.File.ReadAllText(gstrCommonFile, gencSJIS), Does.Contain("<Xml担当者>00007</Xml担当者>"))
    End Sub

    <Test>
    Public Sub FieldChecks_RangeOrderAndDates()
        Dim wblnErr As New List(Of Boolean)
        fncRun(New ProgramRun, _
            Sub()
                With gFrmプリント範囲
                    ' Each case gives a control, the text to enter and the check number to run.
                    ' Within each pair the first entry is bad and the second good: rank 1000,
                    ' 2026/02/30, a To date before the From date, and month 13.
                    For Each wCase In {({.txtレポートFrom, "1000", 27}), ({.txtレポートFrom, "3", 27}), ({.txt日付From, "2026/02/30", 5}), _
                                       ({.txt日付From, "2026/05/20", 5}), ({.txt日付To, "2026/05/01", 6}), ({.txt日付To, "2026/05/31", 6}), _
                                       ({.txt年月From, "2026/13", 3}), ({.txt年月From, "2026/12", 3})}
                        CType(wCase(0), TextBox).Text = CStr(wCase(1))
                        .fncBox_Check(CInt(wCase(2)))
                        wblnErr.Add(.mblnERR_On)
                    Next
                End With
            End Sub)
        ' The error flag is read after each check, so it must clear again when a good entry
        ' follows a bad one.
        Assert.That(wblnErr, [Is].EqualTo(New Boolean() {True, False, True, False, True, False, True, False}))
    End Sub

End Class
