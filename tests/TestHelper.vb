''' <summary>
''' Runs the program as a user would: mFrmSK3003 starts through its own Load and Shown, and a timer
''' plays the user's steps on the range dialog, answers message boxes and file dialogs.
''' </summary>
Public Module TestHelper

    Public ReadOnly gstrTestAPL As String = Application.StartupPath
    Public ReadOnly gstrCommonFile As String = IO.Path.Combine(Application.StartupPath, "INI", "SK_COMMON.xml")
    Public ReadOnly gstrDefFile As String = IO.Path.Combine(Application.StartupPath, "INI", "SK3003_ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ.xml")
    Public ReadOnly gencSJIS As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
    Private mstrCommon As String

    ''' <summary>Puts the common settings file back, pointing at the test database.</summary>
    Public Sub subSettings_Reset()
        If mstrCommon Is Nothing Then
            mstrCommon = IO.File.ReadAllText(IO.Path.Combine(gstrTestAPL, "SK_COMMON.orig.xml"), gencSJIS).Replace("Database=sk3003;", "Database=sk3003_test;")
        End If
        IO.File.WriteAllText(gstrCommonFile, mstrCommon, gencSJIS)
    End Sub

    ''' <summary>Runs SQL on the test database with :name, value pairs.</summary>
    Public Sub DB(ByVal strSQL As String, ByVal ParamArray objPara() As Object)
        Using wcnn As New System.Data.OracleClient.OracleConnection("Host=localhost;Port=5432;Database=sk3003_test;Username=sk3003;Password=sk3003")
            wcnn.Open()
            Dim wcmd As New System.Data.OracleClient.OracleCommand(strSQL, wcnn)
            For i As Integer = 0 To objPara.Length - 1 Step 2
                wcmd.Parameters.AddWithValue(CStr(objPara(i)), objPara(i + 1))
            Next
            wcmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Empties the business tables and sets the system master (fiscal year from April, month end).</summary>
    Public Sub subData_Reset()
        DB("TRUNCATE SYSTM, TENPO, MAKER, BUMON, SIIRE, KISETU, TANTO, SNAME, SYOHN, URTZM, ZAIKO")
        DB("INSERT INTO SYSTM VALUES (1, 4, 0)")
        DB("INSERT INTO TANTO VALUES (1, 1, '担当一'), (1, 7, '担当七')")
    End Sub

    ''' <summary>
    ''' Three stores in two divisions, five brands, one product each (brand n: product 10n, season n
    ''' Mod 2 + 1, department n), sales in May 2026 and one in April, stock of brand 1 in store 1.
    ''' </summary>
    Public Sub subData_Seed()
        DB("INSERT INTO TENPO VALUES (1, 1, '本店', 10), (1, 2, '支店', 10), (1, 3, '北店', 20)")
        DB("INSERT INTO SNAME VALUES (1, 30, 10, '東事業部'), (1, 30, 20, '西事業部')")
        DB("INSERT INTO MAKER VALUES (1, 1, 'ブランドA'), (1, 2, 'ブランドB'), (1, 3, 'ブランドC'), (1, 4, 'ブランドD'), (1, 5, 'ブランドE')")
        DB("INSERT INTO BUMON VALUES (1, 1, '婦人'), (1, 2, '紳士'), (1, 3, '子供'), (1, 4, '雑貨'), (1, 5, '靴')")
        DB("INSERT INTO SIIRE VALUES (1, 1, '仕入一')")
        DB("INSERT INTO KISETU VALUES (1, 1, '春夏'), (1, 2, '秋冬')")
        For n As Integer = 1 To 5
            DB("INSERT INTO SYOHN VALUES (1, :CD, :NM, :MAKER, :N, :N, :N, 1, :N, 0, :HINBAN, :N, :N, :KISETU)", _
               ":CD", 100 + n, ":NM", "商品" & n, ":MAKER", n, ":N", n, ":HINBAN", "H" & n, ":KISETU", n Mod 2 + 1)
        Next
        subSales(1, 20260510, 101, 1000, 600)
        subSales(1, 20260511, 102, 3000, 2000)
        subSales(1, 20260512, 103, 2000, 1500)
        subSales(1, 20260513, 104, 500, 100)
        subSales(1, 20260410, 104, 10000, 5000)
        subSales(1, 20260331, 101, 99999, 1)
        subSales(1, 20260521, 101, 99999, 1)
        subSales(3, 20260515, 105, 4000, 3000)
        DB("INSERT INTO ZAIKO VALUES (1, 1, 101, 700)")
    End Sub

    Public Sub subSales(ByVal intTenpo As Integer, ByVal intHiduke As Integer, ByVal lngSyohn As Long, ByVal decUri As Decimal, ByVal decGen As Decimal)
        DB("INSERT INTO URTZM VALUES (1, :TENPO, :HIDUKE, :SYOHN, :N, :N, :N, :URKEI, :DKEI)", _
           ":TENPO", intTenpo, ":HIDUKE", intHiduke, ":SYOHN", lngSyohn, ":N", lngSyohn - 100, ":URKEI", decUri, ":DKEI", decGen)
    End Sub

    ''' <summary>A step that sets the base date, rank limit and period, then presses a key.</summary>
    Public Function fncBuild(ByVal keyData As Keys, ByVal str日付 As String, ByVal strRank As String, ByVal intPeriod As Integer) As Func(Of Boolean)
        Return Function()
                   gFrmプリント範囲.txt日付From.Text = str日付
                   gFrmプリント範囲.txtレポートFrom.Text = strRank
                   CType(fncControls(gFrmプリント範囲).First(Function(c) c.Name = "rbn2_" & intPeriod), RadioButton).Checked = True
                   subKey(keyData)
                   Return True
               End Function
    End Function

    ''' <summary>The lines of a CSV file the program wrote (Shift_JIS).</summary>
    Public Function fncCSV(ByVal strFile As String) As String()
        Return IO.File.ReadAllLines(strFile, gencSJIS)
    End Function

    Public Function fncTempFile(ByVal strName As String) As String
        Dim wstrDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "sk3003test")
        IO.Directory.CreateDirectory(wstrDir)
        Dim wstrFile As String = IO.Path.Combine(wstrDir, strName)
        IO.File.Delete(wstrFile)
        Return wstrFile
    End Function

    ''' <summary>A fresh start of the program's shared state, as a new process would have it.</summary>
    Public Sub subGlobals_Reset()
        gobjCommDB = New clsCommDB.mclsCommDB
        gobjTenpo = New clsTENPO
        gobjDbnri = New clsMaster
        gobjBunri = New clsMaster
        gobjBumon = New clsMaster
        gobjTanto = New clsMaster
        gobjSiire = New clsMaster
        gobjMaker = New clsMAKER
        gobjSyohn = New clsMaster
        gobjKmf = New clsMaster
        gobjClass = New clsMaster
        gobjSname = New clsSNAME
        gobjRegmf = New clsMaster
        gobjSystm = New clsSYSTM
        gobj日付管理 = New cls日付管理
        gFrmプリント範囲 = New Frmプリント範囲
        gFrm集計明細 = New Frm集計明細
        gFrmMs_Get = New FrmMs_Get
        mcnnMate = New System.Data.OracleClient.OracleConnection
        gdtbMain = New DataTable
        gdtbTenpoTotal = New DataTable
        gdtbSname = New DataTable
        ReDim gudt項目Data(20)
        ReDim gudtチェックボックス項目Data(2)
        ReDim gudtラジオボックス項目Data(2)
        ReDim gudt帳票ヘッダー項目Data(4)
        ReDim gudtCommandData(5)
    End Sub

    ''' <summary>One run of the program with the user's steps.</summary>
    Public Class ProgramRun
        ''' <summary>Each step runs on a timer tick once the previous one returned True.</summary>
        Public Steps As New List(Of Func(Of Boolean))
        ''' <summary>The texts of the message boxes, in order; each is answered with OK.</summary>
        Public Messages As New List(Of String)
        ''' <summary>Answers for the file dialogs in order: a full path, or Nothing to cancel.</summary>
        Public SaveAnswers As New Queue(Of String)
        ''' <summary>The names the file dialogs proposed.</summary>
        Public SaveProposed As New List(Of String)
        ''' <summary>Answers for the operator prompt (Shift+F1), in order.</summary>
        Public InputAnswers As New Queue(Of String)
        ''' <summary>Called for any other form the program opens (pick lists, settings, print form); it must close it.</summary>
        Public OnForm As Action(Of Form)
        ''' <summary>Runs after the program's own Load, before the dialog opens.</summary>
        Public AfterLoad As Action
        Public Done As Boolean

        Private mintStep As Integer
        Private mblnBusy As Boolean

        Public Sub Run(Optional ByVal intSeconds As Integer = 30)
            subGlobals_Reset()
            Dim wFrm As New mFrmSK3003
            If AfterLoad IsNot Nothing Then
                AddHandler wFrm.Load, Sub(s, e) AfterLoad()
            End If
            Dim wdteEnd As Date = Now.AddSeconds(intSeconds)
            ' Mono fires no timer while its own Tick runs, so the dialogs are answered by a second
            ' timer while a step waits in a modal dialog.
            Dim wTimerDlg As New Timer With {.Interval = 50}
            Dim wTimerStep As New Timer With {.Interval = 50}
            AddHandler wTimerDlg.Tick, Sub(s, e)
                                           subDialogs_Answer()
                                           If Now > wdteEnd Then
                                               wTimerDlg.Stop()
                                               wTimerStep.Stop()
                                               Console.WriteLine("timed out at step " & mintStep & ", open: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name & "/" & f.Text)))
                                               Application.Exit()
                                           End If
                                       End Sub
            AddHandler wTimerStep.Tick, Sub(s, e)
                                            If mblnBusy Or mintStep >= Steps.Count Then Exit Sub
                                            mblnBusy = True
                                            Try
                                                If Steps(mintStep)() Then mintStep += 1
                                            Finally
                                                mblnBusy = False
                                            End Try
                                        End Sub
            wTimerDlg.Start()
            wTimerStep.Start()
            Application.Run(wFrm)
            wTimerDlg.Stop()
            wTimerStep.Stop()
            Done = mintStep >= Steps.Count
        End Sub

        ''' <summary>Runs the program: waits for the dialog, plays the steps and ends with F1.</summary>
        Public Function RunSteps(ByVal ParamArray objStep() As Func(Of Boolean)) As ProgramRun
            Steps.Add(AddressOf fncDialogShown)
            Steps.AddRange(objStep)
            Steps.Add(Function()
                          subKey(Keys.F1)
                          Return True
                      End Function)
            Run()
            Assert.That(Done, [Is].True)
            Return Me
        End Function

        ''' <summary>Under a window manager a box may stay open after Close: it is closed again, but recorded once.</summary>
        Private mAnswered As New HashSet(Of Form)

        Private Sub subDialogs_Answer()
            For Each wForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                Select Case wForm.GetType().Name
                    Case "MessageBoxForm"
                        If mAnswered.Add(wForm) Then Messages.Add(CStr(wForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(wForm)))
                        wForm.Close()
                    Case "DialogForm"
                        Dim wName As ComboBox = fncControls(wForm).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList)
                        SaveProposed.Add(wName.Text)
                        Dim wstrAnswer As String = SaveAnswers.Dequeue()
                        If wstrAnswer Is Nothing Then
                            wForm.DialogResult = DialogResult.Cancel
                        Else
                            wName.Text = wstrAnswer
                            fncControls(wForm).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                        End If
                    Case "Form"
                        fncControls(wForm).OfType(Of TextBox).First().Text = InputAnswers.Dequeue()
                        fncControls(wForm).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                    Case "Frm店舗選択", "Frm部門選択", "Frm仕入選択", "Frmメーカー選択", "Frm季節選択", "FrmSK3003_設定", "mFrmRptPrint"
                        If OnForm IsNot Nothing Then OnForm(wForm)
                End Select
            Next
        End Sub
    End Class

    Public Function fncControls(ByVal ctl As Control) As List(Of Control)
        Dim wList As New List(Of Control)
        For Each wCtl As Control In ctl.Controls
            wList.Add(wCtl)
            wList.AddRange(fncControls(wCtl))
        Next
        Return wList
    End Function

    ''' <summary>Presses a function key on the range dialog as the keyboard would.</summary>
    Public Sub subKey(ByVal keyData As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(gFrmプリント範囲, New Object() {New KeyEventArgs(keyData)})
    End Sub

    ''' <summary>A step that records the footer message.</summary>
    Public Function fncFooterMsg(ByVal lstMsg As List(Of String)) As Func(Of Boolean)
        Return Function()
                   lstMsg.Add(gFrmプリント範囲.CntFP.mcntFPstrMsg)
                   Return True
               End Function
    End Function

    ''' <summary>A step that waits until the range dialog is shown.</summary>
    Public Function fncDialogShown() As Boolean
        Return gFrmプリント範囲 IsNot Nothing AndAlso gFrmプリント範囲.Visible
    End Function

End Module

<SetUpFixture>
Public Class TestSetUp
    <OneTimeSetUp>
    Public Sub subSetUp()
        subSettings_Reset()
    End Sub
End Class
