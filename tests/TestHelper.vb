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
            mstrCommon = IO.File.ReadAllText(gstrCommonFile, gencSJIS).Replace("Database=sk3003;", "Database=sk3003_test;")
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
        ''' <summary>Runs after the program's own Load, before the dialog opens.</summary>
        Public AfterLoad As Action
        Public Done As Boolean

        Private mintStep As Integer
        Private mblnBusy As Boolean

        Public Sub Run(Optional ByVal intSeconds As Integer = 120)
            subGlobals_Reset()
            Dim wFrm As New mFrmSK3003
            If AfterLoad IsNot Nothing Then
                AddHandler wFrm.Load, Sub(s, e) AfterLoad()
            End If
            Dim wdteEnd As Date = Now.AddSeconds(intSeconds)
            Dim wTimer As New Timer With {.Interval = 50}
            AddHandler wTimer.Tick, Sub(s, e)
                                        subDialogs_Answer()
                                        If mblnBusy Then Exit Sub
                                        If Now > wdteEnd Then
                                            wTimer.Stop()
                                            Application.Exit()
                                            Exit Sub
                                        End If
                                        If mintStep >= Steps.Count Then Exit Sub
                                        mblnBusy = True
                                        Try
                                            If Steps(mintStep)() Then mintStep += 1
                                        Finally
                                            mblnBusy = False
                                        End Try
                                    End Sub
            wTimer.Start()
            Application.Run(wFrm)
            wTimer.Stop()
            Done = mintStep >= Steps.Count
        End Sub

        Private Sub subDialogs_Answer()
            For Each wForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                Select Case wForm.GetType().Name
                    Case "MessageBoxForm"
                        Messages.Add(CStr(wForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(wForm)))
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
