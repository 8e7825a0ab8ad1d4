''' <summary>
''' The range dialog, the real user interface of the report. mFrmSK3003 hands over the screen
''' definitions (gudt項目Data, the check box and radio button groups) and the footer key settings
''' before ShowDialog; the dialog lays itself out from them on Load, checks what is typed, and
''' reports every box, tick and function key back through its events. Box numbers in the events
''' are the C_…F/C_…T numbers of mFrmSK3003: item k has From 2k-1 and To 2k.
''' </summary>
Public Class Frmプリント範囲

#Region "定数"
    Const C_F中止 As Integer = 3
    Const C_F担当 As Integer = 13

    Const C_店舗 As Integer = 1
    Const C_年月 As Integer = 2
    Const C_日付 As Integer = 3
    Const C_部門 As Integer = 6
    Const C_仕入先 As Integer = 7
    Const C_メーカー As Integer = 8
    Const C_品番 As Integer = 16
    Const C_季節 As Integer = 19
    Const C_年月日 As Integer = 20

    Const C_項目Max As Integer = 20
    Const C_ボックスMax As Integer = 6

    ''' <summary>The From box starts this far right of the item's PosX, after the name.</summary>
    Const C_名称幅 As Integer = 130
#End Region

#Region "イベント"
    Public Event Frmプリント範囲_ShownGo()
    Public Event Frmプリント範囲_Out(ByVal e As Integer)
    Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
    Public Event Frmプリント範囲_Lost(ByVal e As Integer)
    Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Disp_New_Go()
#End Region

#Region "変数"
    Public mstr画面定義_File As String
    Public gudtCommandData() As udtCommandData
    Public gudtチェックボックス項目Data() As udtボックス項目Data
    Public gudtラジオボックス項目Data() As udtボックス項目Data
    Public gudt項目Data() As udt項目Data

    ''' <summary>Enable state of function keys 1 to 24 (13 to 24 are Shift+F1 to Shift+F12).</summary>
    Public Fkey(24) As Boolean

    ''' <summary>Set by a caller to skip the check of the next box that is left.</summary>
    Public mblnChk_Cancel As Boolean
    ''' <summary>True while any box holds a wrong value.</summary>
    Public mblnERR_On As Boolean

    ''' <summary>The operator; starts as the global one and changes with Shift+F1.</summary>
    Public glngIni担当者 As Long
    Public gobjCommDB As clsCommDB.mclsCommDB
    Public mcnnMate As System.Data.OracleClient.OracleConnection

    Public gFrm店舗選択 As New Frm店舗選択
    Public gFrm部門選択 As New Frm部門選択
    Public gFrm仕入選択 As New Frm仕入選択
    Public gFrmメーカー選択 As New Frmメーカー選択
    Public gFrm季節選択 As New Frm季節選択

    ' Controls of item k (1 to 20); a 選択 button only for the items with a pick list.
    Private mlbl名称(C_項目Max) As Label
    Private mtxtFrom(C_項目Max) As NnsTextBox.NnsTextBox
    Private mlblKara(C_項目Max) As Label
    Private mtxtTo(C_項目Max) As NnsTextBox.NnsTextBox
    Private mbtn選択(C_項目Max) As Button

    Private mgrpChk(2) As GroupBox
    Private mgrpRbn(2) As GroupBox
    Private mchk(2, C_ボックスMax) As CheckBox
    Private mrbn(2, C_ボックスMax) As RadioButton

    ' Initial text and error state of box n (1 to 40).
    Private mstrInit(C_項目Max * 2) As String
    Private mblnErr(C_項目Max * 2) As Boolean

    ''' <summary>True while the dialog fills its own boxes, so no change events are raised.</summary>
    Private mblnInit As Boolean
#End Region

    Public Sub New()

        InitializeComponent()

        mlbl名称 = New Label() {Nothing, lbl店舗, lbl年月, lbl日付, lbl大分類, lbl分類, lbl部門, lbl仕入先, lblメーカー, lbl商品, lbl得意先,
                                lbl担当者, lblクラス, lbl委託, lblレポート, lblレジ, lbl品番, lblカラー, lblサイズ, lbl季節, lbl年月日}
        mtxtFrom = New NnsTextBox.NnsTextBox() {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From,
                                txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From,
                                txtレポートFrom, txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From}
        mlblKara = New Label() {Nothing, lbl店舗Kara, lbl年月Kara, lbl日付Kara, lbl大分類Kara, lbl分類Kara, lbl部門Kara, lbl仕入先Kara,
                                lblメーカーKara, lbl商品Kara, lbl得意先Kara, lbl担当者Kara, lblクラスKara, lbl委託Kara, lblレポートKara,
                                lblレジKara, lbl品番Kara, lblカラーKara, lblサイズKara, lbl季節Kara, lbl年月日Kara}
        mtxtTo = New NnsTextBox.NnsTextBox() {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To,
                                txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To,
                                txtレポートTo, txtレジTo, txt品番to, txtカラーTo, txtサイズTo, txt季節To, txt年月日To}
        mbtn選択(C_店舗) = btn店舗選択
        mbtn選択(C_部門) = btn部門選択
        mbtn選択(C_仕入先) = btn仕入先選択
        mbtn選択(C_メーカー) = btnメーカー選択
        mbtn選択(C_季節) = btn季節選択

        mgrpChk(1) = grpChk1
        mgrpChk(2) = grpChk2
        mgrpRbn(1) = grpRbn1
        mgrpRbn(2) = grpRbn2

        Dim wchk() As CheckBox = {chk1_1, chk1_2, chk1_3, chk1_4, chk1_5, chk1_6, chk2_1, chk2_2, chk2_3, chk2_4, chk2_5, chk2_6}
        Dim wrbn() As RadioButton = {rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6, rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6}
        For i As Integer = 0 To 11
            mchk(i \ C_ボックスMax + 1, i Mod C_ボックスMax + 1) = wchk(i)
            mrbn(i \ C_ボックスMax + 1, i Mod C_ボックスMax + 1) = wrbn(i)
            AddHandler wchk(i).CheckedChanged, AddressOf chk_CheckedChanged
            AddHandler wrbn(i).CheckedChanged, AddressOf rbn_CheckedChanged
        Next

        For k As Integer = 1 To C_項目Max
            For Each wtxt As NnsTextBox.NnsTextBox In New NnsTextBox.NnsTextBox() {mtxtFrom(k), mtxtTo(k)}
                AddHandler wtxt.Enter, AddressOf txt_Enter
                AddHandler wtxt.Leave, AddressOf txt_Leave
                AddHandler wtxt.TextChanged, AddressOf txt_TextChanged
            Next
            If mbtn選択(k) IsNot Nothing Then
                AddHandler mbtn選択(k).Click, AddressOf btn選択_Click
            End If
        Next

        ' The report shows its progress in this footer.
        gcntFP = Me.CntFP

    End Sub

#Region "画面表示"
    Private Sub Frmプリント範囲_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        gcntFP = Me.CntFP
        glngIni担当者 = mdlSK3003.glngIni担当者

        ' The pick lists are read now, every entry selected, so a report can be built without
        ' opening them.
        subPickList_Load()

        sub項目_Layout()
        sub画面_Init()

    End Sub

    Private Sub Frmプリント範囲_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RaiseEvent Frmプリント範囲_ShownGo()
    End Sub

    ''' <summary>
    ''' Places every item, check box group and radio button group as its definition says. Flag 0
    ''' hides an item; Flag 10 or 11 shows the name and a 選択 button when the item has a pick list;
    ''' any other flag shows the name, the From box, "～" and the To box at PosX/PosY.
    ''' </summary>
    Private Sub sub項目_Layout()

        If gudt項目Data Is Nothing Then
            Exit Sub
        End If

        For k As Integer = 1 To Math.Min(C_項目Max, gudt項目Data.GetUpperBound(0))

            With gudt項目Data(k)

                Dim wblnShow As Boolean = (.mintFlag <> 0)
                Dim wblnPick As Boolean = wblnShow And (.mintFlag = 10 Or .mintFlag = 11) And (mbtn選択(k) IsNot Nothing)
                Dim wblnBox As Boolean = wblnShow And Not wblnPick

                mlbl名称(k).Text = If(.mstrName, "").Trim()
                mlbl名称(k).Location = New Point(.mintPosX, .mintPosY + 1)
                mlbl名称(k).Visible = wblnShow

                ' Dates are typed as yyyy/MM/dd or yyyy/MM, so their boxes take at least that many.
                Dim wintMax As Integer = .mintNnsMaxByte
                Select Case k
                    Case C_年月
                        wintMax = Math.Max(wintMax, 7)
                    Case C_日付, C_年月日
                        wintMax = Math.Max(wintMax, 10)
                End Select
                If wintMax <= 0 Then
                    wintMax = 10
                End If
                Dim wintWidth As Integer = Math.Max(40, wintMax * 8 + 10)

                mtxtFrom(k).MaxLength = wintMax
                mtxtFrom(k).Location = New Point(.mintPosX + C_名称幅, .mintPosY)
                mtxtFrom(k).Size = New Size(wintWidth, mtxtFrom(k).Height)
                mtxtFrom(k).Visible = wblnBox
                mtxtFrom(k).TabStop = (.mintTabStop <> 0)
                mtxtFrom(k).TabIndex = .mintIndex * 4

                mlblKara(k).Location = New Point(mtxtFrom(k).Right + 2, .mintPosY + 1)
                mlblKara(k).Visible = wblnBox

                mtxtTo(k).MaxLength = wintMax
                mtxtTo(k).Location = New Point(mlblKara(k).Right + 2, .mintPosY)
                mtxtTo(k).Size = New Size(wintWidth, mtxtTo(k).Height)
                mtxtTo(k).Visible = wblnBox
                mtxtTo(k).TabStop = (.mintTabStop <> 0)
                mtxtTo(k).TabIndex = .mintIndex * 4 + 1

                If mbtn選択(k) IsNot Nothing Then
                    mbtn選択(k).Location = New Point(.mintPosX + C_名称幅, .mintPosY - 1)
                    mbtn選択(k).Visible = wblnPick
                    mbtn選択(k).TabIndex = .mintIndex * 4 + 2
                End If

                ' A fixed processing store cannot be changed.
                If k = C_店舗 And gintIni処理店舗 <> 99999 Then
                    mtxtFrom(k).Enabled = False
                    mtxtTo(k).Enabled = False
                    If mbtn選択(k) IsNot Nothing Then
                        mbtn選択(k).Enabled = False
                    End If
                End If

                mstrInit(k * 2 - 1) = fnc初期値(k, False)
                mstrInit(k * 2) = fnc初期値(k, True)

            End With
        Next

        For g As Integer = 1 To 2
            subGroup_Layout(mgrpChk(g), gudtチェックボックス項目Data, g, True)
            subGroup_Layout(mgrpRbn(g), gudtラジオボックス項目Data, g, False)
        Next

    End Sub

    Private Sub subGroup_Layout(ByVal grp As GroupBox, ByVal udtData() As udtボックス項目Data, ByVal intG As Integer, ByVal blnChk As Boolean)

        If udtData Is Nothing OrElse udtData.GetUpperBound(0) < intG Then
            grp.Visible = False
            Exit Sub
        End If

        With udtData(intG)
            grp.Text = If(.mstrGbxNm, "").Trim()
            grp.Location = New Point(.mintLocationX, .mintLocationY)
            grp.Size = New Size(.mintSizeWidth, .mintSizeHeight)
            grp.Visible = (.mintFlag <> 0)
            grp.TabIndex = 900 + intG * 10 + If(blnChk, 0, 5)
        End With

        For i As Integer = 1 To C_ボックスMax
            Dim wblnFlag As Boolean, wintX As Integer, wintY As Integer, wstrNm As String = "", wblnChk As Boolean
            subBox_Get(udtData(intG), i, wblnFlag, wintX, wintY, wstrNm, wblnChk)

            Dim wctl As ButtonBase
            If blnChk Then
                wctl = mchk(intG, i)
            Else
                wctl = mrbn(intG, i)
            End If
            wctl.Text = If(wstrNm, "").Trim()
            wctl.Location = New Point(wintX, wintY)
            wctl.Visible = wblnFlag
        Next

    End Sub

    ''' <summary>Reads box i (1 to 6) of a check box or radio button group definition.</summary>
    Private Sub subBox_Get(ByVal udt As udtボックス項目Data, ByVal i As Integer, ByRef blnFlag As Boolean, ByRef intX As Integer,
                           ByRef intY As Integer, ByRef strNm As String, ByRef blnChk As Boolean)
        With udt
            Select Case i
                Case 1
                    blnFlag = .mblnchkNm1Flag : intX = .mintchkNm1_X : intY = .mintchkNm1_Y : strNm = .mstrchkNm1 : blnChk = .mblnchkNm1_Chk
                Case 2
                    blnFlag = .mblnchkNm2Flag : intX = .mintchkNm2_X : intY = .mintchkNm2_Y : strNm = .mstrchkNm2 : blnChk = .mblnchkNm2_Chk
                Case 3
                    blnFlag = .mblnchkNm3Flag : intX = .mintchkNm3_X : intY = .mintchkNm3_Y : strNm = .mstrchkNm3 : blnChk = .mblnchkNm3_Chk
                Case 4
                    blnFlag = .mblnchkNm4Flag : intX = .mintchkNm4_X : intY = .mintchkNm4_Y : strNm = .mstrchkNm4 : blnChk = .mblnchkNm4_Chk
                Case 5
                    blnFlag = .mblnchkNm5Flag : intX = .mintchkNm5_X : intY = .mintchkNm5_Y : strNm = .mstrchkNm5 : blnChk = .mblnchkNm5_Chk
                Case 6
                    blnFlag = .mblnchkNm6Flag : intX = .mintchkNm6_X : intY = .mintchkNm6_Y : strNm = .mstrchkNm6 : blnChk = .mblnchkNm6_Chk
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The initial text of a box: the database date for 年月 (yyyy/MM), 日付 and 年月日 (yyyy/MM/dd),
    ''' the text bounds for 品番, the processing store when it is fixed, otherwise InitFrom/InitTo.
    ''' </summary>
    Private Function fnc初期値(ByVal k As Integer, ByVal blnTo As Boolean) As String

        With gudt項目Data(k)
            Select Case k
                Case C_年月
                    Return fnc開始日付().ToString("yyyy/MM", Globalization.CultureInfo.InvariantCulture)
                Case C_日付, C_年月日
                    Return fnc開始日付().ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
                Case C_品番
                    Return If(blnTo, If(.mstrInitTo, ""), If(.mstrInitFrom, ""))
                Case C_店舗
                    If gintIni処理店舗 <> 99999 Then
                        Return CStr(gintIni処理店舗)
                    End If
            End Select
            Return CStr(If(blnTo, .mlngInitTo, .mlngInitFrom))
        End With

    End Function

    ''' <summary>The database date gintSTART_Date (yyyymmdd); today when it is not a date.</summary>
    Private Function fnc開始日付() As Date
        Dim wdte As Date
        If Date.TryParseExact(CStr(gintSTART_Date), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture,
                              Globalization.DateTimeStyles.None, wdte) Then
            Return wdte
        End If
        Return Date.Today
    End Function

    ''' <summary>
    ''' Puts every box, tick and radio button back to its initial value and clears the error. A
    ''' radio group takes the lowest-numbered shown button whose _Chk is set.
    ''' </summary>
    Private Sub sub画面_Init()

        mblnInit = True

        For k As Integer = 1 To C_項目Max
            If mstrInit(k * 2 - 1) IsNot Nothing Then
                mtxtFrom(k).Text = mstrInit(k * 2 - 1)
                mtxtTo(k).Text = mstrInit(k * 2)
            End If
        Next

        For n As Integer = 0 To C_項目Max * 2
            mblnErr(n) = False
        Next
        mblnERR_On = False

        For g As Integer = 1 To 2
            If gudtチェックボックス項目Data IsNot Nothing AndAlso gudtチェックボックス項目Data.GetUpperBound(0) >= g Then
                For i As Integer = 1 To C_ボックスMax
                    Dim wblnFlag As Boolean, wintX As Integer, wintY As Integer, wstrNm As String = "", wblnChk As Boolean
                    subBox_Get(gudtチェックボックス項目Data(g), i, wblnFlag, wintX, wintY, wstrNm, wblnChk)
                    mchk(g, i).Checked = wblnChk
                Next
            End If

            If gudtラジオボックス項目Data IsNot Nothing AndAlso gudtラジオボックス項目Data.GetUpperBound(0) >= g Then
                Dim wintOn As Integer = 0
                For i As Integer = C_ボックスMax To 1 Step -1
                    Dim wblnFlag As Boolean, wintX As Integer, wintY As Integer, wstrNm As String = "", wblnChk As Boolean
                    subBox_Get(gudtラジオボックス項目Data(g), i, wblnFlag, wintX, wintY, wstrNm, wblnChk)
                    If wblnFlag And wblnChk Then
                        wintOn = i
                    End If
                Next
                For i As Integer = 1 To C_ボックスMax
                    mrbn(g, i).Checked = (i = wintOn)
                Next
            End If
        Next

        subPickList_SelAll()

        mblnInit = False

    End Sub
#End Region

#Region "選択リスト"
    Private Sub subPickList_Load()

        gFrm店舗選択.subMaster_Load(mcnnMate, gintIni会社)
        gFrm部門選択.subMaster_Load(mcnnMate, gintIni会社)
        gFrm仕入選択.subMaster_Load(mcnnMate, gintIni会社)
        gFrmメーカー選択.subMaster_Load(mcnnMate, gintIni会社)
        gFrm季節選択.subMaster_Load(mcnnMate, gintIni会社)

    End Sub

    ''' <summary>Every entry selected; with a fixed processing store only that store.</summary>
    Private Sub subPickList_SelAll()

        If gintIni処理店舗 <> 99999 Then
            gFrm店舗選択.subSel_Only(gintIni処理店舗)
        Else
            gFrm店舗選択.subSel_All(True)
        End If
        gFrm部門選択.subSel_All(True)
        gFrm仕入選択.subSel_All(True)
        gFrmメーカー選択.subSel_All(True)
        gFrm季節選択.subSel_All(True)

    End Sub

    Private Sub btn選択_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim wfrm As Frm選択 = Nothing

        If sender Is btn店舗選択 Then
            wfrm = gFrm店舗選択
        ElseIf sender Is btn部門選択 Then
            wfrm = gFrm部門選択
        ElseIf sender Is btn仕入先選択 Then
            wfrm = gFrm仕入選択
        ElseIf sender Is btnメーカー選択 Then
            wfrm = gFrmメーカー選択
        ElseIf sender Is btn季節選択 Then
            wfrm = gFrm季節選択
        End If

        If wfrm IsNot Nothing Then
            wfrm.ShowDialog(Me)
        End If

    End Sub
#End Region

#Region "入力チェック"
    ''' <summary>The box number (1 to 40) of a control, 0 when it is not one of the range boxes.</summary>
    Private Function fncBox_No(ByVal ctl As Object) As Integer
        If ctl Is Nothing Then
            Return 0
        End If
        For k As Integer = 1 To C_項目Max
            If ctl Is mtxtFrom(k) Then
                Return k * 2 - 1
            ElseIf ctl Is mtxtTo(k) Then
                Return k * 2
            End If
        Next
        Return 0
    End Function

    Private Function fncBox(ByVal n As Integer) As NnsTextBox.NnsTextBox
        Dim k As Integer = (n + 1) \ 2
        If n Mod 2 = 1 Then
            Return mtxtFrom(k)
        End If
        Return mtxtTo(k)
    End Function

    ''' <summary>
    ''' The value of box n in a comparable form (yyyymmdd or yyyymm for dates, the number, or the
    ''' 品番 text), or Nothing when the text is wrong for the item. When blnFormat is set a valid
    ''' date is rewritten as yyyy/MM/dd or yyyy/MM.
    ''' </summary>
    Private Function fncBox_Value(ByVal n As Integer, ByVal blnFormat As Boolean) As Object

        Dim k As Integer = (n + 1) \ 2
        Dim wtxt As NnsTextBox.NnsTextBox = fncBox(n)
        Dim wstrText As String = wtxt.Text.Trim()
        Dim wdte As Date
        Dim wculture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Select Case k
            Case C_年月
                If Date.TryParseExact(wstrText, New String() {"yyyy/MM", "yyyy/M", "yyyyMM"}, wculture,
                                      Globalization.DateTimeStyles.None, wdte) = False Then
                    Return Nothing
                End If
                If blnFormat Then
                    wtxt.Text = wdte.ToString("yyyy/MM", wculture)
                End If
                Return CLng(wdte.ToString("yyyyMM", wculture))

            Case C_日付, C_年月日
                If Date.TryParseExact(wstrText, New String() {"yyyy/MM/dd", "yyyy/M/d", "yyyyMMdd"}, wculture,
                                      Globalization.DateTimeStyles.None, wdte) = False Then
                    Return Nothing
                End If
                If blnFormat Then
                    wtxt.Text = wdte.ToString("yyyy/MM/dd", wculture)
                End If
                Return CLng(wdte.ToString("yyyyMMdd", wculture))

            Case C_品番
                Return wtxt.Text

            Case Else
                Dim wlng As Long
                If Long.TryParse(wstrText, Globalization.NumberStyles.None, wculture, wlng) = False Then
                    Return Nothing
                End If
                If wlng < gudt項目Data(k).mlngInitFrom Or wlng > gudt項目Data(k).mlngInitTo Then
                    Return Nothing
                End If
                Return wlng
        End Select

    End Function

    ''' <summary>
    ''' Checks box n: its own value, and that From is not above To. The partner box loses an order
    ''' error it had, since the pair is now judged again. Sets mblnERR_On and the footer message:
    ''' message 17 (or the item's Memo1) while any box is wrong.
    ''' </summary>
    Friend Function fncBox_Check(ByVal n As Integer) As Boolean

        Dim k As Integer = (n + 1) \ 2

        If n < 1 Or n > C_項目Max * 2 Or gudt項目Data Is Nothing Then
            Return True
        End If

        Dim wtxt As NnsTextBox.NnsTextBox = fncBox(n)
        Dim wintPartner As Integer = If(n Mod 2 = 1, n + 1, n - 1)

        If gudt項目Data(k).mintFlag = 0 Or wtxt.Visible = False Or wtxt.Enabled = False Then
            mblnErr(n) = False
        Else
            Dim wobjThis As Object = fncBox_Value(n, True)
            Dim wobjPartner As Object = fncBox_Value(wintPartner, False)

            mblnErr(n) = (wobjThis Is Nothing)
            mblnErr(wintPartner) = (wobjPartner Is Nothing)

            If wobjThis IsNot Nothing And wobjPartner IsNot Nothing Then
                Dim wobjFrom As Object = If(n Mod 2 = 1, wobjThis, wobjPartner)
                Dim wobjTo As Object = If(n Mod 2 = 1, wobjPartner, wobjThis)
                Dim wblnOrder As Boolean
                If k = C_品番 Then
                    wblnOrder = (String.CompareOrdinal(CStr(wobjFrom), CStr(wobjTo)) <= 0)
                Else
                    wblnOrder = (CLng(wobjFrom) <= CLng(wobjTo))
                End If
                mblnErr(n) = Not wblnOrder
            End If
        End If

        Dim wblnWasErr As Boolean = mblnERR_On
        mblnERR_On = False
        For i As Integer = 1 To C_項目Max * 2
            If mblnErr(i) Then
                mblnERR_On = True
            End If
        Next

        If mblnERR_On Then
            subMsg_Disp(fncErr_Msg(k))
        ElseIf wblnWasErr Then
            subMsg_Disp("")
        End If

        Return Not mblnErr(n)

    End Function

    Private Function fncErr_Msg(ByVal k As Integer) As String
        If gobjCommDB IsNot Nothing Then
            If gobjCommDB.FncGET_MSG(17, 17) Then
                Return gobjCommDB.mstrMsg_1
            End If
        End If
        Return If(gudt項目Data(k).mstrMemo1, "").Trim()
    End Function

    Private Sub subMsg_Disp(ByVal strMsg As String)
        CntFP.mcntFPstrMsg = strMsg
        CntFP.cntsubFP_Disp(5)
    End Sub

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim n As Integer = fncBox_No(sender)
        If n = 0 Or mblnInit Then
            Exit Sub
        End If

        RaiseEvent Frmプリント範囲_TxtIn(n)

        If mblnERR_On Then
            subMsg_Disp(fncErr_Msg((n + 1) \ 2))
        Else
            subMsg_Disp(If(gudt項目Data((n + 1) \ 2).mstrMemo1, "").Trim())
        End If

    End Sub

    Private Sub txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim n As Integer = fncBox_No(sender)
        If n = 0 Or mblnInit Then
            Exit Sub
        End If

        If mblnChk_Cancel = False Then
            fncBox_Check(n)
        End If

        RaiseEvent Frmプリント範囲_Lost(n)

        ' One cancel skips only one check.
        mblnChk_Cancel = False

    End Sub

    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim n As Integer = fncBox_No(sender)
        If n = 0 Or mblnInit Then
            Exit Sub
        End If

        RaiseEvent Frmプリント範囲_Txtchg(n)

    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mblnInit Then
            Exit Sub
        End If

        For i As Integer = 1 To C_ボックスMax
            If sender Is mchk(1, i) Then
                RaiseEvent Frmプリント範囲_Chk1Chg(i)
            ElseIf sender Is mchk(2, i) Then
                RaiseEvent Frmプリント範囲_Chk2chg(i)
            End If
        Next

    End Sub

    Private Sub rbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mblnInit Or CType(sender, RadioButton).Checked = False Then
            Exit Sub
        End If

        For i As Integer = 1 To C_ボックスMax
            If sender Is mrbn(1, i) Then
                RaiseEvent Frmプリント範囲_Rbn1Chg(i)
            ElseIf sender Is mrbn(2, i) Then
                RaiseEvent Frmプリント範囲_Rbn2Chg(i)
            End If
        Next

    End Sub
#End Region

#Region "機能キー"
    ''' <summary>Shows the enable state of keys 1 to 24 in the footer.</summary>
    Public Sub subFkey_Function()

        For i As Integer = 1 To 24
            CntFP.mcntFPintF_FUNC(i) = Fkey(i)
        Next
        CntFP.cntsubFP_Disp(1)

    End Sub

    Private Sub Frmプリント範囲_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F1 To Keys.F12
                Dim n As Integer = e.KeyCode - Keys.F1 + 1
                If e.Shift Then
                    n = n + 12
                End If
                e.Handled = True
                e.SuppressKeyPress = True
                subFkey_Exec(n)

            Case Keys.ShiftKey
                CntFP.cntsubFP_Shift(True)
        End Select

    End Sub

    Private Sub Frmプリント範囲_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Shift(False)
        End If
    End Sub

    Private Sub Frmプリント範囲_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        CntFP.cntsubFP_Shift(False)
    End Sub

    Private Sub CntFP_CntFP_FuncClick(ByVal intKey As Integer) Handles CntFP.CntFP_FuncClick
        subFkey_Exec(intKey)
    End Sub

    ''' <summary>
    ''' Runs function key n (1 to 24; 13 to 24 are Shift+F1 to Shift+F12) as the keyboard or a
    ''' footer click does: nothing when the key is off; otherwise the focused box is checked,
    ''' Frmプリント範囲_Out(n) is raised, and the dialog itself does F3 (中止) and Shift+F1 (担当者).
    ''' </summary>
    Friend Sub subFkey_Exec(ByVal n As Integer)

        If n < 1 Or n > 24 Then
            Exit Sub
        End If
        If Fkey(n) = False Then
            Exit Sub
        End If

        If n <> C_F中止 Then
            Dim wintBox As Integer = fncBox_No(Me.ActiveControl)
            If wintBox > 0 Then
                fncBox_Check(wintBox)
            End If
        End If

        RaiseEvent Frmプリント範囲_Out(n)

        If Me.IsDisposed Or Me.Visible = False Then
            Exit Sub
        End If

        Select Case n
            Case C_F中止
                sub中止()
            Case C_F担当
                Dim wstrCode As String = InputBox("担当者コードを入力してください。", "担当者", Format(glngIni担当者, "00000"))
                If wstrCode.Trim() <> "" Then
                    fnc担当者変更(wstrCode)
                End If
        End Select

        CntFP.cntsubFP_Shift((Control.ModifierKeys And Keys.Shift) = Keys.Shift)

    End Sub

    ''' <summary>F3: every field back to its initial value, the error cleared.</summary>
    Friend Sub sub中止()

        sub画面_Init()
        subMsg_Disp("")

        RaiseEvent Frmプリント範囲_Disp_New_Go()

    End Sub

    ''' <summary>
    ''' Shift+F1: looks the operator code up in TANTO. Found, it becomes the dialog's operator and
    ''' header slot 8; not found (or not a number), message 87 (17) is shown in the footer.
    ''' </summary>
    Friend Function fnc担当者変更(ByVal strCode As String) As Boolean

        Dim wlngCode As Long
        Dim wblnFound As Boolean = False

        If Long.TryParse(strCode.Trim(), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, wlngCode) = False Then
            If gobjCommDB IsNot Nothing AndAlso gobjCommDB.FncGET_MSG(17, 17) Then
                subMsg_Disp(gobjCommDB.mstrMsg_1)
            End If
            Return False
        End If

        Try
            wblnFound = gobjTanto.fncSQL_Get("SELECT CD FROM TANTO WHERE KAISYA = :KAISYA AND CD = :CD", _
                                             ":KAISYA", gintIni会社, ":CD", wlngCode).Rows.Count > 0
        Catch ex As Exception
            wblnFound = False
        End Try

        If wblnFound Then
            glngIni担当者 = wlngCode
            CntHP.mcntHP_NAME(8) = Format(wlngCode, "00000")
            CntHP.mcntHP_Disp()
            subMsg_Disp("")
        Else
            If gobjCommDB IsNot Nothing AndAlso gobjCommDB.FncGET_MSG(87, 87) Then
                subMsg_Disp(gobjCommDB.mstrMsg_1)
            End If
        End If

        Return wblnFound

    End Function
#End Region

End Class
