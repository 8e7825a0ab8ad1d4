<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmプリント範囲
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CntHP = New Global.SK3003.CntHP()
        Me.CntFP = New Global.SK3003.CntFP()
        Me.lbl店舗 = New System.Windows.Forms.Label()
        Me.txt店舗From = New NnsTextBox.NnsTextBox()
        Me.lbl店舗Kara = New System.Windows.Forms.Label()
        Me.txt店舗To = New NnsTextBox.NnsTextBox()
        Me.btn店舗選択 = New System.Windows.Forms.Button()
        Me.lbl年月 = New System.Windows.Forms.Label()
        Me.txt年月From = New NnsTextBox.NnsTextBox()
        Me.lbl年月Kara = New System.Windows.Forms.Label()
        Me.txt年月To = New NnsTextBox.NnsTextBox()
        Me.lbl日付 = New System.Windows.Forms.Label()
        Me.txt日付From = New NnsTextBox.NnsTextBox()
        Me.lbl日付Kara = New System.Windows.Forms.Label()
        Me.txt日付To = New NnsTextBox.NnsTextBox()
        Me.lbl大分類 = New System.Windows.Forms.Label()
        Me.txt大分類From = New NnsTextBox.NnsTextBox()
        Me.lbl大分類Kara = New System.Windows.Forms.Label()
        Me.txt大分類To = New NnsTextBox.NnsTextBox()
        Me.lbl分類 = New System.Windows.Forms.Label()
        Me.txt分類From = New NnsTextBox.NnsTextBox()
        Me.lbl分類Kara = New System.Windows.Forms.Label()
        Me.txt分類To = New NnsTextBox.NnsTextBox()
        Me.lbl部門 = New System.Windows.Forms.Label()
        Me.txt部門From = New NnsTextBox.NnsTextBox()
        Me.lbl部門Kara = New System.Windows.Forms.Label()
        Me.txt部門To = New NnsTextBox.NnsTextBox()
        Me.btn部門選択 = New System.Windows.Forms.Button()
        Me.lbl仕入先 = New System.Windows.Forms.Label()
        Me.txt仕入先From = New NnsTextBox.NnsTextBox()
        Me.lbl仕入先Kara = New System.Windows.Forms.Label()
        Me.txt仕入先To = New NnsTextBox.NnsTextBox()
        Me.btn仕入先選択 = New System.Windows.Forms.Button()
        Me.lblメーカー = New System.Windows.Forms.Label()
        Me.txtメーカーFrom = New NnsTextBox.NnsTextBox()
        Me.lblメーカーKara = New System.Windows.Forms.Label()
        Me.txtメーカーTo = New NnsTextBox.NnsTextBox()
        Me.btnメーカー選択 = New System.Windows.Forms.Button()
        Me.lbl商品 = New System.Windows.Forms.Label()
        Me.txt商品From = New NnsTextBox.NnsTextBox()
        Me.lbl商品Kara = New System.Windows.Forms.Label()
        Me.txt商品To = New NnsTextBox.NnsTextBox()
        Me.lbl得意先 = New System.Windows.Forms.Label()
        Me.txt得意先From = New NnsTextBox.NnsTextBox()
        Me.lbl得意先Kara = New System.Windows.Forms.Label()
        Me.txt得意先To = New NnsTextBox.NnsTextBox()
        Me.lbl担当者 = New System.Windows.Forms.Label()
        Me.txt担当者From = New NnsTextBox.NnsTextBox()
        Me.lbl担当者Kara = New System.Windows.Forms.Label()
        Me.txt担当者To = New NnsTextBox.NnsTextBox()
        Me.lblクラス = New System.Windows.Forms.Label()
        Me.txtクラスFrom = New NnsTextBox.NnsTextBox()
        Me.lblクラスKara = New System.Windows.Forms.Label()
        Me.txtクラスTo = New NnsTextBox.NnsTextBox()
        Me.lbl委託 = New System.Windows.Forms.Label()
        Me.txt委託From = New NnsTextBox.NnsTextBox()
        Me.lbl委託Kara = New System.Windows.Forms.Label()
        Me.txt委託To = New NnsTextBox.NnsTextBox()
        Me.lblレポート = New System.Windows.Forms.Label()
        Me.txtレポートFrom = New NnsTextBox.NnsTextBox()
        Me.lblレポートKara = New System.Windows.Forms.Label()
        Me.txtレポートTo = New NnsTextBox.NnsTextBox()
        Me.lblレジ = New System.Windows.Forms.Label()
        Me.txtレジFrom = New NnsTextBox.NnsTextBox()
        Me.lblレジKara = New System.Windows.Forms.Label()
        Me.txtレジTo = New NnsTextBox.NnsTextBox()
        Me.lbl品番 = New System.Windows.Forms.Label()
        Me.txt品番From = New NnsTextBox.NnsTextBox()
        Me.lbl品番Kara = New System.Windows.Forms.Label()
        Me.txt品番to = New NnsTextBox.NnsTextBox()
        Me.lblカラー = New System.Windows.Forms.Label()
        Me.txtカラーFrom = New NnsTextBox.NnsTextBox()
        Me.lblカラーKara = New System.Windows.Forms.Label()
        Me.txtカラーTo = New NnsTextBox.NnsTextBox()
        Me.lblサイズ = New System.Windows.Forms.Label()
        Me.txtサイズFrom = New NnsTextBox.NnsTextBox()
        Me.lblサイズKara = New System.Windows.Forms.Label()
        Me.txtサイズTo = New NnsTextBox.NnsTextBox()
        Me.lbl季節 = New System.Windows.Forms.Label()
        Me.txt季節From = New NnsTextBox.NnsTextBox()
        Me.lbl季節Kara = New System.Windows.Forms.Label()
        Me.txt季節To = New NnsTextBox.NnsTextBox()
        Me.btn季節選択 = New System.Windows.Forms.Button()
        Me.lbl年月日 = New System.Windows.Forms.Label()
        Me.txt年月日From = New NnsTextBox.NnsTextBox()
        Me.lbl年月日Kara = New System.Windows.Forms.Label()
        Me.txt年月日To = New NnsTextBox.NnsTextBox()
        Me.grpChk1 = New System.Windows.Forms.GroupBox()
        Me.chk1_1 = New System.Windows.Forms.CheckBox()
        Me.chk1_2 = New System.Windows.Forms.CheckBox()
        Me.chk1_3 = New System.Windows.Forms.CheckBox()
        Me.chk1_4 = New System.Windows.Forms.CheckBox()
        Me.chk1_5 = New System.Windows.Forms.CheckBox()
        Me.chk1_6 = New System.Windows.Forms.CheckBox()
        Me.grpChk2 = New System.Windows.Forms.GroupBox()
        Me.chk2_1 = New System.Windows.Forms.CheckBox()
        Me.chk2_2 = New System.Windows.Forms.CheckBox()
        Me.chk2_3 = New System.Windows.Forms.CheckBox()
        Me.chk2_4 = New System.Windows.Forms.CheckBox()
        Me.chk2_5 = New System.Windows.Forms.CheckBox()
        Me.chk2_6 = New System.Windows.Forms.CheckBox()
        Me.grpRbn1 = New System.Windows.Forms.GroupBox()
        Me.rbn1_1 = New System.Windows.Forms.RadioButton()
        Me.rbn1_2 = New System.Windows.Forms.RadioButton()
        Me.rbn1_3 = New System.Windows.Forms.RadioButton()
        Me.rbn1_4 = New System.Windows.Forms.RadioButton()
        Me.rbn1_5 = New System.Windows.Forms.RadioButton()
        Me.rbn1_6 = New System.Windows.Forms.RadioButton()
        Me.grpRbn2 = New System.Windows.Forms.GroupBox()
        Me.rbn2_1 = New System.Windows.Forms.RadioButton()
        Me.rbn2_2 = New System.Windows.Forms.RadioButton()
        Me.rbn2_3 = New System.Windows.Forms.RadioButton()
        Me.rbn2_4 = New System.Windows.Forms.RadioButton()
        Me.rbn2_5 = New System.Windows.Forms.RadioButton()
        Me.rbn2_6 = New System.Windows.Forms.RadioButton()
        Me.grpChk1.SuspendLayout()
        Me.grpChk2.SuspendLayout()
        Me.grpRbn1.SuspendLayout()
        Me.grpRbn2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(900, 100)
        Me.CntHP.TabIndex = 990
        Me.CntHP.TabStop = False
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 570)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(900, 90)
        Me.CntFP.TabIndex = 991
        Me.CntFP.TabStop = False
        '
        'lbl店舗
        '
        Me.lbl店舗.Location = New System.Drawing.Point(270, 125)
        Me.lbl店舗.Name = "lbl店舗"
        Me.lbl店舗.Size = New System.Drawing.Size(125, 20)
        Me.lbl店舗.TabIndex = 0
        Me.lbl店舗.Text = "店舗"
        Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl店舗.Visible = False
        '
        'txt店舗From
        '
        Me.txt店舗From.Location = New System.Drawing.Point(400, 124)
        Me.txt店舗From.Name = "txt店舗From"
        Me.txt店舗From.Size = New System.Drawing.Size(90, 19)
        Me.txt店舗From.TabIndex = 1
        Me.txt店舗From.Visible = False
        '
        'lbl店舗Kara
        '
        Me.lbl店舗Kara.Location = New System.Drawing.Point(492, 125)
        Me.lbl店舗Kara.Name = "lbl店舗Kara"
        Me.lbl店舗Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl店舗Kara.TabIndex = 2
        Me.lbl店舗Kara.Text = "～"
        Me.lbl店舗Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl店舗Kara.Visible = False
        '
        'txt店舗To
        '
        Me.txt店舗To.Location = New System.Drawing.Point(514, 124)
        Me.txt店舗To.Name = "txt店舗To"
        Me.txt店舗To.Size = New System.Drawing.Size(90, 19)
        Me.txt店舗To.TabIndex = 3
        Me.txt店舗To.Visible = False
        '
        'btn店舗選択
        '
        Me.btn店舗選択.Location = New System.Drawing.Point(400, 123)
        Me.btn店舗選択.Name = "btn店舗選択"
        Me.btn店舗選択.Size = New System.Drawing.Size(75, 22)
        Me.btn店舗選択.TabIndex = 4
        Me.btn店舗選択.Text = "選択"
        Me.btn店舗選択.UseVisualStyleBackColor = True
        Me.btn店舗選択.Visible = False
        '
        'lbl年月
        '
        Me.lbl年月.Location = New System.Drawing.Point(270, 177)
        Me.lbl年月.Name = "lbl年月"
        Me.lbl年月.Size = New System.Drawing.Size(125, 20)
        Me.lbl年月.TabIndex = 5
        Me.lbl年月.Text = "年月"
        Me.lbl年月.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl年月.Visible = False
        '
        'txt年月From
        '
        Me.txt年月From.Location = New System.Drawing.Point(400, 176)
        Me.txt年月From.Name = "txt年月From"
        Me.txt年月From.Size = New System.Drawing.Size(90, 19)
        Me.txt年月From.TabIndex = 6
        Me.txt年月From.Visible = False
        '
        'lbl年月Kara
        '
        Me.lbl年月Kara.Location = New System.Drawing.Point(492, 177)
        Me.lbl年月Kara.Name = "lbl年月Kara"
        Me.lbl年月Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl年月Kara.TabIndex = 7
        Me.lbl年月Kara.Text = "～"
        Me.lbl年月Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl年月Kara.Visible = False
        '
        'txt年月To
        '
        Me.txt年月To.Location = New System.Drawing.Point(514, 176)
        Me.txt年月To.Name = "txt年月To"
        Me.txt年月To.Size = New System.Drawing.Size(90, 19)
        Me.txt年月To.TabIndex = 8
        Me.txt年月To.Visible = False
        '
        'lbl日付
        '
        Me.lbl日付.Location = New System.Drawing.Point(270, 203)
        Me.lbl日付.Name = "lbl日付"
        Me.lbl日付.Size = New System.Drawing.Size(125, 20)
        Me.lbl日付.TabIndex = 9
        Me.lbl日付.Text = "日付"
        Me.lbl日付.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl日付.Visible = False
        '
        'txt日付From
        '
        Me.txt日付From.Location = New System.Drawing.Point(400, 202)
        Me.txt日付From.Name = "txt日付From"
        Me.txt日付From.Size = New System.Drawing.Size(90, 19)
        Me.txt日付From.TabIndex = 10
        Me.txt日付From.Visible = False
        '
        'lbl日付Kara
        '
        Me.lbl日付Kara.Location = New System.Drawing.Point(492, 203)
        Me.lbl日付Kara.Name = "lbl日付Kara"
        Me.lbl日付Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl日付Kara.TabIndex = 11
        Me.lbl日付Kara.Text = "～"
        Me.lbl日付Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl日付Kara.Visible = False
        '
        'txt日付To
        '
        Me.txt日付To.Location = New System.Drawing.Point(514, 202)
        Me.txt日付To.Name = "txt日付To"
        Me.txt日付To.Size = New System.Drawing.Size(90, 19)
        Me.txt日付To.TabIndex = 12
        Me.txt日付To.Visible = False
        '
        'lbl大分類
        '
        Me.lbl大分類.Location = New System.Drawing.Point(270, 235)
        Me.lbl大分類.Name = "lbl大分類"
        Me.lbl大分類.Size = New System.Drawing.Size(125, 20)
        Me.lbl大分類.TabIndex = 13
        Me.lbl大分類.Text = "大分類"
        Me.lbl大分類.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl大分類.Visible = False
        '
        'txt大分類From
        '
        Me.txt大分類From.Location = New System.Drawing.Point(400, 234)
        Me.txt大分類From.Name = "txt大分類From"
        Me.txt大分類From.Size = New System.Drawing.Size(90, 19)
        Me.txt大分類From.TabIndex = 14
        Me.txt大分類From.Visible = False
        '
        'lbl大分類Kara
        '
        Me.lbl大分類Kara.Location = New System.Drawing.Point(492, 235)
        Me.lbl大分類Kara.Name = "lbl大分類Kara"
        Me.lbl大分類Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl大分類Kara.TabIndex = 15
        Me.lbl大分類Kara.Text = "～"
        Me.lbl大分類Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl大分類Kara.Visible = False
        '
        'txt大分類To
        '
        Me.txt大分類To.Location = New System.Drawing.Point(514, 234)
        Me.txt大分類To.Name = "txt大分類To"
        Me.txt大分類To.Size = New System.Drawing.Size(90, 19)
        Me.txt大分類To.TabIndex = 16
        Me.txt大分類To.Visible = False
        '
        'lbl分類
        '
        Me.lbl分類.Location = New System.Drawing.Point(270, 287)
        Me.lbl分類.Name = "lbl分類"
        Me.lbl分類.Size = New System.Drawing.Size(125, 20)
        Me.lbl分類.TabIndex = 17
        Me.lbl分類.Text = "分類"
        Me.lbl分類.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl分類.Visible = False
        '
        'txt分類From
        '
        Me.txt分類From.Location = New System.Drawing.Point(400, 286)
        Me.txt分類From.Name = "txt分類From"
        Me.txt分類From.Size = New System.Drawing.Size(90, 19)
        Me.txt分類From.TabIndex = 18
        Me.txt分類From.Visible = False
        '
        'lbl分類Kara
        '
        Me.lbl分類Kara.Location = New System.Drawing.Point(492, 287)
        Me.lbl分類Kara.Name = "lbl分類Kara"
        Me.lbl分類Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl分類Kara.TabIndex = 19
        Me.lbl分類Kara.Text = "～"
        Me.lbl分類Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl分類Kara.Visible = False
        '
        'txt分類To
        '
        Me.txt分類To.Location = New System.Drawing.Point(514, 286)
        Me.txt分類To.Name = "txt分類To"
        Me.txt分類To.Size = New System.Drawing.Size(90, 19)
        Me.txt分類To.TabIndex = 20
        Me.txt分類To.Visible = False
        '
        'lbl部門
        '
        Me.lbl部門.Location = New System.Drawing.Point(270, 337)
        Me.lbl部門.Name = "lbl部門"
        Me.lbl部門.Size = New System.Drawing.Size(125, 20)
        Me.lbl部門.TabIndex = 21
        Me.lbl部門.Text = "部門"
        Me.lbl部門.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl部門.Visible = False
        '
        'txt部門From
        '
        Me.txt部門From.Location = New System.Drawing.Point(400, 336)
        Me.txt部門From.Name = "txt部門From"
        Me.txt部門From.Size = New System.Drawing.Size(90, 19)
        Me.txt部門From.TabIndex = 22
        Me.txt部門From.Visible = False
        '
        'lbl部門Kara
        '
        Me.lbl部門Kara.Location = New System.Drawing.Point(492, 337)
        Me.lbl部門Kara.Name = "lbl部門Kara"
        Me.lbl部門Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl部門Kara.TabIndex = 23
        Me.lbl部門Kara.Text = "～"
        Me.lbl部門Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl部門Kara.Visible = False
        '
        'txt部門To
        '
        Me.txt部門To.Location = New System.Drawing.Point(514, 336)
        Me.txt部門To.Name = "txt部門To"
        Me.txt部門To.Size = New System.Drawing.Size(90, 19)
        Me.txt部門To.TabIndex = 24
        Me.txt部門To.Visible = False
        '
        'btn部門選択
        '
        Me.btn部門選択.Location = New System.Drawing.Point(400, 335)
        Me.btn部門選択.Name = "btn部門選択"
        Me.btn部門選択.Size = New System.Drawing.Size(75, 22)
        Me.btn部門選択.TabIndex = 25
        Me.btn部門選択.Text = "選択"
        Me.btn部門選択.UseVisualStyleBackColor = True
        Me.btn部門選択.Visible = False
        '
        'lbl仕入先
        '
        Me.lbl仕入先.Location = New System.Drawing.Point(270, 387)
        Me.lbl仕入先.Name = "lbl仕入先"
        Me.lbl仕入先.Size = New System.Drawing.Size(125, 20)
        Me.lbl仕入先.TabIndex = 26
        Me.lbl仕入先.Text = "仕入先"
        Me.lbl仕入先.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl仕入先.Visible = False
        '
        'txt仕入先From
        '
        Me.txt仕入先From.Location = New System.Drawing.Point(400, 386)
        Me.txt仕入先From.Name = "txt仕入先From"
        Me.txt仕入先From.Size = New System.Drawing.Size(90, 19)
        Me.txt仕入先From.TabIndex = 27
        Me.txt仕入先From.Visible = False
        '
        'lbl仕入先Kara
        '
        Me.lbl仕入先Kara.Location = New System.Drawing.Point(492, 387)
        Me.lbl仕入先Kara.Name = "lbl仕入先Kara"
        Me.lbl仕入先Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl仕入先Kara.TabIndex = 28
        Me.lbl仕入先Kara.Text = "～"
        Me.lbl仕入先Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl仕入先Kara.Visible = False
        '
        'txt仕入先To
        '
        Me.txt仕入先To.Location = New System.Drawing.Point(514, 386)
        Me.txt仕入先To.Name = "txt仕入先To"
        Me.txt仕入先To.Size = New System.Drawing.Size(90, 19)
        Me.txt仕入先To.TabIndex = 29
        Me.txt仕入先To.Visible = False
        '
        'btn仕入先選択
        '
        Me.btn仕入先選択.Location = New System.Drawing.Point(400, 385)
        Me.btn仕入先選択.Name = "btn仕入先選択"
        Me.btn仕入先選択.Size = New System.Drawing.Size(75, 22)
        Me.btn仕入先選択.TabIndex = 30
        Me.btn仕入先選択.Text = "選択"
        Me.btn仕入先選択.UseVisualStyleBackColor = True
        Me.btn仕入先選択.Visible = False
        '
        'lblメーカー
        '
        Me.lblメーカー.Location = New System.Drawing.Point(270, 387)
        Me.lblメーカー.Name = "lblメーカー"
        Me.lblメーカー.Size = New System.Drawing.Size(125, 20)
        Me.lblメーカー.TabIndex = 31
        Me.lblメーカー.Text = "メーカー"
        Me.lblメーカー.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblメーカー.Visible = False
        '
        'txtメーカーFrom
        '
        Me.txtメーカーFrom.Location = New System.Drawing.Point(400, 386)
        Me.txtメーカーFrom.Name = "txtメーカーFrom"
        Me.txtメーカーFrom.Size = New System.Drawing.Size(90, 19)
        Me.txtメーカーFrom.TabIndex = 32
        Me.txtメーカーFrom.Visible = False
        '
        'lblメーカーKara
        '
        Me.lblメーカーKara.Location = New System.Drawing.Point(492, 387)
        Me.lblメーカーKara.Name = "lblメーカーKara"
        Me.lblメーカーKara.Size = New System.Drawing.Size(20, 20)
        Me.lblメーカーKara.TabIndex = 33
        Me.lblメーカーKara.Text = "～"
        Me.lblメーカーKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblメーカーKara.Visible = False
        '
        'txtメーカーTo
        '
        Me.txtメーカーTo.Location = New System.Drawing.Point(514, 386)
        Me.txtメーカーTo.Name = "txtメーカーTo"
        Me.txtメーカーTo.Size = New System.Drawing.Size(90, 19)
        Me.txtメーカーTo.TabIndex = 34
        Me.txtメーカーTo.Visible = False
        '
        'btnメーカー選択
        '
        Me.btnメーカー選択.Location = New System.Drawing.Point(400, 385)
        Me.btnメーカー選択.Name = "btnメーカー選択"
        Me.btnメーカー選択.Size = New System.Drawing.Size(75, 22)
        Me.btnメーカー選択.TabIndex = 35
        Me.btnメーカー選択.Text = "選択"
        Me.btnメーカー選択.UseVisualStyleBackColor = True
        Me.btnメーカー選択.Visible = False
        '
        'lbl商品
        '
        Me.lbl商品.Location = New System.Drawing.Point(270, 499)
        Me.lbl商品.Name = "lbl商品"
        Me.lbl商品.Size = New System.Drawing.Size(125, 20)
        Me.lbl商品.TabIndex = 36
        Me.lbl商品.Text = "商品"
        Me.lbl商品.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl商品.Visible = False
        '
        'txt商品From
        '
        Me.txt商品From.Location = New System.Drawing.Point(400, 498)
        Me.txt商品From.Name = "txt商品From"
        Me.txt商品From.Size = New System.Drawing.Size(90, 19)
        Me.txt商品From.TabIndex = 37
        Me.txt商品From.Visible = False
        '
        'lbl商品Kara
        '
        Me.lbl商品Kara.Location = New System.Drawing.Point(492, 499)
        Me.lbl商品Kara.Name = "lbl商品Kara"
        Me.lbl商品Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl商品Kara.TabIndex = 38
        Me.lbl商品Kara.Text = "～"
        Me.lbl商品Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl商品Kara.Visible = False
        '
        'txt商品To
        '
        Me.txt商品To.Location = New System.Drawing.Point(514, 498)
        Me.txt商品To.Name = "txt商品To"
        Me.txt商品To.Size = New System.Drawing.Size(90, 19)
        Me.txt商品To.TabIndex = 39
        Me.txt商品To.Visible = False
        '
        'lbl得意先
        '
        Me.lbl得意先.Location = New System.Drawing.Point(270, 555)
        Me.lbl得意先.Name = "lbl得意先"
        Me.lbl得意先.Size = New System.Drawing.Size(125, 20)
        Me.lbl得意先.TabIndex = 40
        Me.lbl得意先.Text = "得意先"
        Me.lbl得意先.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl得意先.Visible = False
        '
        'txt得意先From
        '
        Me.txt得意先From.Location = New System.Drawing.Point(400, 554)
        Me.txt得意先From.Name = "txt得意先From"
        Me.txt得意先From.Size = New System.Drawing.Size(90, 19)
        Me.txt得意先From.TabIndex = 41
        Me.txt得意先From.Visible = False
        '
        'lbl得意先Kara
        '
        Me.lbl得意先Kara.Location = New System.Drawing.Point(492, 555)
        Me.lbl得意先Kara.Name = "lbl得意先Kara"
        Me.lbl得意先Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl得意先Kara.TabIndex = 42
        Me.lbl得意先Kara.Text = "～"
        Me.lbl得意先Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl得意先Kara.Visible = False
        '
        'txt得意先To
        '
        Me.txt得意先To.Location = New System.Drawing.Point(514, 554)
        Me.txt得意先To.Name = "txt得意先To"
        Me.txt得意先To.Size = New System.Drawing.Size(90, 19)
        Me.txt得意先To.TabIndex = 43
        Me.txt得意先To.Visible = False
        '
        'lbl担当者
        '
        Me.lbl担当者.Location = New System.Drawing.Point(270, 235)
        Me.lbl担当者.Name = "lbl担当者"
        Me.lbl担当者.Size = New System.Drawing.Size(125, 20)
        Me.lbl担当者.TabIndex = 44
        Me.lbl担当者.Text = "担当者"
        Me.lbl担当者.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl担当者.Visible = False
        '
        'txt担当者From
        '
        Me.txt担当者From.Location = New System.Drawing.Point(400, 234)
        Me.txt担当者From.Name = "txt担当者From"
        Me.txt担当者From.Size = New System.Drawing.Size(90, 19)
        Me.txt担当者From.TabIndex = 45
        Me.txt担当者From.Visible = False
        '
        'lbl担当者Kara
        '
        Me.lbl担当者Kara.Location = New System.Drawing.Point(492, 235)
        Me.lbl担当者Kara.Name = "lbl担当者Kara"
        Me.lbl担当者Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl担当者Kara.TabIndex = 46
        Me.lbl担当者Kara.Text = "～"
        Me.lbl担当者Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl担当者Kara.Visible = False
        '
        'txt担当者To
        '
        Me.txt担当者To.Location = New System.Drawing.Point(514, 234)
        Me.txt担当者To.Name = "txt担当者To"
        Me.txt担当者To.Size = New System.Drawing.Size(90, 19)
        Me.txt担当者To.TabIndex = 47
        Me.txt担当者To.Visible = False
        '
        'lblクラス
        '
        Me.lblクラス.Location = New System.Drawing.Point(270, 499)
        Me.lblクラス.Name = "lblクラス"
        Me.lblクラス.Size = New System.Drawing.Size(125, 20)
        Me.lblクラス.TabIndex = 48
        Me.lblクラス.Text = "クラス"
        Me.lblクラス.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblクラス.Visible = False
        '
        'txtクラスFrom
        '
        Me.txtクラスFrom.Location = New System.Drawing.Point(400, 498)
        Me.txtクラスFrom.Name = "txtクラスFrom"
        Me.txtクラスFrom.Size = New System.Drawing.Size(90, 19)
        Me.txtクラスFrom.TabIndex = 49
        Me.txtクラスFrom.Visible = False
        '
        'lblクラスKara
        '
        Me.lblクラスKara.Location = New System.Drawing.Point(492, 499)
        Me.lblクラスKara.Name = "lblクラスKara"
        Me.lblクラスKara.Size = New System.Drawing.Size(20, 20)
        Me.lblクラスKara.TabIndex = 50
        Me.lblクラスKara.Text = "～"
        Me.lblクラスKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblクラスKara.Visible = False
        '
        'txtクラスTo
        '
        Me.txtクラスTo.Location = New System.Drawing.Point(514, 498)
        Me.txtクラスTo.Name = "txtクラスTo"
        Me.txtクラスTo.Size = New System.Drawing.Size(90, 19)
        Me.txtクラスTo.TabIndex = 51
        Me.txtクラスTo.Visible = False
        '
        'lbl委託
        '
        Me.lbl委託.Location = New System.Drawing.Point(270, 555)
        Me.lbl委託.Name = "lbl委託"
        Me.lbl委託.Size = New System.Drawing.Size(125, 20)
        Me.lbl委託.TabIndex = 52
        Me.lbl委託.Text = "委託"
        Me.lbl委託.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl委託.Visible = False
        '
        'txt委託From
        '
        Me.txt委託From.Location = New System.Drawing.Point(400, 554)
        Me.txt委託From.Name = "txt委託From"
        Me.txt委託From.Size = New System.Drawing.Size(90, 19)
        Me.txt委託From.TabIndex = 53
        Me.txt委託From.Visible = False
        '
        'lbl委託Kara
        '
        Me.lbl委託Kara.Location = New System.Drawing.Point(492, 555)
        Me.lbl委託Kara.Name = "lbl委託Kara"
        Me.lbl委託Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl委託Kara.TabIndex = 54
        Me.lbl委託Kara.Text = "～"
        Me.lbl委託Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl委託Kara.Visible = False
        '
        'txt委託To
        '
        Me.txt委託To.Location = New System.Drawing.Point(514, 554)
        Me.txt委託To.Name = "txt委託To"
        Me.txt委託To.Size = New System.Drawing.Size(90, 19)
        Me.txt委託To.TabIndex = 55
        Me.txt委託To.Visible = False
        '
        'lblレポート
        '
        Me.lblレポート.Location = New System.Drawing.Point(270, 287)
        Me.lblレポート.Name = "lblレポート"
        Me.lblレポート.Size = New System.Drawing.Size(125, 20)
        Me.lblレポート.TabIndex = 56
        Me.lblレポート.Text = "レポート"
        Me.lblレポート.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblレポート.Visible = False
        '
        'txtレポートFrom
        '
        Me.txtレポートFrom.Location = New System.Drawing.Point(400, 286)
        Me.txtレポートFrom.Name = "txtレポートFrom"
        Me.txtレポートFrom.Size = New System.Drawing.Size(90, 19)
        Me.txtレポートFrom.TabIndex = 57
        Me.txtレポートFrom.Visible = False
        '
        'lblレポートKara
        '
        Me.lblレポートKara.Location = New System.Drawing.Point(492, 287)
        Me.lblレポートKara.Name = "lblレポートKara"
        Me.lblレポートKara.Size = New System.Drawing.Size(20, 20)
        Me.lblレポートKara.TabIndex = 58
        Me.lblレポートKara.Text = "～"
        Me.lblレポートKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblレポートKara.Visible = False
        '
        'txtレポートTo
        '
        Me.txtレポートTo.Location = New System.Drawing.Point(514, 286)
        Me.txtレポートTo.Name = "txtレポートTo"
        Me.txtレポートTo.Size = New System.Drawing.Size(90, 19)
        Me.txtレポートTo.TabIndex = 59
        Me.txtレポートTo.Visible = False
        '
        'lblレジ
        '
        Me.lblレジ.Location = New System.Drawing.Point(270, 431)
        Me.lblレジ.Name = "lblレジ"
        Me.lblレジ.Size = New System.Drawing.Size(125, 20)
        Me.lblレジ.TabIndex = 60
        Me.lblレジ.Text = "レジ"
        Me.lblレジ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblレジ.Visible = False
        '
        'txtレジFrom
        '
        Me.txtレジFrom.Location = New System.Drawing.Point(400, 430)
        Me.txtレジFrom.Name = "txtレジFrom"
        Me.txtレジFrom.Size = New System.Drawing.Size(90, 19)
        Me.txtレジFrom.TabIndex = 61
        Me.txtレジFrom.Visible = False
        '
        'lblレジKara
        '
        Me.lblレジKara.Location = New System.Drawing.Point(492, 431)
        Me.lblレジKara.Name = "lblレジKara"
        Me.lblレジKara.Size = New System.Drawing.Size(20, 20)
        Me.lblレジKara.TabIndex = 62
        Me.lblレジKara.Text = "～"
        Me.lblレジKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblレジKara.Visible = False
        '
        'txtレジTo
        '
        Me.txtレジTo.Location = New System.Drawing.Point(514, 430)
        Me.txtレジTo.Name = "txtレジTo"
        Me.txtレジTo.Size = New System.Drawing.Size(90, 19)
        Me.txtレジTo.TabIndex = 63
        Me.txtレジTo.Visible = False
        '
        'lbl品番
        '
        Me.lbl品番.Location = New System.Drawing.Point(270, 437)
        Me.lbl品番.Name = "lbl品番"
        Me.lbl品番.Size = New System.Drawing.Size(125, 20)
        Me.lbl品番.TabIndex = 64
        Me.lbl品番.Text = "品番"
        Me.lbl品番.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl品番.Visible = False
        '
        'txt品番From
        '
        Me.txt品番From.Location = New System.Drawing.Point(400, 436)
        Me.txt品番From.Name = "txt品番From"
        Me.txt品番From.Size = New System.Drawing.Size(90, 19)
        Me.txt品番From.TabIndex = 65
        Me.txt品番From.Visible = False
        '
        'lbl品番Kara
        '
        Me.lbl品番Kara.Location = New System.Drawing.Point(492, 437)
        Me.lbl品番Kara.Name = "lbl品番Kara"
        Me.lbl品番Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl品番Kara.TabIndex = 66
        Me.lbl品番Kara.Text = "～"
        Me.lbl品番Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl品番Kara.Visible = False
        '
        'txt品番to
        '
        Me.txt品番to.Location = New System.Drawing.Point(514, 436)
        Me.txt品番to.Name = "txt品番to"
        Me.txt品番to.Size = New System.Drawing.Size(90, 19)
        Me.txt品番to.TabIndex = 67
        Me.txt品番to.Visible = False
        '
        'lblカラー
        '
        Me.lblカラー.Location = New System.Drawing.Point(270, 287)
        Me.lblカラー.Name = "lblカラー"
        Me.lblカラー.Size = New System.Drawing.Size(125, 20)
        Me.lblカラー.TabIndex = 68
        Me.lblカラー.Text = "カラー"
        Me.lblカラー.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblカラー.Visible = False
        '
        'txtカラーFrom
        '
        Me.txtカラーFrom.Location = New System.Drawing.Point(400, 286)
        Me.txtカラーFrom.Name = "txtカラーFrom"
        Me.txtカラーFrom.Size = New System.Drawing.Size(90, 19)
        Me.txtカラーFrom.TabIndex = 69
        Me.txtカラーFrom.Visible = False
        '
        'lblカラーKara
        '
        Me.lblカラーKara.Location = New System.Drawing.Point(492, 287)
        Me.lblカラーKara.Name = "lblカラーKara"
        Me.lblカラーKara.Size = New System.Drawing.Size(20, 20)
        Me.lblカラーKara.TabIndex = 70
        Me.lblカラーKara.Text = "～"
        Me.lblカラーKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblカラーKara.Visible = False
        '
        'txtカラーTo
        '
        Me.txtカラーTo.Location = New System.Drawing.Point(514, 286)
        Me.txtカラーTo.Name = "txtカラーTo"
        Me.txtカラーTo.Size = New System.Drawing.Size(90, 19)
        Me.txtカラーTo.TabIndex = 71
        Me.txtカラーTo.Visible = False
        '
        'lblサイズ
        '
        Me.lblサイズ.Location = New System.Drawing.Point(270, 487)
        Me.lblサイズ.Name = "lblサイズ"
        Me.lblサイズ.Size = New System.Drawing.Size(125, 20)
        Me.lblサイズ.TabIndex = 72
        Me.lblサイズ.Text = "サイズ"
        Me.lblサイズ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblサイズ.Visible = False
        '
        'txtサイズFrom
        '
        Me.txtサイズFrom.Location = New System.Drawing.Point(400, 486)
        Me.txtサイズFrom.Name = "txtサイズFrom"
        Me.txtサイズFrom.Size = New System.Drawing.Size(90, 19)
        Me.txtサイズFrom.TabIndex = 73
        Me.txtサイズFrom.Visible = False
        '
        'lblサイズKara
        '
        Me.lblサイズKara.Location = New System.Drawing.Point(492, 487)
        Me.lblサイズKara.Name = "lblサイズKara"
        Me.lblサイズKara.Size = New System.Drawing.Size(20, 20)
        Me.lblサイズKara.TabIndex = 74
        Me.lblサイズKara.Text = "～"
        Me.lblサイズKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblサイズKara.Visible = False
        '
        'txtサイズTo
        '
        Me.txtサイズTo.Location = New System.Drawing.Point(514, 486)
        Me.txtサイズTo.Name = "txtサイズTo"
        Me.txtサイズTo.Size = New System.Drawing.Size(90, 19)
        Me.txtサイズTo.TabIndex = 75
        Me.txtサイズTo.Visible = False
        '
        'lbl季節
        '
        Me.lbl季節.Location = New System.Drawing.Point(270, 235)
        Me.lbl季節.Name = "lbl季節"
        Me.lbl季節.Size = New System.Drawing.Size(125, 20)
        Me.lbl季節.TabIndex = 76
        Me.lbl季節.Text = "季節"
        Me.lbl季節.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl季節.Visible = False
        '
        'txt季節From
        '
        Me.txt季節From.Location = New System.Drawing.Point(400, 234)
        Me.txt季節From.Name = "txt季節From"
        Me.txt季節From.Size = New System.Drawing.Size(90, 19)
        Me.txt季節From.TabIndex = 77
        Me.txt季節From.Visible = False
        '
        'lbl季節Kara
        '
        Me.lbl季節Kara.Location = New System.Drawing.Point(492, 235)
        Me.lbl季節Kara.Name = "lbl季節Kara"
        Me.lbl季節Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl季節Kara.TabIndex = 78
        Me.lbl季節Kara.Text = "～"
        Me.lbl季節Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl季節Kara.Visible = False
        '
        'txt季節To
        '
        Me.txt季節To.Location = New System.Drawing.Point(514, 234)
        Me.txt季節To.Name = "txt季節To"
        Me.txt季節To.Size = New System.Drawing.Size(90, 19)
        Me.txt季節To.TabIndex = 79
        Me.txt季節To.Visible = False
        '
        'btn季節選択
        '
        Me.btn季節選択.Location = New System.Drawing.Point(400, 233)
        Me.btn季節選択.Name = "btn季節選択"
        Me.btn季節選択.Size = New System.Drawing.Size(75, 22)
        Me.btn季節選択.TabIndex = 80
        Me.btn季節選択.Text = "選択"
        Me.btn季節選択.UseVisualStyleBackColor = True
        Me.btn季節選択.Visible = False
        '
        'lbl年月日
        '
        Me.lbl年月日.Location = New System.Drawing.Point(270, 537)
        Me.lbl年月日.Name = "lbl年月日"
        Me.lbl年月日.Size = New System.Drawing.Size(125, 20)
        Me.lbl年月日.TabIndex = 81
        Me.lbl年月日.Text = "年月日"
        Me.lbl年月日.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl年月日.Visible = False
        '
        'txt年月日From
        '
        Me.txt年月日From.Location = New System.Drawing.Point(400, 536)
        Me.txt年月日From.Name = "txt年月日From"
        Me.txt年月日From.Size = New System.Drawing.Size(90, 19)
        Me.txt年月日From.TabIndex = 82
        Me.txt年月日From.Visible = False
        '
        'lbl年月日Kara
        '
        Me.lbl年月日Kara.Location = New System.Drawing.Point(492, 537)
        Me.lbl年月日Kara.Name = "lbl年月日Kara"
        Me.lbl年月日Kara.Size = New System.Drawing.Size(20, 20)
        Me.lbl年月日Kara.TabIndex = 83
        Me.lbl年月日Kara.Text = "～"
        Me.lbl年月日Kara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl年月日Kara.Visible = False
        '
        'txt年月日To
        '
        Me.txt年月日To.Location = New System.Drawing.Point(514, 536)
        Me.txt年月日To.Name = "txt年月日To"
        Me.txt年月日To.Size = New System.Drawing.Size(90, 19)
        Me.txt年月日To.TabIndex = 84
        Me.txt年月日To.Visible = False
        '
        'grpChk1
        '
        Me.grpChk1.Controls.Add(Me.chk1_1)
        Me.grpChk1.Controls.Add(Me.chk1_2)
        Me.grpChk1.Controls.Add(Me.chk1_3)
        Me.grpChk1.Controls.Add(Me.chk1_4)
        Me.grpChk1.Controls.Add(Me.chk1_5)
        Me.grpChk1.Controls.Add(Me.chk1_6)
        Me.grpChk1.Location = New System.Drawing.Point(270, 420)
        Me.grpChk1.Name = "grpChk1"
        Me.grpChk1.Size = New System.Drawing.Size(590, 62)
        Me.grpChk1.TabIndex = 900
        Me.grpChk1.TabStop = False
        Me.grpChk1.Text = "プリント店舗"
        Me.grpChk1.Visible = False
        '
        'chk1_1
        '
        Me.chk1_1.AutoSize = True
        Me.chk1_1.Location = New System.Drawing.Point(10, 24)
        Me.chk1_1.Name = "chk1_1"
        Me.chk1_1.TabIndex = 0
        Me.chk1_1.Text = "box1"
        Me.chk1_1.UseVisualStyleBackColor = True
        Me.chk1_1.Visible = False
        '
        'chk1_2
        '
        Me.chk1_2.AutoSize = True
        Me.chk1_2.Location = New System.Drawing.Point(110, 24)
        Me.chk1_2.Name = "chk1_2"
        Me.chk1_2.TabIndex = 1
        Me.chk1_2.Text = "box2"
        Me.chk1_2.UseVisualStyleBackColor = True
        Me.chk1_2.Visible = False
        '
        'chk1_3
        '
        Me.chk1_3.AutoSize = True
        Me.chk1_3.Location = New System.Drawing.Point(210, 24)
        Me.chk1_3.Name = "chk1_3"
        Me.chk1_3.TabIndex = 2
        Me.chk1_3.Text = "box3"
        Me.chk1_3.UseVisualStyleBackColor = True
        Me.chk1_3.Visible = False
        '
        'chk1_4
        '
        Me.chk1_4.AutoSize = True
        Me.chk1_4.Location = New System.Drawing.Point(310, 24)
        Me.chk1_4.Name = "chk1_4"
        Me.chk1_4.TabIndex = 3
        Me.chk1_4.Text = "box4"
        Me.chk1_4.UseVisualStyleBackColor = True
        Me.chk1_4.Visible = False
        '
        'chk1_5
        '
        Me.chk1_5.AutoSize = True
        Me.chk1_5.Location = New System.Drawing.Point(410, 24)
        Me.chk1_5.Name = "chk1_5"
        Me.chk1_5.TabIndex = 4
        Me.chk1_5.Text = "box5"
        Me.chk1_5.UseVisualStyleBackColor = True
        Me.chk1_5.Visible = False
        '
        'chk1_6
        '
        Me.chk1_6.AutoSize = True
        Me.chk1_6.Location = New System.Drawing.Point(510, 24)
        Me.chk1_6.Name = "chk1_6"
        Me.chk1_6.TabIndex = 5
        Me.chk1_6.Text = "box6"
        Me.chk1_6.UseVisualStyleBackColor = True
        Me.chk1_6.Visible = False
        '
        'grpChk2
        '
        Me.grpChk2.Controls.Add(Me.chk2_1)
        Me.grpChk2.Controls.Add(Me.chk2_2)
        Me.grpChk2.Controls.Add(Me.chk2_3)
        Me.grpChk2.Controls.Add(Me.chk2_4)
        Me.grpChk2.Controls.Add(Me.chk2_5)
        Me.grpChk2.Controls.Add(Me.chk2_6)
        Me.grpChk2.Location = New System.Drawing.Point(222, 400)
        Me.grpChk2.Name = "grpChk2"
        Me.grpChk2.Size = New System.Drawing.Size(590, 62)
        Me.grpChk2.TabIndex = 910
        Me.grpChk2.TabStop = False
        Me.grpChk2.Text = ""
        Me.grpChk2.Visible = False
        '
        'chk2_1
        '
        Me.chk2_1.AutoSize = True
        Me.chk2_1.Location = New System.Drawing.Point(10, 24)
        Me.chk2_1.Name = "chk2_1"
        Me.chk2_1.TabIndex = 0
        Me.chk2_1.Text = "box1"
        Me.chk2_1.UseVisualStyleBackColor = True
        Me.chk2_1.Visible = False
        '
        'chk2_2
        '
        Me.chk2_2.AutoSize = True
        Me.chk2_2.Location = New System.Drawing.Point(110, 24)
        Me.chk2_2.Name = "chk2_2"
        Me.chk2_2.TabIndex = 1
        Me.chk2_2.Text = "box2"
        Me.chk2_2.UseVisualStyleBackColor = True
        Me.chk2_2.Visible = False
        '
        'chk2_3
        '
        Me.chk2_3.AutoSize = True
        Me.chk2_3.Location = New System.Drawing.Point(210, 24)
        Me.chk2_3.Name = "chk2_3"
        Me.chk2_3.TabIndex = 2
        Me.chk2_3.Text = "box3"
        Me.chk2_3.UseVisualStyleBackColor = True
        Me.chk2_3.Visible = False
        '
        'chk2_4
        '
        Me.chk2_4.AutoSize = True
        Me.chk2_4.Location = New System.Drawing.Point(310, 24)
        Me.chk2_4.Name = "chk2_4"
        Me.chk2_4.TabIndex = 3
        Me.chk2_4.Text = "box4"
        Me.chk2_4.UseVisualStyleBackColor = True
        Me.chk2_4.Visible = False
        '
        'chk2_5
        '
        Me.chk2_5.AutoSize = True
        Me.chk2_5.Location = New System.Drawing.Point(410, 24)
        Me.chk2_5.Name = "chk2_5"
        Me.chk2_5.TabIndex = 4
        Me.chk2_5.Text = "box5"
        Me.chk2_5.UseVisualStyleBackColor = True
        Me.chk2_5.Visible = False
        '
        'chk2_6
        '
        Me.chk2_6.AutoSize = True
        Me.chk2_6.Location = New System.Drawing.Point(510, 24)
        Me.chk2_6.Name = "chk2_6"
        Me.chk2_6.TabIndex = 5
        Me.chk2_6.Text = "box6"
        Me.chk2_6.UseVisualStyleBackColor = True
        Me.chk2_6.Visible = False
        '
        'grpRbn1
        '
        Me.grpRbn1.Controls.Add(Me.rbn1_1)
        Me.grpRbn1.Controls.Add(Me.rbn1_2)
        Me.grpRbn1.Controls.Add(Me.rbn1_3)
        Me.grpRbn1.Controls.Add(Me.rbn1_4)
        Me.grpRbn1.Controls.Add(Me.rbn1_5)
        Me.grpRbn1.Controls.Add(Me.rbn1_6)
        Me.grpRbn1.Location = New System.Drawing.Point(270, 490)
        Me.grpRbn1.Name = "grpRbn1"
        Me.grpRbn1.Size = New System.Drawing.Size(590, 62)
        Me.grpRbn1.TabIndex = 920
        Me.grpRbn1.TabStop = False
        Me.grpRbn1.Text = "ﾍﾞｽﾄ・ﾜｰｽﾄ"
        Me.grpRbn1.Visible = False
        '
        'rbn1_1
        '
        Me.rbn1_1.AutoSize = True
        Me.rbn1_1.Location = New System.Drawing.Point(10, 24)
        Me.rbn1_1.Name = "rbn1_1"
        Me.rbn1_1.TabIndex = 0
        Me.rbn1_1.Text = "box1"
        Me.rbn1_1.UseVisualStyleBackColor = True
        Me.rbn1_1.Visible = False
        '
        'rbn1_2
        '
        Me.rbn1_2.AutoSize = True
        Me.rbn1_2.Location = New System.Drawing.Point(110, 24)
        Me.rbn1_2.Name = "rbn1_2"
        Me.rbn1_2.TabIndex = 1
        Me.rbn1_2.Text = "box2"
        Me.rbn1_2.UseVisualStyleBackColor = True
        Me.rbn1_2.Visible = False
        '
        'rbn1_3
        '
        Me.rbn1_3.AutoSize = True
        Me.rbn1_3.Location = New System.Drawing.Point(210, 24)
        Me.rbn1_3.Name = "rbn1_3"
        Me.rbn1_3.TabIndex = 2
        Me.rbn1_3.Text = "box3"
        Me.rbn1_3.UseVisualStyleBackColor = True
        Me.rbn1_3.Visible = False
        '
        'rbn1_4
        '
        Me.rbn1_4.AutoSize = True
        Me.rbn1_4.Location = New System.Drawing.Point(310, 24)
        Me.rbn1_4.Name = "rbn1_4"
        Me.rbn1_4.TabIndex = 3
        Me.rbn1_4.Text = "box4"
        Me.rbn1_4.UseVisualStyleBackColor = True
        Me.rbn1_4.Visible = False
        '
        'rbn1_5
        '
        Me.rbn1_5.AutoSize = True
        Me.rbn1_5.Location = New System.Drawing.Point(410, 24)
        Me.rbn1_5.Name = "rbn1_5"
        Me.rbn1_5.TabIndex = 4
        Me.rbn1_5.Text = "box5"
        Me.rbn1_5.UseVisualStyleBackColor = True
        Me.rbn1_5.Visible = False
        '
        'rbn1_6
        '
        Me.rbn1_6.AutoSize = True
        Me.rbn1_6.Location = New System.Drawing.Point(510, 24)
        Me.rbn1_6.Name = "rbn1_6"
        Me.rbn1_6.TabIndex = 5
        Me.rbn1_6.Text = "box6"
        Me.rbn1_6.UseVisualStyleBackColor = True
        Me.rbn1_6.Visible = False
        '
        'grpRbn2
        '
        Me.grpRbn2.Controls.Add(Me.rbn2_1)
        Me.grpRbn2.Controls.Add(Me.rbn2_2)
        Me.grpRbn2.Controls.Add(Me.rbn2_3)
        Me.grpRbn2.Controls.Add(Me.rbn2_4)
        Me.grpRbn2.Controls.Add(Me.rbn2_5)
        Me.grpRbn2.Controls.Add(Me.rbn2_6)
        Me.grpRbn2.Location = New System.Drawing.Point(30, 114)
        Me.grpRbn2.Name = "grpRbn2"
        Me.grpRbn2.Size = New System.Drawing.Size(220, 300)
        Me.grpRbn2.TabIndex = 930
        Me.grpRbn2.TabStop = False
        Me.grpRbn2.Text = "期間指定"
        Me.grpRbn2.Visible = False
        '
        'rbn2_1
        '
        Me.rbn2_1.AutoSize = True
        Me.rbn2_1.Location = New System.Drawing.Point(10, 24)
        Me.rbn2_1.Name = "rbn2_1"
        Me.rbn2_1.TabIndex = 0
        Me.rbn2_1.Text = "box1"
        Me.rbn2_1.UseVisualStyleBackColor = True
        Me.rbn2_1.Visible = False
        '
        'rbn2_2
        '
        Me.rbn2_2.AutoSize = True
        Me.rbn2_2.Location = New System.Drawing.Point(110, 24)
        Me.rbn2_2.Name = "rbn2_2"
        Me.rbn2_2.TabIndex = 1
        Me.rbn2_2.Text = "box2"
        Me.rbn2_2.UseVisualStyleBackColor = True
        Me.rbn2_2.Visible = False
        '
        'rbn2_3
        '
        Me.rbn2_3.AutoSize = True
        Me.rbn2_3.Location = New System.Drawing.Point(210, 24)
        Me.rbn2_3.Name = "rbn2_3"
        Me.rbn2_3.TabIndex = 2
        Me.rbn2_3.Text = "box3"
        Me.rbn2_3.UseVisualStyleBackColor = True
        Me.rbn2_3.Visible = False
        '
        'rbn2_4
        '
        Me.rbn2_4.AutoSize = True
        Me.rbn2_4.Location = New System.Drawing.Point(310, 24)
        Me.rbn2_4.Name = "rbn2_4"
        Me.rbn2_4.TabIndex = 3
        Me.rbn2_4.Text = "box4"
        Me.rbn2_4.UseVisualStyleBackColor = True
        Me.rbn2_4.Visible = False
        '
        'rbn2_5
        '
        Me.rbn2_5.AutoSize = True
        Me.rbn2_5.Location = New System.Drawing.Point(410, 24)
        Me.rbn2_5.Name = "rbn2_5"
        Me.rbn2_5.TabIndex = 4
        Me.rbn2_5.Text = "box5"
        Me.rbn2_5.UseVisualStyleBackColor = True
        Me.rbn2_5.Visible = False
        '
        'rbn2_6
        '
        Me.rbn2_6.AutoSize = True
        Me.rbn2_6.Location = New System.Drawing.Point(510, 24)
        Me.rbn2_6.Name = "rbn2_6"
        Me.rbn2_6.TabIndex = 5
        Me.rbn2_6.Text = "box6"
        Me.rbn2_6.UseVisualStyleBackColor = True
        Me.rbn2_6.Visible = False
        '
        'Frmプリント範囲
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(900, 660)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.lbl店舗)
        Me.Controls.Add(Me.txt店舗From)
        Me.Controls.Add(Me.lbl店舗Kara)
        Me.Controls.Add(Me.txt店舗To)
        Me.Controls.Add(Me.btn店舗選択)
        Me.Controls.Add(Me.lbl年月)
        Me.Controls.Add(Me.txt年月From)
        Me.Controls.Add(Me.lbl年月Kara)
        Me.Controls.Add(Me.txt年月To)
        Me.Controls.Add(Me.lbl日付)
        Me.Controls.Add(Me.txt日付From)
        Me.Controls.Add(Me.lbl日付Kara)
        Me.Controls.Add(Me.txt日付To)
        Me.Controls.Add(Me.lbl大分類)
        Me.Controls.Add(Me.txt大分類From)
        Me.Controls.Add(Me.lbl大分類Kara)
        Me.Controls.Add(Me.txt大分類To)
        Me.Controls.Add(Me.lbl分類)
        Me.Controls.Add(Me.txt分類From)
        Me.Controls.Add(Me.lbl分類Kara)
        Me.Controls.Add(Me.txt分類To)
        Me.Controls.Add(Me.lbl部門)
        Me.Controls.Add(Me.txt部門From)
        Me.Controls.Add(Me.lbl部門Kara)
        Me.Controls.Add(Me.txt部門To)
        Me.Controls.Add(Me.btn部門選択)
        Me.Controls.Add(Me.lbl仕入先)
        Me.Controls.Add(Me.txt仕入先From)
        Me.Controls.Add(Me.lbl仕入先Kara)
        Me.Controls.Add(Me.txt仕入先To)
        Me.Controls.Add(Me.btn仕入先選択)
        Me.Controls.Add(Me.lblメーカー)
        Me.Controls.Add(Me.txtメーカーFrom)
        Me.Controls.Add(Me.lblメーカーKara)
        Me.Controls.Add(Me.txtメーカーTo)
        Me.Controls.Add(Me.btnメーカー選択)
        Me.Controls.Add(Me.lbl商品)
        Me.Controls.Add(Me.txt商品From)
        Me.Controls.Add(Me.lbl商品Kara)
        Me.Controls.Add(Me.txt商品To)
        Me.Controls.Add(Me.lbl得意先)
        Me.Controls.Add(Me.txt得意先From)
        Me.Controls.Add(Me.lbl得意先Kara)
        Me.Controls.Add(Me.txt得意先To)
        Me.Controls.Add(Me.lbl担当者)
        Me.Controls.Add(Me.txt担当者From)
        Me.Controls.Add(Me.lbl担当者Kara)
        Me.Controls.Add(Me.txt担当者To)
        Me.Controls.Add(Me.lblクラス)
        Me.Controls.Add(Me.txtクラスFrom)
        Me.Controls.Add(Me.lblクラスKara)
        Me.Controls.Add(Me.txtクラスTo)
        Me.Controls.Add(Me.lbl委託)
        Me.Controls.Add(Me.txt委託From)
        Me.Controls.Add(Me.lbl委託Kara)
        Me.Controls.Add(Me.txt委託To)
        Me.Controls.Add(Me.lblレポート)
        Me.Controls.Add(Me.txtレポートFrom)
        Me.Controls.Add(Me.lblレポートKara)
        Me.Controls.Add(Me.txtレポートTo)
        Me.Controls.Add(Me.lblレジ)
        Me.Controls.Add(Me.txtレジFrom)
        Me.Controls.Add(Me.lblレジKara)
        Me.Controls.Add(Me.txtレジTo)
        Me.Controls.Add(Me.lbl品番)
        Me.Controls.Add(Me.txt品番From)
        Me.Controls.Add(Me.lbl品番Kara)
        Me.Controls.Add(Me.txt品番to)
        Me.Controls.Add(Me.lblカラー)
        Me.Controls.Add(Me.txtカラーFrom)
        Me.Controls.Add(Me.lblカラーKara)
        Me.Controls.Add(Me.txtカラーTo)
        Me.Controls.Add(Me.lblサイズ)
        Me.Controls.Add(Me.txtサイズFrom)
        Me.Controls.Add(Me.lblサイズKara)
        Me.Controls.Add(Me.txtサイズTo)
        Me.Controls.Add(Me.lbl季節)
        Me.Controls.Add(Me.txt季節From)
        Me.Controls.Add(Me.lbl季節Kara)
        Me.Controls.Add(Me.txt季節To)
        Me.Controls.Add(Me.btn季節選択)
        Me.Controls.Add(Me.lbl年月日)
        Me.Controls.Add(Me.txt年月日From)
        Me.Controls.Add(Me.lbl年月日Kara)
        Me.Controls.Add(Me.txt年月日To)
        Me.Controls.Add(Me.grpChk1)
        Me.Controls.Add(Me.grpChk2)
        Me.Controls.Add(Me.grpRbn1)
        Me.Controls.Add(Me.grpRbn2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frmプリント範囲"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frmプリント範囲"
        Me.grpChk1.ResumeLayout(False)
        Me.grpChk1.PerformLayout()
        Me.grpChk2.ResumeLayout(False)
        Me.grpChk2.PerformLayout()
        Me.grpRbn1.ResumeLayout(False)
        Me.grpRbn1.PerformLayout()
        Me.grpRbn2.ResumeLayout(False)
        Me.grpRbn2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CntHP As Global.SK3003.CntHP
    Friend WithEvents CntFP As Global.SK3003.CntFP
    Friend WithEvents lbl店舗 As System.Windows.Forms.Label
    Friend WithEvents txt店舗From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗Kara As System.Windows.Forms.Label
    Friend WithEvents txt店舗To As NnsTextBox.NnsTextBox
    Friend WithEvents btn店舗選択 As System.Windows.Forms.Button
    Friend WithEvents lbl年月 As System.Windows.Forms.Label
    Friend WithEvents txt年月From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl年月Kara As System.Windows.Forms.Label
    Friend WithEvents txt年月To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl日付 As System.Windows.Forms.Label
    Friend WithEvents txt日付From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl日付Kara As System.Windows.Forms.Label
    Friend WithEvents txt日付To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl大分類 As System.Windows.Forms.Label
    Friend WithEvents txt大分類From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl大分類Kara As System.Windows.Forms.Label
    Friend WithEvents txt大分類To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl分類 As System.Windows.Forms.Label
    Friend WithEvents txt分類From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl分類Kara As System.Windows.Forms.Label
    Friend WithEvents txt分類To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl部門 As System.Windows.Forms.Label
    Friend WithEvents txt部門From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl部門Kara As System.Windows.Forms.Label
    Friend WithEvents txt部門To As NnsTextBox.NnsTextBox
    Friend WithEvents btn部門選択 As System.Windows.Forms.Button
    Friend WithEvents lbl仕入先 As System.Windows.Forms.Label
    Friend WithEvents txt仕入先From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl仕入先Kara As System.Windows.Forms.Label
    Friend WithEvents txt仕入先To As NnsTextBox.NnsTextBox
    Friend WithEvents btn仕入先選択 As System.Windows.Forms.Button
    Friend WithEvents lblメーカー As System.Windows.Forms.Label
    Friend WithEvents txtメーカーFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblメーカーKara As System.Windows.Forms.Label
    Friend WithEvents txtメーカーTo As NnsTextBox.NnsTextBox
    Friend WithEvents btnメーカー選択 As System.Windows.Forms.Button
    Friend WithEvents lbl商品 As System.Windows.Forms.Label
    Friend WithEvents txt商品From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl商品Kara As System.Windows.Forms.Label
    Friend WithEvents txt商品To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl得意先 As System.Windows.Forms.Label
    Friend WithEvents txt得意先From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl得意先Kara As System.Windows.Forms.Label
    Friend WithEvents txt得意先To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl担当者 As System.Windows.Forms.Label
    Friend WithEvents txt担当者From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl担当者Kara As System.Windows.Forms.Label
    Friend WithEvents txt担当者To As NnsTextBox.NnsTextBox
    Friend WithEvents lblクラス As System.Windows.Forms.Label
    Friend WithEvents txtクラスFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblクラスKara As System.Windows.Forms.Label
    Friend WithEvents txtクラスTo As NnsTextBox.NnsTextBox
    Friend WithEvents lbl委託 As System.Windows.Forms.Label
    Friend WithEvents txt委託From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl委託Kara As System.Windows.Forms.Label
    Friend WithEvents txt委託To As NnsTextBox.NnsTextBox
    Friend WithEvents lblレポート As System.Windows.Forms.Label
    Friend WithEvents txtレポートFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblレポートKara As System.Windows.Forms.Label
    Friend WithEvents txtレポートTo As NnsTextBox.NnsTextBox
    Friend WithEvents lblレジ As System.Windows.Forms.Label
    Friend WithEvents txtレジFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblレジKara As System.Windows.Forms.Label
    Friend WithEvents txtレジTo As NnsTextBox.NnsTextBox
    Friend WithEvents lbl品番 As System.Windows.Forms.Label
    Friend WithEvents txt品番From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl品番Kara As System.Windows.Forms.Label
    Friend WithEvents txt品番to As NnsTextBox.NnsTextBox
    Friend WithEvents lblカラー As System.Windows.Forms.Label
    Friend WithEvents txtカラーFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblカラーKara As System.Windows.Forms.Label
    Friend WithEvents txtカラーTo As NnsTextBox.NnsTextBox
    Friend WithEvents lblサイズ As System.Windows.Forms.Label
    Friend WithEvents txtサイズFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblサイズKara As System.Windows.Forms.Label
    Friend WithEvents txtサイズTo As NnsTextBox.NnsTextBox
    Friend WithEvents lbl季節 As System.Windows.Forms.Label
    Friend WithEvents txt季節From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl季節Kara As System.Windows.Forms.Label
    Friend WithEvents txt季節To As NnsTextBox.NnsTextBox
    Friend WithEvents btn季節選択 As System.Windows.Forms.Button
    Friend WithEvents lbl年月日 As System.Windows.Forms.Label
    Friend WithEvents txt年月日From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl年月日Kara As System.Windows.Forms.Label
    Friend WithEvents txt年月日To As NnsTextBox.NnsTextBox
    Friend WithEvents grpChk1 As System.Windows.Forms.GroupBox
    Friend WithEvents chk1_1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1_3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1_4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1_5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1_6 As System.Windows.Forms.CheckBox
    Friend WithEvents grpChk2 As System.Windows.Forms.GroupBox
    Friend WithEvents chk2_1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2_3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2_4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2_5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2_6 As System.Windows.Forms.CheckBox
    Friend WithEvents grpRbn1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbn1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_6 As System.Windows.Forms.RadioButton
    Friend WithEvents grpRbn2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbn2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_6 As System.Windows.Forms.RadioButton

End Class
