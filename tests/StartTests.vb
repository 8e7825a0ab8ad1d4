''' <summary>Issue 2: the start through mFrmSK3003's own Load and Shown.</summary>
<TestFixture>
Public Class StartTests

    <SetUp>
    Public Sub subSetUp()
        ' Each test starts with the common settings pointing at the test database, emptied
        ' business tables, and no definition file, so the program must write its defaults.
        subSettings_Reset()
        subData_Reset()
        IO.File.Delete(gstrDefFile)
    End Sub

    <Test>
    Public Sub Start_OpensTheRangeDialogWithTitleAndHeader()
        Dim wstrCaption As String = Nothing
        Dim wstrHeader() As String = Nothing
        ' RunSteps waits for the range dialog, runs this step, then presses F1 to end, and fails
        ' unless every step completed.
        Dim wRun As ProgramRun = New ProgramRun().RunSteps(Function()
                                                                wstrCaption = gFrmプリント範囲.Text
                                                                ' The header array is copied while the dialog is
                                                                ' open, so later changes to the form's array do not
                                                                ' reach the assertions.
                                                                wstrHeader = CType(gFrmプリント範囲.CntHP.mcntHP_NAME.Clone(), String())
                                                                Return True
                                                            End Function)

        Assert.That(wstrCaption, [Is].EqualTo("SK3003ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ"))
        Assert.That(wstrHeader(0), Does.StartWith("ﾌﾞ ﾗ ﾝ ﾄﾞ"))
        Assert.That(wstrHeader(4), [Is].EqualTo("1"))
        Assert.That(wstrHeader(6), [Is].EqualTo("1"))
        Assert.That(wstrHeader(8), [Is].EqualTo("00001"))
        Assert.That(wRun.Messages, [Is].Empty)
    End Sub

    <Test>
    Public Sub MissingDefinitionFile_IsWrittenWithDefaults_AndAnEditedOneIsRead()
        Dim wstrCaption As String = Nothing
        Call New ProgramRun().RunSteps()
        Assert.That(IO.File.Exists(gstrDefFile), [Is].True)

        Dim wstrDef As String = IO.File.ReadAllText(gstrDefFile, gencSJIS)
        ' Swapping the default title text proves the second run reads the edited file rather than
        ' its defaults.
        IO.File.WriteAllText(gstrDefFile, wstrDef.Replace("ﾌﾞ ﾗ ﾝ ﾄﾞ 別 売 上 ﾗ ﾝ ｷ ﾝ ｸﾞ", "ﾌﾞﾗﾝﾄﾞ順位表"), gencSJIS)
        Call New ProgramRun().RunSteps(Function()
                                      wstrCaption = gFrmプリント範囲.Text
                                      Return True
                                  End Function)
        Assert.That(wstrCaption, [Is].EqualTo("SK3003ﾌﾞﾗﾝﾄﾞ順位表"))
    End Sub

    <Test>
    Public Sub BadDefinitionFile_ShowsMessage90AndEnds()
        IO.File.WriteAllText(gstrDefFile, "<XmlData><Xml名称>", gencSJIS)
        Dim wblnShown As Boolean = False
        Dim wRun As New ProgramRun
        wRun.Steps.Add(Function()
                           ' Or keeps the flag True once the dialog has been seen on any tick.
                           wblnShown = wblnShown Or fncDialogShown()
                           ' Returning False repeats this step on every tick, so the run ends only
                           ' when the program exits or after 15 seconds.
                           Return False
                       End Function)
        wRun.Run(15)
        Assert.That(wRun.Messages, [Is].EqualTo(New String() {"画面定義ファイルに誤りがあります。"}))
        Assert.That(wblnShown, [Is].False)
    End Sub

End Class
