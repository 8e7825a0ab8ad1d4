''' <summary>Issue 7: the per-report settings (Shift+F5) choose the printer F6 prints on.</summary>
<TestFixture>
Public Class SettingsTests

    <SetUp>
    Public Sub subSetUp()
        subSettings_Reset()
        subData_Reset()
        IO.File.Delete(gstrDefFile)
    End Sub

    ''' <summary>
    ''' Removing the definition again stops the saved printer from carrying into later tests.
    ''' </summary>
    <TearDown>
    Public Sub subTearDown()
        IO.File.Delete(gstrDefFile)
    End Sub

    <Test>
    Public Sub ShiftF5_ChoosesPDF2_F6PrintsThere_AndItIsKeptForTheNextStart()
        subData_Seed()
        ' The completed jobs on PDF2 are recorded first, so only the job F6 adds counts.
        Dim wstrBefore() As String = ReportTests.fncJobs("PDF2")
        Dim wRun As New ProgramRun
        ' The settings form is modal: it is operated from the dialog timer.
        wRun.OnForm = Sub(f)
                          Dim wForm As FrmSK3003_設定 = TryCast(f, FrmSK3003_設定)
                          ' Forms other than the settings form, or one not yet shown, are left
                          ' alone.
                          If wForm Is Nothing OrElse Not wForm.Visible Then Exit Sub
                          wForm.lstPrinter.SelectedItem = "PDF2"
                          wForm.btnOK.PerformClick()
                      End Sub
        wRun.RunSteps(Function()
                          subKey(Keys.F5 Or Keys.Shift)
                          Return True
                      End Function, fncBuild(Keys.F6, "2026/05/20", "3", 3))

        Assert.That(wRun.Messages, [Is].Empty)
        Assert.That(ReportTests.fncNewJobs("PDF2", wstrBefore), [Is].Not.Empty)
        ' The chosen printer is stored in the screen definition file.
        Assert.That(IO.File.ReadAllText(gstrDefFile, gencSJIS), Does.Contain("<Xmlプリンター>PDF2</Xmlプリンター>"))

        ' The next start shows the printer in the header.
        Dim strPrinter As String = Nothing
        Call New ProgramRun().RunSteps(Function()
                                      ' Header item 11 shows the printer read from the definition
                                      ' at the next start.
                                      strPrinter = gFrmプリント範囲.CntHP.mcntHP_NAME(11)
                                      Return True
                                  End Function)
        Assert.That(strPrinter, [Is].EqualTo("PDF2"))
    End Sub

End Class
