' Runs a brand sales ranking report and has no screen of its own beyond launching a range dialog.
' Load opens or reuses the database connection and hands it to every shared helper. Load then
' reads the screen-definition XML, writing a default file when none exists, into global item
' arrays, and builds the gdtbMain and gdtbTenpoTotal table schemas. Shown configures gFrmプリント範囲,
' subscribes to its events and shows it modally; the whole session runs inside that call. Function
' keys come back through gFrmプリント範囲_Out, which aggregates sales through gFrm集計明細 into the two
' tables, ranks and trims the rows, then previews, prints, writes a PDF or writes a CSV.
Imports System.Data.OracleClient
Public Class mFrmSK3003

    ''' <summary>
    ''' One string per screen item, serialized with XmlSerializer to and from the definition file.
    ''' Each string is a comma-separated record whose position 0 is a placeholder ("Dummy"). The
    ''' parsers in the XML region start reading at index 1, so every record must keep that leading
    ''' slot.
    ''' </summary>
    Public Structure XmlData
        ''' <summary>
        ''' A header row naming the columns of the item records (Name, Flag, Key, PosX and so on).
        ''' subXml_to_項目Data never splits it, so it only documents the layout for whoever edits the
        ''' file.
        ''' </summary>
        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String
        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String
        Dim Xml季節 As String
        Dim Xml年月日 As String
        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String
        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        ''' <summary>
        ''' The four report-heading records are parsed by sub帳票ヘッダー項目定義変換処理, which reads positions 1
        ''' through 30. A shorter record throws an IndexOutOfRangeException while the definition is
        ''' being read.
        ''' </summary>
        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String
        ''' <summary>
        ''' An empty value means no override. A non-empty value is shown in header slot 11 of the
        ''' dialog and copied into gstrPrinterNm.
        ''' </summary>
        Dim Xmlプリンター As String
    End Structure

#Region "定数"
    '機能キー'
    Const C_F終了 As Integer = 1
    ''' <summary>
    ''' Function-key numbers serve two purposes. They are indexes into gFrmプリント範囲.Fkey, and they are
    ''' the code e that gFrmプリント範囲_Out receives. Slots 13 and 17 are the ones Shown labels "F1 " 担当者
    ''' and "F5 " 設定.
    ''' </summary>
    Const C_F中止 As Integer = 3
    Const C_F印刷 As Integer = 5
    Const C_F即印刷 As Integer = 6
    Const C_FＰＤＦ As Integer = 7
    Const C_FＣＳＶ As Integer = 8
    Const C_F実行 As Integer = 12
    Const C_F担当 As Integer = 13
    Const C_F設定 As Integer = 17

    '取得'
    Const C_店舗 As Integer = 1
    ''' <summary>
    ''' Row indexes into gudt項目Data. Row 0 is the title record, and each constant here is the slot
    ''' that sub各項目定義変換処理 fills from the matching XmlData field.
    ''' </summary>
    Const C_年月 As Integer = 2
    Const C_日付 As Integer = 3
    Const C_大分 As Integer = 4
    Const C_分類 As Integer = 5
    Const C_部門 As Integer = 6
    Const C_仕入先 As Integer = 7
    Const C_メーカー As Integer = 8
    Const C_商品 As Integer = 9
    Const C_得意先 As Integer = 10
    Const C_担当者 As Integer = 11
    Const C_担当者変更 As Integer = 91
    Const C_クラス As Integer = 12
    Const C_委託 As Integer = 13
    Const C_レポート As Integer = 14
    Const C_レジ As Integer = 15
    Const C_品番 As Integer = 16
    Const C_カラー As Integer = 17
    Const C_サイズ As Integer = 18
    Const C_季節 As Integer = 19
    Const C_年月日 As Integer = 20

    '項目番号'
    Const C_店舗F As Integer = 1
    ''' <summary>
    ''' From-field item numbers follow the pattern 2k-1 for retrieval constant k, and the To numbers
    ''' in the next block are 2k. For example, 店舗 (k=1) uses 1 and 2, and 年月 (k=2) uses 3 and 4.
    ''' </summary>
    Const C_年月F As Integer = 3
    Const C_日付F As Integer = 5
    Const C_大分F As Integer = 7
    Const C_分類F As Integer = 9
    Const C_部門F As Integer = 11
    Const C_仕入先F As Integer = 13
    Const C_メーカーF As Integer = 15
    Const C_商品F As Integer = 17
    Const C_得意先F As Integer = 19
    Const C_担当者F As Integer = 21
    Const C_クラスF As Integer = 23
    Const C_委託F As Integer = 25
    Const C_レポートF As Integer = 27
    Const C_レジF As Integer = 29
    Const C_品番F As Integer = 31
    Const C_カラーF As Integer = 33
    Const C_サイズF As Integer = 35
    Const C_季節F As Integer = 37
    Const C_年月日F As Integer = 39

    '項目番号'
    Const C_店舗T As Integer = 2
    Const C_年月T As Integer = 4
    Const C_日付T As Integer = 6
    Const C_大分T As Integer = 8
    Const C_分類T As Integer = 10
    Const C_部門T As Integer = 12
    Const C_仕入先T As Integer = 14
    Const C_メーカーT As Integer = 16
    Const C_商品T As Integer = 18
    Const C_得意先T As Integer = 20
    Const C_担当者T As Integer = 22
    Const C_クラスT As Integer = 24
    Const C_委託T As Integer = 26
    Const C_レポートT As Integer = 28
    Const C_レジT As Integer = 30
    Const C_品番T As Integer = 32
    Const C_カラーT As Integer = 34
    Const C_サイズT As Integer = 36
    Const C_季節T As Integer = 38
    Const C_年月日T As Integer = 40

    ''' <summary>
    ''' Indexes into gudtチェックボックス項目Data, filled from Xmlチェック1 and Xmlチェック2. The radio constants
    ''' below play the same role for gudtラジオボックス項目Data.
    ''' </summary>
    Const C_チェック1 As Integer = 1
    Const C_チェック2 As Integer = 2

    Const C_ラジオ1 As Integer = 1
    Const C_ラジオ2 As Integer = 2

    '帳票ヘッダー項目番号'
    Const C_ヘッダー1 As Integer = 1
    ''' <summary>
    ''' Slots in gudt帳票ヘッダー項目Data, one for each of the four report-heading records A to D.
    ''' </summary>
    Const C_ヘッダー2 As Integer = 2
    Const C_ヘッダー3 As Integer = 3
    Const C_ヘッダー4 As Integer = 4

    '基本単位
    Const C_基本 As Integer = 0
    '売場バラ
    Const C_バラ As Integer = 1
#End Region

#Region "変数"
    ''' <summary>
    ''' True only when Load opened the connection itself. FormClosed closes it only in that case, so
    ''' a connection that was already open when Load ran is left open.
    ''' </summary>
    Dim mblnDBOpen As Boolean
    ''' <summary>
    ''' Relative path that is appended to gstrAPL_PATH when the definition is read. Shown also
    ''' passes it to the range dialog.
    ''' </summary>
    Dim mstr画面定義_File As String = "\INI\SK3003_ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ.xml"
    Dim mstrXml画面定義_File As String

    ''' <summary>
    ''' Used both to read and to write the definition file, so the half-width kana and kanji in the
    ''' records round-trip through the same encoding.
    ''' </summary>
    Dim Shift_JIS As Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Holds the deserialized definition, or the defaults from subXML_NoFile. Every parse in
    ''' subXml_to_項目Data reads from this structure.
    ''' </summary>
    Public mXml画面定義 As XmlData
    ''' <summary>
    ''' Created with the form and reused for both Deserialize in subXml_画面定義_Read and Serialize in
    ''' subXML_NoFile.
    ''' </summary>
    Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' Each aggregation pass adds its output row count here, and sub印刷対象ﾃﾞｰﾀ抽出 then overwrites it
    ''' with the final number of report rows. Every output key in gFrmプリント範囲_Out tests it for
    ''' greater than zero before producing anything.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0D
    Private mdecRec_Cnt_M As Decimal = 0D
    Private mdecRec_Cnt_T As Decimal = 0D

    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer

    ''' <summary>
    ''' The raw command-line argument string captured in Load. subXml_to_項目Data splits it on commas
    ''' into gudtCommandData(1) to (5).
    ''' </summary>
    Dim mstrCommand As String
#End Region

    ''' <summary>
    ''' Application.Run returns when this form closes, and that closing happens right after the
    ''' range dialog shown in the Shown handler is dismissed.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New mFrmSK3003)
    End Sub


    ''' <summary>
    ''' Copies the current staff code, staff level and last CSV folder into the shared settings
    ''' before psb共通終了 runs, so that call sees the values from this session. It then closes the
    ''' connection if this form owns it and drops every shared object. Because gobjCommDB becomes
    ''' Nothing here, Load can tell that an early Close happened while the definition was being
    ''' read.
    ''' </summary>
    Private Sub mFrmSK3003_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The "00000" format pads the staff code to five digits. For example, 42 becomes "00042".
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()

        ' When Load only borrowed an already open connection, mblnDBOpen is False and the
        ' connection stays open.
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If
        ' Load and Shown test these references for Nothing to detect that the form was closed
        ' before they ran.
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjDbnri = Nothing
        gobjBunri = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjMaker = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjClass = Nothing
        gobjSname = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrmプリント範囲 = Nothing

    End Sub

    ''' <summary>
    ''' The order of steps matters. pfc共通開始 must fill Xml初期設定 before its values are copied into
    ''' globals. The connection must be set on each helper before fncシステム_get and subGetSnameNM
    ''' query the database. The definition must be parsed before Shown hands gudt項目Data to the
    ''' dialog.
    ''' </summary>
    Private Sub mFrmSK3003_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' gstrAPL_PATH is also the base folder for the definition file path built in
        ' subXml_画面定義_Read.
        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' The End statement stops the process at once, without raising FormClosed, so nothing is
        ' saved on this path or on the connection failure below.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' If the shared connection is closed, a new one is opened through gobjCommDB and adopted
        ' here. If it is already open, it is lent to gobjCommDB. mblnDBOpen records which of the
        ' two happened.
        If mcnnMate.State = ConnectionState.Closed Then
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        ' Every helper object and sub-form uses the same connection. A helper left out of this
        ' list would query with whatever connection it already holds.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        ' Each helper also gets the same common object, so messages and settings come from one
        ' place.
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjDbnri.mobjcommDB = gobjCommDB
        gobjBunri.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjKmf.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' pfcGetSysdate fills mintSYSDATE and mintSYSDATE_Time, which are recorded as the run's
        ' start date and time.
        gobjCommDB.pfcGetSysdate()

        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' CInt, CLng and CBool throw on a setting value that cannot be converted. Nothing here
        ' catches the exception, so a bad entry in the shared settings makes Load fail.
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        ' CBool on a string accepts "True" or "False", and also numeric text such as "1" or "0".
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
        gintIni下代表示 = CInt(gobjCommDB.Xml初期設定.Xml下代表示)
        ' Command() returns everything after the executable name as one string. For example, a
        ' launch with "3" yields "3".
        mstrCommand = Command()

        '画面定義'
        subXml_画面定義_Read()
        ' A bad definition file has closed the form, and FormClosed has released the objects.
        If gobjCommDB Is Nothing Then Exit Sub

        '期首取得'

        gobjSystm.subシステム_Clear_All()

        ' The company code is placed in row 0 as the lookup key before fncシステム_get runs. The
        ' period start and closing day are then read back from the same row and later given to the
        ' date manager in subプリント実行処理.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社

        gobjSystm.fncシステム_get()

        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME

        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME

        '初期設定'
        subMainDataTable_Set()
        ' The table schemas are created only here; later runs only clear rows. Calling these setup
        ' methods a second time would add columns that already exist and throw.
        subTenpoTotalDataTable_Set()


        '各項目名称取得'
        subGetSnameNM()

    End Sub


    ''' <summary>
    ''' Prepares the range dialog from the parsed definition and hands it the shared arrays. It
    ''' fills the header and function-key panels, sets default selections, applies the command-line
    ''' choice and shows the dialog modally. Everything the user does happens inside that ShowDialog
    ''' call, through the event handlers subscribed first.
    ''' </summary>
    Private Sub FrmSK3003_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Mono still shows a form that was closed during Load.
        If gFrmプリント範囲 Is Nothing Then Exit Sub

        ' Each dialog event is routed to a handler in this form. gFrmプリント範囲_Out carries every
        ' function-key press, so it is the entry point for every output.
        AddHandler gFrmプリント範囲.Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
        AddHandler gFrmプリント範囲.Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
        AddHandler gFrmプリント範囲.Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
        AddHandler gFrmプリント範囲.Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
        AddHandler gFrmプリント範囲.Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go

        ' The dialog receives the same definition file name, so both forms refer to one file.
        gFrmプリント範囲.mstr画面定義_File = mstr画面定義_File

        ' After the assignment, the dialog's field refers to the same array object as the global.
        ' Changes made through either name, such as the default flags set further down, are seen
        ' by both.
        ReDim gFrmプリント範囲.gudtCommandData(gudtCommandData.Length)
        gFrmプリント範囲.gudtCommandData = gudtCommandData

        ReDim gFrmプリント範囲.gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
        gFrmプリント範囲.gudtチェックボックス項目Data = gudtチェックボックス項目Data

        ReDim gFrmプリント範囲.gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
        gFrmプリント範囲.gudtラジオボックス項目Data = gudtラジオボックス項目Data

        ReDim gFrmプリント範囲.gudt項目Data(gudt項目Data.Length)
        gFrmプリント範囲.gudt項目Data = gudt項目Data

        ' Row 0 is the title record, and its Memo1 column holds the report title padded with
        ' trailing spaces. TrimEnd drops the padding before the title is shown or used in file
        ' names.
        gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd()
        ' Both full-width and half-width spaces are removed for the caption. For example, the
        ' default "ﾌﾞ ﾗ ﾝ ﾄﾞ 別 売 上" becomes "ﾌﾞﾗﾝﾄﾞ別売上".
        gFrmプリント範囲.Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

        ' Header panel slots 0 to 8 hold title, name, version and labelled store, terminal and
        ' staff values. Slot 11 is used only when the definition names a printer.
        gFrmプリント範囲.CntHP.mcntHP_Init()
        gFrmプリント範囲.CntHP.mcntHP_NAME(0) = gHeaderTitle
        gFrmプリント範囲.CntHP.mcntHP_NAME(1) = gstrName
        gFrmプリント範囲.CntHP.mcntHP_NAME(2) = gstrVER
        gFrmプリント範囲.CntHP.mcntHP_NAME(3) = "店舗番号:"
        ' The "####0" format gives at least one digit with no padding. For example, store 7 shows
        ' as "7" and store 0 shows as "0".
        gFrmプリント範囲.CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
        gFrmプリント範囲.CntHP.mcntHP_NAME(5) = "端末番号:"
        gFrmプリント範囲.CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
        gFrmプリント範囲.CntHP.mcntHP_NAME(7) = "担当者:"
        gFrmプリント範囲.CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

        If Len(mXml画面定義.Xmlプリンター.Trim()) > 0 Then
            gFrmプリント範囲.CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
        End If
        gFrmプリント範囲.CntHP.mcntHP_Disp()

        ' Each function-key slot carries an enabled flag, a key label, a caption and background
        ' and foreground colours. Slot 0 is set along with F1.
        gFrmプリント範囲.CntFP.mcntFP_Init()

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(0) = True
        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(1) = True
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(1) = "F1"
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(1) = "終了"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(1) = Color.LightCoral
        gFrmプリント範囲.CntFP.mcntFPcolFColor(1) = Color.Black

        ' F3, slot 13 and slot 17 start disabled on the panel. The explicit Fkey assignments
        ' further down still set those keys to True in Fkey.
        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(3) = False
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(3) = "F3"
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(3) = "中止"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(3) = Color.LightPink
        gFrmプリント範囲.CntFP.mcntFPcolFColor(3) = Color.Red

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(5) = True
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(5) = "F5"
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(5) = "表示"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(5) = gcolB表示
        gFrmプリント範囲.CntFP.mcntFPcolFColor(5) = gcolF表示

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(6) = True
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(6) = "F6"
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(6) = "即印字"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(6) = gcolB即印字
        gFrmプリント範囲.CntFP.mcntFPcolFColor(6) = gcolF即印字

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(7) = True
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(7) = "F7"
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
        gFrmプリント範囲.CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(8) = True
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(8) = "F8"
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
        gFrmプリント範囲.CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(13) = False
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(13) = "F1 "
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(13) = "担当者"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(13) = Color.LightGray
        gFrmプリント範囲.CntFP.mcntFPcolFColor(13) = Color.Black

        gFrmプリント範囲.CntFP.mcntFPintF_FUNC(17) = False
        gFrmプリント範囲.CntFP.mcntFPstrL_NAME(17) = "F5 "
        gFrmプリント範囲.CntFP.mcntFPstrB_NAME(17) = "設定"
        gFrmプリント範囲.CntFP.mcntFPcolBColor(17) = Color.LightGray
        gFrmプリント範囲.CntFP.mcntFPcolFColor(17) = Color.Black

        ' Copies the panel's enabled flags into the dialog's Fkey array for keys 1 to 24. The
        ' assignments that follow override individual entries.
        For i As Integer = 1 To 24
            gFrmプリント範囲.Fkey(i) = gFrmプリント範囲.CntFP.mcntFPintF_FUNC(i)
        Next

        ' Throughout this form, cntsubFP_Disp(1) follows panel setup, (5) follows a change to
        ' mcntFPstrMsg, and (6) follows a change to mcntFPintPbar.
        gFrmプリント範囲.CntFP.cntsubFP_Disp(1)

        ' Starts with no pending cancel, so the first lost-focus event is handled normally.
        gFrmプリント範囲.mblnChk_Cancel = False

        ' Slot 8 is set again with five-digit padding, replacing the "####0" form used above. For
        ' example, 42 shows as "00042".
        gFrmプリント範囲.CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
        gFrmプリント範囲.CntHP.mcntHP_Disp()

        gFrmプリント範囲.Fkey(C_F終了) = True
        gFrmプリント範囲.Fkey(C_F中止) = True
        gFrmプリント範囲.Fkey(C_F印刷) = True
        gFrmプリント範囲.Fkey(C_F即印刷) = True
        gFrmプリント範囲.Fkey(C_FＰＤＦ) = True
        gFrmプリント範囲.Fkey(C_FＣＳＶ) = True
        gFrmプリント範囲.Fkey(C_F担当) = True
        gFrmプリント範囲.Fkey(C_F設定) = True


        ' subFkey_Function applies the Fkey array to the dialog, which is why every Fkey
        ' assignment has to come before this call.
        gFrmプリント範囲.subFkey_Function()

        ' By default all three print-store boxes of check group 1 are checked. In the default
        ' definition these are 個別店舗, 事業部合計 and 店舗合計, which feed gblnItemTenpo, gblnGrup and
        ' gblnAllTenpo.
        gFrmプリント範囲.gudtチェックボックス項目Data(1).mblnchkNm1_Chk = True
        gFrmプリント範囲.gudtチェックボックス項目Data(1).mblnchkNm2_Chk = True
        gFrmプリント範囲.gudtチェックボックス項目Data(1).mblnchkNm3_Chk = True

        ' Radio group 1 defaults to option 1 (ﾍﾞｽﾄ, descending sales), and the period group
        ' defaults to option 6 (期間指定).
        gFrmプリント範囲.gudtラジオボックス項目Data(1).mblnchkNm1_Chk = True
        gFrmプリント範囲.gudtラジオボックス項目Data(2).mblnchkNm6_Chk = True

        ' Runs after the defaults, so a valid first command-line argument adds its own period
        ' choice.
        subCommand_処理()

        ' Modal. This handler continues only after the dialog closes.
        gFrmプリント範囲.ShowDialog()

        ' Mono does not close a disabled form.
        Me.Enabled = True
        ' Closing this form ends Application.Run in Main, so the program exits once the range
        ' dialog is gone, and FormClosed saves the settings.
        Me.Close()

    End Sub


    ''' <summary>
    ''' Uses the first command-line argument to pick the period option in radio group 2, but only
    ''' when that group's Flag is 1. Text that is blank, non-numeric or zero selects option 6.
    ''' Values 1 to 6 select that option, and anything else selects option 6. Flags are only set to
    ''' True here, so the option 6 flag already set in Shown stays True alongside the chosen one.
    ''' </summary>
    Private Sub subCommand_処理()
        With gFrmプリント範囲
            If .gudtラジオボックス項目Data(2).mintFlag = 1 Then
                ' For strings, VB treats Nothing and "" as equal, so this branch also catches the
                ' empty entry that Split("", ",") produces when no arguments are given.
                If gudtCommandData(1).mstrCommand = Nothing Then
                    .gudtラジオボックス項目Data(2).mblnchkNm6_Chk = True
                ElseIf IsNumeric(gudtCommandData(1).mstrCommand) = False Then
                    .gudtラジオボックス項目Data(2).mblnchkNm6_Chk = True
                ElseIf CInt(gudtCommandData(1).mstrCommand) = 0 Then
                    .gudtラジオボックス項目Data(2).mblnchkNm6_Chk = True
                Else
                    ' IsNumeric accepts text such as "2.5", and CInt rounds it to even. "2.5"
                    ' therefore gives 2 and selects option 2, while "0.4" rounds to 0 and was
                    ' already sent to option 6.
                    Select Case CInt(gudtCommandData(1).mstrCommand)
                        Case 1
                            .gudtラジオボックス項目Data(2).mblnchkNm1_Chk = True
                        Case 2
                            .gudtラジオボックス項目Data(2).mblnchkNm2_Chk = True
                        Case 3
                            .gudtラジオボックス項目Data(2).mblnchkNm3_Chk = True
                        Case 4
                            .gudtラジオボックス項目Data(2).mblnchkNm4_Chk = True
                        Case 5
                            .gudtラジオボックス項目Data(2).mblnchkNm5_Chk = True
                        Case 6
                            .gudtラジオボックス項目Data(2).mblnchkNm6_Chk = True
                        Case Else
                            .gudtラジオボックス項目Data(2).mblnchkNm6_Chk = True
                    End Select
                End If
            End If
        End With

    End Sub


#Region "XML処理"
    ''' <summary>
    ''' If the definition file exists, it is deserialized and parsed. Any failure, including a bad
    ''' field during parsing, shows a message and closes the form, which makes Load stop. If the
    ''' file is missing, defaults are written to disk and parsed without a Try, so an error in them
    ''' propagates out of Load.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If System.IO.File.Exists(mstrXml画面定義_File) Then
            Dim objFile As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                ' Deserialize returns Object, and CType unboxes it into the structure. A file
                ' whose root or element names do not match XmlData throws and goes to the Catch.
                mXml画面定義 = CType(serializer.Deserialize(objFile), XmlData)
                ' Closed before parsing so the file is released even if parsing then fails.
                objFile.Close()

                subXml_to_項目Data()

            Catch ex As Exception

                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' The reader may already be closed here when the failure came from
                ' subXml_to_項目Data. Calling Close a second time on a StreamReader does not throw.
                objFile.Close()
                ' Enabled is restored before Close, as in Shown. The Close raises FormClosed,
                ' which is what sets gobjCommDB to Nothing for the check in Load.
                Me.Enabled = True
                Me.Close()
                Exit Sub

            End Try
        Else

            ' subXML_NoFile both fills mXml画面定義 and saves it, so the next start finds a file and
            ' takes the other branch.
            subXML_NoFile()
            subXml_to_項目Data()
        End If

    End Sub

    ''' <summary>
    ''' Fills every field with a default record and writes the structure to the definition file.
    ''' Item records follow the Xml名称 header: Name, Flag, Key, PosX, PosY, Index, TabStop, Home,
    ''' Order, NoteFlag, NoteContents, ToTxtFlag, InitFrom, InitTo, NnsMaxByte, CopyFlag, Memo1,
    ''' Memo2. These sit at split positions 1 to 18.
    ''' </summary>
    Private Sub subXML_NoFile()

        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        ' In the title record, Flag 0001 gives gudt項目Data(0).mintFlag = 1, which makes subプリント実行処理
        ' pre-load gdtbMain through subMainTable_New_Set. Memo1 holds the report title used for
        ' captions and file names.
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,ﾌﾞ ﾗ ﾝ ﾄﾞ 別 売 上 ﾗ ﾝ ｷ ﾝ ｸﾞ                                    ,                  ,"
        ' Flag 0010 parses to 10, which sends the store filter through the selection list in
        ' sub店舗_範囲_To_集計. InitTo "0000000099999" becomes 99999 through CLng.
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:   ,0010,003,0270,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0001,000,0270,0176,0002,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000007,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,基準日付*:     ,0001,001,0270,0202,0003,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000010,00000000,日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0270,0234,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0270,0286,0000,0001,0006,00000,0000,分類                  ,000000000,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*:         ,0000,006,0270,0336,0000,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0270,0386,0000,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,ブランド*: ,0000,008,0270,0386,0000,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,010,0270,0498,0000,0001,0101,00001,0000,商品　　              ,000000001,0000000000000,0999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:     ,0000,012,0270,0554,0000,0001,0022,00001,0000,得意先　              ,000000001,0000000000000,0999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0000,011,0270,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0000,009,0270,0498,0000,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,委託:     　   ,0000,019,0270,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,順位:      ,0001,015,0270,0286,0005,0001,0999,00001,0000,レポート　            ,000000000,0000000000000,0000000000999,0000000003,00000001,順位を設定してください。　                      　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号:      ,0000,020,0270,0430,0000,0001,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        mXml画面定義.Xml品番 = "Dummy,品番*: 　　　　,0000,021,0270,0436,0000,0001,0030,00001,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,カラー*:   　,0000,021,0270,0286,0000,0001,0999,00001,0000,カラー　　            ,000000000,0000000000000,0000000000999,0000000003,00000001,カラーを設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,サイズ*: 　　,0000,021,0270,0486,0000,0001,1306,00001,0000,サイズ                ,000000001,0000000000000,0000000000099,0000000003,00000001,サイズ番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,シーズン*: 　　,0010,021,0270,0234,0004,0001,1303,00001,0000,シーズン              ,000000001,0000000000000,0000000000009,0000000001,00000001,シーズン番号を設定してください。　　　　　　　　　　　　   ,                  ,"
        ' Records whose Flag is 0 are parsed but skipped by the filter builder in sub集計明細_共通項目作成.
        mXml画面定義.Xml年月日 = "Dummy,年月日*:     ,0000,001,0270,0536,0000,0001,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"

        ' Check records use the layout Flag, group caption, X, Y, width, height, then six blocks
        ' of enabled, X, Y, caption. Here the group sits at 270,420 with size 590x62, and box 1 is
        ' enabled at 152,24 with the caption 個別店舗.
        mXml画面定義.Xmlチェック1 = "Dummy,1,プリント店舗,270,420,590,062,1,152,024,個別店舗,1,304,024,事業部合計,1,456,024,店舗合計,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
        mXml画面定義.Xmlチェック2 = "Dummy,0,プリント店舗,222,400,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

        ' Radio records use the same layout as check records. The full-width space before Dummy is
        ' harmless because position 0 is never read.
        mXml画面定義.Xmlラジオ1 = "　Dummy,1,ﾍﾞｽﾄ・ﾜｰｽﾄ  ,270,490,590,062,1,152,024,ﾍﾞｽﾄ    ,1,388,024,ﾜｰｽﾄ    ,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
        ' The six option captions here are in the same order that gFrmプリント範囲_Out maps to
        ' gintRbnFlag2 values 1 to 6: daily, week, monthly, quarter, yearly and custom period.
        mXml画面定義.Xmlラジオ2 = "　Dummy,1,期間指定    ,030,114,220,300,1,060,040,日 次   ,1,060,080,週      ,1,060,120,月　次  ,1,060,160,４半期  ,1,060,200,年　次  ,1,060,240,期間指定,"

        ' Report-heading records carry trailing empty positions so that positions 1 to 30 exist
        ' for sub帳票ヘッダー項目定義変換処理.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,順位,ﾌﾞﾗﾝﾄﾞ名,売上金額,構成比,売上原価,構成比,原価率,粗利金額,構成比,粗利率,在庫金額,構成比,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,    ,        ,         ,        ,        ,      ,      ,        ,        ,      ,      ,        ,        ,      ,      ,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,部門,部門名称,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        ' An empty printer name leaves the dialog's header slot 11 untouched.
        mXml画面定義.Xmlプリンター = ""

        ' False means overwrite. The INI folder must already exist under the application path, or
        ' the StreamWriter constructor throws out of Load.
        Dim objFile As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(objFile, mXml画面定義)
        objFile.Close()

    End Sub

    ''' <summary>
    ''' Splits every record on commas and passes the pieces to the parser for that kind of item, in
    ''' constant-index order. It then copies the printer name and splits the command line. Any CInt
    ''' or CBool failure here aborts the rest of the parse.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        Dim wstrData() As String

        ' This value is replaced when the title record is parsed right after, because sub各項目定義変換処理
        ' always assigns mintHome from position 8 (0999 in the default).
        gudt項目Data(0).mintHome = 14

        wstrData = Split(mXml画面定義.Xmlタイトル, ",")
        sub各項目定義変換処理(wstrData, 0)

        wstrData = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(wstrData, C_店舗)

        wstrData = Split(mXml画面定義.Xml年月, ",")
        sub各項目定義変換処理(wstrData, C_年月)

        wstrData = Split(mXml画面定義.Xml日付, ",")
        sub各項目定義変換処理(wstrData, C_日付)

        wstrData = Split(mXml画面定義.Xml大分類, ",")
        sub各項目定義変換処理(wstrData, C_大分)

        wstrData = Split(mXml画面定義.Xml分類, ",")
        sub各項目定義変換処理(wstrData, C_分類)

        wstrData = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(wstrData, C_部門)

        wstrData = Split(mXml画面定義.Xml仕入先, ",")
        sub各項目定義変換処理(wstrData, C_仕入先)

        wstrData = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(wstrData, C_メーカー)

        wstrData = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(wstrData, C_商品)

        wstrData = Split(mXml画面定義.Xml得意先, ",")
        sub各項目定義変換処理(wstrData, C_得意先)

        wstrData = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(wstrData, C_担当者)

        wstrData = Split(mXml画面定義.Xmlクラス, ",")
        sub各項目定義変換処理(wstrData, C_クラス)

        wstrData = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(wstrData, C_委託)

        wstrData = Split(mXml画面定義.Xmlレポート, ",")
        sub各項目定義変換処理(wstrData, C_レポート)

        wstrData = Split(mXml画面定義.Xmlレジ, ",")
        sub各項目定義変換処理(wstrData, C_レジ)

        wstrData = Split(mXml画面定義.Xml品番, ",")
        sub各項目定義変換処理(wstrData, C_品番)

        wstrData = Split(mXml画面定義.Xmlカラー, ",")
        sub各項目定義変換処理(wstrData, C_カラー)

        wstrData = Split(mXml画面定義.Xmlサイズ, ",")
        sub各項目定義変換処理(wstrData, C_サイズ)

        wstrData = Split(mXml画面定義.Xml季節, ",")
        sub各項目定義変換処理(wstrData, C_季節)

        wstrData = Split(mXml画面定義.Xml年月日, ",")
        sub各項目定義変換処理(wstrData, C_年月日)

        ' Check and radio records go to their own parsers because their layout differs from item
        ' records.
        wstrData = Split(mXml画面定義.Xmlチェック1, ",")
        subチェックボックス定義変換処理(wstrData, C_チェック1)

        wstrData = Split(mXml画面定義.Xmlチェック2, ",")
        subチェックボックス定義変換処理(wstrData, C_チェック2)

        wstrData = Split(mXml画面定義.Xmlラジオ1, ",")
        subラジオボックス定義変換処理(wstrData, C_ラジオ1)

        wstrData = Split(mXml画面定義.Xmlラジオ2, ",")
        subラジオボックス定義変換処理(wstrData, C_ラジオ2)

        wstrData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        sub帳票ヘッダー項目定義変換処理(wstrData, C_ヘッダー1)

        wstrData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        sub帳票ヘッダー項目定義変換処理(wstrData, C_ヘッダー2)

        wstrData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        sub帳票ヘッダー項目定義変換処理(wstrData, C_ヘッダー3)

        wstrData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        sub帳票ヘッダー項目定義変換処理(wstrData, C_ヘッダー4)

        ' An empty printer name is copied as well.
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' mstrCommand is set in Load before this method runs, so the split sees the real
        ' arguments. An empty string still yields one empty element.
        wstrData = Split(mstrCommand, ",")
        subＣｏｍｍａｎｄ項目定義変換処理(wstrData)

    End Sub

    ''' <summary>
    ''' Copies at most the first five comma-separated arguments into gudtCommandData(1) to (5).
    ''' Extra arguments are ignored, and missing ones leave their entries unchanged. For example,
    ''' "3,abc" sets entry 1 to "3" and entry 2 to "abc".
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        Dim i As Integer

        For i = 0 To strData.GetUpperBound(0)
            Select Case i
                Case 0
                    gudtCommandData(1).mstrCommand = strData(0)
                Case 1
                    gudtCommandData(2).mstrCommand = strData(1)
                Case 2
                    gudtCommandData(3).mstrCommand = strData(2)
                Case 3
                    gudtCommandData(4).mstrCommand = strData(3)
                Case 4
                    gudtCommandData(5).mstrCommand = strData(4)
            End Select
        Next

    End Sub


    ''' <summary>
    ''' Reads report heading texts from positions 1 to 30, so a record needs at least 31
    ''' comma-separated positions.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        Dim i As Integer

        i = intI
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm30 = strData(30)

    End Sub

    ''' <summary>
    ''' The index arithmetic walks fixed pairs: 1 and 2 are flag and caption, 3 and 4 are location,
    ''' 5 and 6 are size. Option n then uses 4n+3 for enabled, 4n+4 for X, 4n+5 for Y and 4n+6 for
    ''' caption. Option 3 therefore reads positions 15 to 18, and the record needs positions 0 to
    ''' 30.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        Dim i As Integer

        i = intI

        ' CInt throws on blank or non-numeric text. A file with such a value fails inside the Try
        ' of subXml_画面定義_Read.
        gudtチェックボックス項目Data(i).mintFlag = CInt(strData(1))
        gudtチェックボックス項目Data(i).mstrGbxNm = strData(2)
        gudtチェックボックス項目Data(i).mintLocationX = CInt(strData(1 + 2))
        gudtチェックボックス項目Data(i).mintLocationY = CInt(strData(2 + 2))
        gudtチェックボックス項目Data(i).mintSizeWidth = CInt(strData(1 + 4))
        gudtチェックボックス項目Data(i).mintSizeHeight = CInt(strData(2 + 4))

        ' CBool on text gives True for "1" and False for "0", so the default records switch
        ' options on and off with 1 and 0.
        gudtチェックボックス項目Data(i).mblnchkNm1Flag = CBool(strData(1 + 6))
        gudtチェックボックス項目Data(i).mintchkNm1_X = CInt(strData(2 + 6))
        gudtチェックボックス項目Data(i).mintchkNm1_Y = CInt(strData(1 + 8))
        gudtチェックボックス項目Data(i).mstrchkNm1 = strData(2 + 8)

        gudtチェックボックス項目Data(i).mblnchkNm2Flag = CBool(strData(1 + 10))
        gudtチェックボックス項目Data(i).mintchkNm2_X = CInt(strData(2 + 10))
        gudtチェックボックス項目Data(i).mintchkNm2_Y = CInt(strData(1 + 12))
        gudtチェックボックス項目Data(i).mstrchkNm2 = strData(2 + 12)

        gudtチェックボックス項目Data(i).mblnchkNm3Flag = CBool(strData(1 + 14))
        gudtチェックボックス項目Data(i).mintchkNm3_X = CInt(strData(2 + 14))
        gudtチェックボックス項目Data(i).mintchkNm3_Y = CInt(strData(1 + 16))
        gudtチェックボックス項目Data(i).mstrchkNm3 = strData(2 + 16)

        gudtチェックボックス項目Data(i).mblnchkNm4Flag = CBool(strData(1 + 18))
        gudtチェックボックス項目Data(i).mintchkNm4_X = CInt(strData(2 + 18))
        gudtチェックボックス項目Data(i).mintchkNm4_Y = CInt(strData(1 + 20))
        gudtチェックボックス項目Data(i).mstrchkNm4 = strData(2 + 20)

        gudtチェックボックス項目Data(i).mblnchkNm5Flag = CBool(strData(1 + 22))
        gudtチェックボックス項目Data(i).mintchkNm5_X = CInt(strData(2 + 22))
        gudtチェックボックス項目Data(i).mintchkNm5_Y = CInt(strData(1 + 24))
        gudtチェックボックス項目Data(i).mstrchkNm5 = strData(2 + 24)

        gudtチェックボックス項目Data(i).mblnchkNm6Flag = CBool(strData(1 + 26))
        gudtチェックボックス項目Data(i).mintchkNm6_X = CInt(strData(2 + 26))
        gudtチェックボックス項目Data(i).mintchkNm6_Y = CInt(strData(1 + 28))
        gudtチェックボックス項目Data(i).mstrchkNm6 = strData(2 + 28)

    End Sub
    ''' <summary>
    ''' Same layout and index arithmetic as the check-box parser, but filling gudtラジオボックス項目Data.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        Dim i As Integer

        i = intI

        gudtラジオボックス項目Data(i).mintFlag = CInt(strData(1))
        gudtラジオボックス項目Data(i).mstrGbxNm = strData(2)
        gudtラジオボックス項目Data(i).mintLocationX = CInt(strData(1 + 2))
        gudtラジオボックス項目Data(i).mintLocationY = CInt(strData(2 + 2))
        gudtラジオボックス項目Data(i).mintSizeWidth = CInt(strData(1 + 4))
        gudtラジオボックス項目Data(i).mintSizeHeight = CInt(strData(2 + 4))

        gudtラジオボックス項目Data(i).mblnchkNm1Flag = CBool(strData(1 + 6))
        gudtラジオボックス項目Data(i).mintchkNm1_X = CInt(strData(2 + 6))
        gudtラジオボックス項目Data(i).mintchkNm1_Y = CInt(strData(1 + 8))
        gudtラジオボックス項目Data(i).mstrchkNm1 = strData(2 + 8)

        gudtラジオボックス項目Data(i).mblnchkNm2Flag = CBool(strData(1 + 10))
        gudtラジオボックス項目Data(i).mintchkNm2_X = CInt(strData(2 + 10))
        gudtラジオボックス項目Data(i).mintchkNm2_Y = CInt(strData(1 + 12))
        gudtラジオボックス項目Data(i).mstrchkNm2 = strData(2 + 12)

        gudtラジオボックス項目Data(i).mblnchkNm3Flag = CBool(strData(1 + 14))
        gudtラジオボックス項目Data(i).mintchkNm3_X = CInt(strData(2 + 14))
        gudtラジオボックス項目Data(i).mintchkNm3_Y = CInt(strData(1 + 16))
        gudtラジオボックス項目Data(i).mstrchkNm3 = strData(2 + 16)

        gudtラジオボックス項目Data(i).mblnchkNm4Flag = CBool(strData(1 + 18))
        gudtラジオボックス項目Data(i).mintchkNm4_X = CInt(strData(2 + 18))
        gudtラジオボックス項目Data(i).mintchkNm4_Y = CInt(strData(1 + 20))
        gudtラジオボックス項目Data(i).mstrchkNm4 = strData(2 + 20)

        gudtラジオボックス項目Data(i).mblnchkNm5Flag = CBool(strData(1 + 22))
        gudtラジオボックス項目Data(i).mintchkNm5_X = CInt(strData(2 + 22))
        gudtラジオボックス項目Data(i).mintchkNm5_Y = CInt(strData(1 + 24))
        gudtラジオボックス項目Data(i).mstrchkNm5 = strData(2 + 24)

        gudtラジオボックス項目Data(i).mblnchkNm6Flag = CBool(strData(1 + 26))
        gudtラジオボックス項目Data(i).mintchkNm6_X = CInt(strData(2 + 26))
        gudtラジオボックス項目Data(i).mintchkNm6_Y = CInt(strData(1 + 28))
        gudtラジオボックス項目Data(i).mstrchkNm6 = strData(2 + 28)

    End Sub

    ''' <summary>
    ''' Maps item-record positions 1 to 18 onto gudt項目Data(intI). Position 1 is the label text; Flag
    ''' and the next eight positions are integers. InitFrom and InitTo are Long, except for 品番. Flag
    ''' values 10 and 11 mean a selection-list filter, 1 means a From/To range and 0 means no
    ''' filter, as used in sub集計明細_共通項目作成.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        Dim i As Integer

        i = intI

        gudt項目Data(i).mstrName = strData(1)
        gudt項目Data(i).mintFlag = CInt(strData(1 + 1))
        gudt項目Data(i).mintKey = CInt(strData(1 + 2))
        gudt項目Data(i).mintPosX = CInt(strData(1 + 3))
        gudt項目Data(i).mintPosY = CInt(strData(1 + 4))
        gudt項目Data(i).mintIndex = CInt(strData(1 + 5))
        gudt項目Data(i).mintTabStop = CInt(strData(1 + 6))
        ' This assignment is the one that replaces the value preset for row 0 in subXml_to_項目Data.
        gudt項目Data(i).mintHome = CInt(strData(1 + 7))
        gudt項目Data(i).mintOrder = CInt(strData(1 + 8))
        gudt項目Data(i).mintNoteFlag = CInt(strData(1 + 9))
        gudt項目Data(i).mstrNoteContents = strData(1 + 10)

        ' ToTxtFlag is kept only when Flag is 1; every other flag forces it to 0. For example, 年月
        ' (Flag 0001, ToTxtFlag 000000001) gets 1, while 店舗 (Flag 0010) gets 0.
        If gudt項目Data(i).mintFlag = 1 Then
            gudt項目Data(i).mintToTxtFlag = CInt(strData(1 + 11))
        Else
            gudt項目Data(i).mintToTxtFlag = 0
        End If

        ' 品番's InitFrom and InitTo are text (blank and z's), so they are kept as trimmed strings
        ' instead of going through CLng.
        If intI = C_品番 Then
            gudt項目Data(i).mstrInitFrom = strData(1 + 12).Trim
            gudt項目Data(i).mstrInitTo = strData(1 + 13).Trim
        Else
            ' Zero-padded text converts directly. For example, "0000000009999" becomes 9999; a
            ' blank field would throw.
            gudt項目Data(i).mlngInitFrom = CLng(strData(1 + 12))
            gudt項目Data(i).mlngInitTo = CLng(strData(1 + 13))
        End If

        gudt項目Data(i).mintNnsMaxByte = CInt(strData(1 + 14))
        gudt項目Data(i).mintCopyFlag = CInt(strData(1 + 15))
        gudt項目Data(i).mstrMemo1 = strData(1 + 16)
        gudt項目Data(i).mstrMemo2 = strData(1 + 17)

    End Sub
#End Region

    ''' <summary>
    ''' The definition file is not read here; that happens in the Load handler.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds gdtbSname with the composite key (MAIN, SUB) and an NM column, then fills it for the
    ''' company through gobjSname. The CSV writer looks up division names here with MAIN = 30. A
    ''' failed fill is not acted on, so those lookups then fall back to message 87.
    ''' </summary>
    Private Sub subGetSnameNM()

        '費用名称
        Dim wstrSQL As String = ""
        ' A two-column key lets Rows.Find take an object array of { MAIN, SUB } values in that
        ' order.
        Dim mKEY_SNAME(1) As DataColumn

        mKEY_SNAME(0) = gdtbSname.Columns.Add("MAIN", GetType(Integer))
        mKEY_SNAME(1) = gdtbSname.Columns.Add("SUB", GetType(Long))
        gdtbSname.PrimaryKey = mKEY_SNAME

        gdtbSname.Columns.Add("NM", GetType(String))

        With gobjSname
            .mintKaisya = gintIni会社
            If .fncSQL_DataTable_Index_Get(gdtbSname) = False Then
            End If

        End With

    End Sub

#Region "範囲設定処理"

    Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)

        Select Case e

        End Select

    End Sub

    ''' <summary>
    ''' Puts focus on the 年月 From field when the dialog first appears. With gintIni処理店舗 = 99999, the
    ''' store range is entered by the user, and focus moves only when the store item uses the
    ''' selection list (Flag 10 or 11). With a fixed store, focus always moves.
    ''' </summary>
    Sub gFrmプリント範囲_ShownGo()

        If gintIni処理店舗 = 99999 Then
            If gudt項目Data(C_店舗).mintFlag = 10 Or gudt項目Data(C_店舗).mintFlag = 11 Then
                gFrmプリント範囲.txt年月From.Focus()
                gFrmプリント範囲.txt年月From.SelectAll()
            End If
        Else
            gFrmプリント範囲.txt年月From.Focus()
            gFrmプリント範囲.txt年月From.SelectAll()
        End If
    End Sub
#End Region

    Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)

        With gFrmプリント範囲
            Select Case e

            End Select
        End With

    End Sub

    Sub gFrmプリント範囲_Lost(ByVal e As Integer)

        If gFrmプリント範囲 Is Nothing Then
        Else
            With gFrmプリント範囲
                If .mblnChk_Cancel Then
                Else
                    Select Case e

                    End Select
                End If

                ' The cancel flag is reset after every lost-focus event, so one cancel affects
                ' only the next event.
                .mblnChk_Cancel = False
            End With
        End If

    End Sub
    Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)

        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub
    Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)

        Select Case e

            Case 1
            Case 2
            Case 3
            Case 4
            Case 5

        End Select

    End Sub
    Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)

        Select Case e

            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select

    End Sub

    Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)

        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select

    End Sub

    ''' <summary>
    ''' Repeats the focus rule of gFrmプリント範囲_ShownGo, which the dialog uses when it redisplays for
    ''' new input.
    ''' </summary>
    Sub gFrmプリント範囲_Disp_New_Go()

        If gintIni処理店舗 = 99999 Then
            If gudt項目Data(C_店舗).mintFlag = 10 Or gudt項目Data(C_店舗).mintFlag = 11 Then
                gFrmプリント範囲.txt年月From.Focus()
                gFrmプリント範囲.txt年月From.SelectAll()
            End If
        Else
            gFrmプリント範囲.txt年月From.Focus()
            gFrmプリント範囲.txt年月From.SelectAll()
        End If
    End Sub


#Region "日付の設定があってからのスタート"
    ''' <summary>
    ''' Runs two aggregation passes through gFrm集計明細. The quarter range feeds the F_ columns (type
    ''' 1), and the year range feeds the Y_ columns (type 2). The parameters are rebuilt before each
    ''' pass because sub集計明細_共通項目作成 starts with subPara_new. The progress bar moves through steps 2
    ''' to 5 out of the maximum of 6 set in subプリント実行処理.
    ''' </summary>
    Public Sub sub4半期ﾃﾞｰﾀ取得()

        With gFrmプリント範囲

            ' Must come before the date assignment below, because it resets all 集計明細 parameters,
            ' date bounds included.
            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細

                .gPara基本(1).lngFrom = gobj日付管理.mintStart４半日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd４半日付
                ' ShowDialog runs the aggregation; its result is read from gudtOutTable_1 once the
                ' dialog returns.
                .ShowDialog()

                ' Only the running total; sub印刷対象ﾃﾞｰﾀ抽出 replaces it with the final row count
                ' later.
                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            ' Both tables are fed from the same output rows: gdtbMain by brand and gdtbTenpoTotal
            ' without brand, so shares can be computed against the totals later.
            subdtbData_To_dtbMain_Syori(1)
            subdtbData_To_dtbTenpoTotal_Syori(1)

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6)

            ' The second pass starts from fresh parameters so that nothing left over from the
            ' first pass applies.
            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細
                ' The year range from the date manager is always the Y_ source, whichever period
                ' is chosen.
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            ' Type 2 writes the Y_ columns, including stock, which only this pass records.
            subdtbData_To_dtbMain_Syori(2)
            subdtbData_To_dtbTenpoTotal_Syori(2)

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6)

        End With

    End Sub

#Region "ファイル出力処理"
    ''' <summary>
    ''' Shows the processing message, prepares the file-dialog settings on gobjCommDB and calls
    ''' pfcCSV_Write_Main. It then acts on mintCSV_Write_Status. Status 0 writes the heading line,
    ''' the column titles and one line per gdtbMain row. Status 1, 2 or any other value shows the
    ''' matching message.
    ''' </summary>
    Private Sub subＣＳＶ書出処理()

        '処理中メッセージ'
        With gobjCommDB
            If .FncGET_MSG(26, 26) Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If

        End With

        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        'ファイル名設定'
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"

        ' A setting of 1 starts the dialog in the last folder used; any other value starts it in
        ' the configured folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        ' The file name is the title without spaces, plus "_", the program ID and ".csv".
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        gobjCommDB.pfcCSV_Write_Main()

        '出力するファイル名'

        Select Case gobjCommDB.mintCSV_Write_Status
            Case 0
                If fncCSV_Write_Head() Then
                    If fncCSV_Write_Item() Then
                        With gobjCommDB
                            If .FncGET_MSG(27, 27) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                        ' The folder actually used is remembered; FormClosed saves it into the
                        ' shared settings.
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path


                    End If
                End If

            Case 1
                'ファイル名の入力がありません。'
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Case 2
                'ファイル名に不備があります。'
                With gobjCommDB
                    If .FncGET_MSG(22, 22) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Case Else
                'その他の事由によりエラーです'
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        End Select

    End Sub


    ''' <summary>
    ''' Writes the first line: the compact title, a period label chosen by gintRbnFlag2, and the
    ''' program ID. It then calls fncCSV_Write_Title. If no period option was checked, gintRbnFlag2
    ''' is 0 and an empty line is written.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean

        Dim wstrOut As String = ""

        Select Case gintRbnFlag2
            Case 1
                wstrOut = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(日次)" & "(" & gstrPGMID & ")" & vbCrLf
            Case 2
                wstrOut = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(週)" & "(" & gstrPGMID & ")" & vbCrLf
            Case 3
                wstrOut = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(月次)" & "(" & gstrPGMID & ")" & vbCrLf
            Case 4
                wstrOut = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(4半期)" & "(" & gstrPGMID & ")" & vbCrLf
            Case 5
                wstrOut = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(年次)" & "(" & gstrPGMID & ")" & vbCrLf
            Case 6
                wstrOut = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(期間)" & "(" & gstrPGMID & ")" & vbCrLf
        End Select

        ' The second argument is False only for this first line and True for every later line.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, wstrOut) Then
            If fncCSV_Write_Title() Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If
        Else
            '書出にてエラー発生しました'
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Head = False
        End If

    End Function
    ''' <summary>
    ''' Builds the column-title line. Without cost columns (gintIni下代表示 = 0) there are 17 titles:
    ''' five labels, then sales and share, gross and share and rate for the period, the same for the
    ''' year, and stock and share. With cost display, two sets of three cost titles are added,
    ''' giving 23. fncCSV_Write_Item must emit the same columns in the same order.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean

        Dim wstrOut As String = ""

        wstrOut = "店舗／事業部" & "," & "店舗名称／事業部名称" & "," & "順位" & "," & "ﾌﾞﾗﾝﾄﾞ" & "," & "ﾌﾞﾗﾝﾄﾞ名称" & ","

        wstrOut = wstrOut & "売上金額＿指定期間" & "," & "構成比＿指定期間" & ","

        ' The cost columns in the item lines depend on the same setting, so titles and values stay
        ' aligned.
        If gintIni下代表示 <> 0 Then
            wstrOut = wstrOut & "売上原価＿指定期間" & "," & "構成比＿指定期間" & ", 原価率＿指定期間" & ","
        End If
        wstrOut = wstrOut & "粗利金額＿指定期間" & "," & "構成比＿指定期間" & ", 粗利率＿指定期間" & ","

        wstrOut = wstrOut & "売上金額＿当年累計" & "," & "構成比＿当年累計" & ","

        If gintIni下代表示 <> 0 Then
            wstrOut = wstrOut & "売上原価＿当年累計" & "," & "構成比＿当年累計" & ", 原価率＿当年累計" & ","
        End If

        wstrOut = wstrOut & "粗利金額＿当年累計" & "," & "構成比＿当年累計" & "," & "粗利率＿当年累計" & ","

        wstrOut = wstrOut & "在庫金額＿当年累計" & "," & "構成比＿当年累計"


        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, wstrOut) Then
            fncCSV_Write_Title = True
        Else
            '書出にてエラー発生しました'
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Title = False
        End If

    End Function
    ''' <summary>
    ''' Writes one line per gdtbMain row, updating the progress bar. The first two columns depend on
    ''' the row kind: division total, all-store total or single store. Amounts are followed by share
    ''' columns and, for gross and cost, rate columns. Writing stops at the first failure, and the
    ''' function then returns False.
    ''' </summary>
    Private Function fncCSV_Write_Item() As Boolean
        '作成処理'

        Dim row As DataRow

        Dim intCNT As Integer = 0

        Dim wobjFIND As Object()
        Dim wobjFIND_Tenpo As Object()

        Dim wstrOut As String

        Dim wdecTotal_Kei As Decimal

        ' Both key arrays are reused for every Find call and refilled before each use.
        wobjFIND_Tenpo = New Object(1) {}
        wobjFIND = New Object(1) {}

        intCNT = 0
        ' The progress maximum is the row count, so the bar reaches full on the last row.
        gFrmプリント範囲.CntFP.mcntFPintPbar(0) = gdtbMain.Rows.Count
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intCNT


        ' Stays True unless a write fails.
        fncCSV_Write_Item = True

        For Each row In gdtbMain.Rows

            '****************************************
            intCNT = intCNT + 1
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intCNT
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
            '****************************************

            wstrOut = ""

            ' A division-total row carries a real division code and store 99999. Rows with
            ' division 0 and store 99999 fall through to the store branch, which prints 99999 and
            ' the store name lookup for that code.
            If CInt(row("GRUP")) <> 0 And CInt(row("GRUP")) <> 999 And CInt(row("TENPO")) = 99999 Then
                wstrOut = wstrOut & row("GRUP").ToString() & ","
                ' Division names sit in gdtbSname under MAIN = 30, with SUB holding the division code.
                wobjFIND(0) = 30
                wobjFIND(1) = row("GRUP")

                ' A missing name entry is replaced by message 87 text; if that message is not
                ' found, the name column is omitted entirely and the line shifts left.
                Dim drw As DataRow = gdtbSname.Rows.Find(wobjFIND)

                If drw Is Nothing Then
                    With gobjCommDB
                        If .FncGET_MSG(87, 87) Then
                            wstrOut = wstrOut & .mstrMsg_1 & ","
                        End If
                    End With
                Else
                    wstrOut = wstrOut & CStr(drw("NM")) & ","
                End If

            ElseIf CInt(row("GRUP")) = 999 And CInt(row("TENPO")) = 99999 Then
                wstrOut = wstrOut & ","
                wstrOut = wstrOut & "店舗合計" & ","
            Else
                wstrOut = wstrOut & row("TENPO").ToString() & ","
                ' An ordinary store row shows the store code and its name from gFnc店舗名称取得.
                wstrOut = wstrOut & gFnc店舗名称取得(CInt(row("TENPO"))) & ","
            End If

            wstrOut = wstrOut & row("RANK").ToString() & ","

            wstrOut = wstrOut & row("MAKER").ToString() & ","

            wstrOut = wstrOut & gFncﾒｰｶｰ名称取得(CInt(row("MAKER"))) & ","

            wstrOut = wstrOut & row("F_URI_KIN").ToString() & ","

            wobjFIND_Tenpo(0) = row("GRUP")
            wobjFIND_Tenpo(1) = row("TENPO")
            ' The denominator comes from the matching (GRUP, TENPO) row in gdtbTenpoTotal, which
            ' sums the same amounts over all brands.
            Dim dtRowT As DataRow = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

            ' A zero value or a missing total gives "0.00" instead of dividing by zero.
            If dtRowT Is Nothing Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            ElseIf CDec(row("F_URI_KIN")) = 0D Or CDec(dtRowT("F_URI_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                ' Share as a percentage with two decimals. For example, brand sales of 250000
                ' against a total of 1000000 give "25.00".
                wstrOut = wstrOut & Format(CDec(row("F_URI_KIN")) / CDec(dtRowT("F_URI_KIN")) * 100, "###0.00") & ","
            End If

            ' Cost, cost share and cost rate appear only when cost display is on, matching
            ' fncCSV_Write_Title.
            If gintIni下代表示 <> 0 Then

                wstrOut = wstrOut & row("F_URI_G").ToString() & ","

                wobjFIND_Tenpo(0) = row("GRUP")
                wobjFIND_Tenpo(1) = row("TENPO")
                dtRowT = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

                If dtRowT Is Nothing Then
                    wstrOut = wstrOut & Format(0, "###0.00") & ","
                ElseIf CDec(row("F_URI_G")) = 0D Or CDec(dtRowT("F_URI_G")) = 0D Then
                    wstrOut = wstrOut & Format(0, "###0.00") & ","
                Else
                    wstrOut = wstrOut & Format(CDec(row("F_URI_G")) / CDec(dtRowT("F_URI_G")) * 100, "###0.00") & ","
                End If

                ' The cost rate is cost over sales. For example, 180000 cost on 250000 sales gives
                ' "72.00".
                If CDec(row("F_URI_KIN")) = 0D Or CDec(row("F_URI_G")) = 0D Then
                    wstrOut = wstrOut & Format(0, "###0.00") & ","
                Else
                    wstrOut = wstrOut & Format(CDec(row("F_URI_G")) / CDec(row("F_URI_KIN")) * 100, "###0.00") & ","
                End If

            End If

            wstrOut = wstrOut & row("F_ARA_KIN").ToString() & ","

            wobjFIND_Tenpo(0) = row("GRUP")
            wobjFIND_Tenpo(1) = row("TENPO")
            dtRowT = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

            If dtRowT Is Nothing Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            ElseIf CDec(row("F_ARA_KIN")) = 0D Or CDec(dtRowT("F_ARA_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                wstrOut = wstrOut & Format(CDec(row("F_ARA_KIN")) / CDec(dtRowT("F_ARA_KIN")) * 100, "###0.00") & ","
            End If

            ' The gross rate is gross over sales. For example, 50000 on 250000 gives "20.00".
            If CDec(row("F_URI_KIN")) = 0D Or CDec(row("F_ARA_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                wstrOut = wstrOut & Format(CDec(row("F_ARA_KIN")) / CDec(row("F_URI_KIN")) * 100, "###0.00") & ","
            End If

            wstrOut = wstrOut & row("Y_URI_KIN").ToString() & ","

            wobjFIND_Tenpo(0) = row("GRUP")
            wobjFIND_Tenpo(1) = row("TENPO")
            dtRowT = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

            If dtRowT Is Nothing Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            ElseIf CDec(row("Y_URI_KIN")) = 0D Or CDec(dtRowT("Y_URI_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                wstrOut = wstrOut & Format(CDec(row("Y_URI_KIN")) / CDec(dtRowT("Y_URI_KIN")) * 100, "###0.00") & ","
            End If

            If gintIni下代表示 <> 0 Then

                wstrOut = wstrOut & row("Y_URI_G").ToString() & ","

                wobjFIND_Tenpo(0) = row("GRUP")
                wobjFIND_Tenpo(1) = row("TENPO")
                dtRowT = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

                If dtRowT Is Nothing Then
                    wstrOut = wstrOut & Format(0, "###0.00") & ","
                ElseIf CDec(row("Y_URI_G")) = 0D Or CDec(dtRowT("Y_URI_G")) = 0D Then
                    wstrOut = wstrOut & Format(0, "###0.00") & ","
                Else
                    wstrOut = wstrOut & Format(CDec(row("Y_URI_G")) / CDec(dtRowT("Y_URI_G")) * 100, "###0.00") & ","
                End If

                If CDec(row("Y_URI_KIN")) = 0D Or CDec(row("Y_URI_G")) = 0D Then
                    wstrOut = wstrOut & Format(0, "###0.00") & ","
                Else
                    wstrOut = wstrOut & Format(CDec(row("Y_URI_G")) / CDec(row("Y_URI_KIN")) * 100, "###0.00") & ","
                End If

            End If

            wstrOut = wstrOut & row("Y_ARA_KIN").ToString() & ","

            wobjFIND_Tenpo(0) = row("GRUP")
            wobjFIND_Tenpo(1) = row("TENPO")
            dtRowT = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

            If dtRowT Is Nothing Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            ElseIf CDec(row("Y_ARA_KIN")) = 0D Or CDec(dtRowT("Y_ARA_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                wstrOut = wstrOut & Format(CDec(row("Y_ARA_KIN")) / CDec(dtRowT("Y_ARA_KIN")) * 100, "###0.00") & ","
            End If

            If CDec(row("Y_URI_KIN")) = 0D Or CDec(row("Y_ARA_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                wstrOut = wstrOut & Format(CDec(row("Y_ARA_KIN")) / CDec(row("Y_URI_KIN")) * 100, "###0.00") & ","
            End If

            ' Stock comes only from the year pass, so the line ends with year-to-date stock and
            ' its share. That last share still ends with a comma, like every other column.
            wstrOut = wstrOut & row("Y_ZAIKO_KIN").ToString() & ","

            wobjFIND_Tenpo(0) = row("GRUP")
            wobjFIND_Tenpo(1) = row("TENPO")
            dtRowT = gdtbTenpoTotal.Rows.Find(wobjFIND_Tenpo)

            If dtRowT Is Nothing Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            ElseIf CDec(row("Y_ZAIKO_KIN")) = 0D Or CDec(dtRowT("Y_ZAIKO_KIN")) = 0D Then
                wstrOut = wstrOut & Format(0, "###0.00") & ","
            Else
                wstrOut = wstrOut & Format(CDec(row("Y_ZAIKO_KIN")) / CDec(dtRowT("Y_ZAIKO_KIN")) * 100, "###0.00") & ","
            End If

            ' On failure, the message is shown and the loop stops; lines already written stay in
            ' the file.
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, wstrOut) Then
            Else
                '書出にてエラー発生しました'
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                fncCSV_Write_Item = False
                Exit For
            End If

        Next
    End Function
#End Region

    ''' <summary>
    ''' Defines the per-brand result table with the composite key (GRUP, TENPO, MAKER). One row
    ''' holds period (F_) and year (Y_) amounts for one brand within one store, one division total
    ''' (TENPO 99999) or the all-store total (GRUP 999, TENPO 99999).
    ''' </summary>
    Private Sub subMainDataTable_Set()

        gdtbMain.Clear()

        Dim mKEY(2) As DataColumn

        mKEY(0) = gdtbMain.Columns.Add("GRUP", GetType(Integer))    '事業部コード'
        mKEY(1) = gdtbMain.Columns.Add("TENPO", GetType(Integer))          '店舗番号'
        mKEY(2) = gdtbMain.Columns.Add("MAKER", GetType(Integer))          'メーカー番号'

        gdtbMain.Columns("GRUP").DefaultValue = 0
        gdtbMain.Columns("TENPO").DefaultValue = 0
        gdtbMain.Columns("MAKER").DefaultValue = 0

        ' The primary key lets subRowData_Syori find an existing row with Rows.Find instead of
        ' scanning the table.
        gdtbMain.PrimaryKey = mKEY

        ' NAME holds the brand name filled in by subMain_Insert.
        gdtbMain.Columns.Add("NAME", GetType(String))        'その他用指定名称'
        gdtbMain.Columns("NAME").DefaultValue = ""

        ' RANK is assigned only in sub印刷対象ﾃﾞｰﾀ抽出, after all amounts are summed.
        gdtbMain.Columns.Add("RANK", GetType(Integer))       '順位'
        gdtbMain.Columns("RANK").DefaultValue = 0

        gdtbMain.Columns.Add("F_URI_KIN", GetType(Decimal))       '売上金＿FROM'
        gdtbMain.Columns("F_URI_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("F_URI_G", GetType(Decimal))       '売上原＿FROM'
        gdtbMain.Columns("F_URI_G").DefaultValue = 0

        gdtbMain.Columns.Add("F_ARA_KIN", GetType(Decimal))       '粗利金＿FROM'
        gdtbMain.Columns("F_ARA_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("Y_URI_KIN", GetType(Decimal))       '売上金＿年初来'
        gdtbMain.Columns("Y_URI_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("Y_URI_G", GetType(Decimal))       '売上原＿年初来'
        gdtbMain.Columns("Y_URI_G").DefaultValue = 0

        gdtbMain.Columns.Add("Y_ARA_KIN", GetType(Decimal))       '粗利金＿年初来'
        gdtbMain.Columns("Y_ARA_KIN").DefaultValue = 0

        gdtbMain.Columns.Add("Y_ZAIKO_KIN", GetType(Decimal))       '現在庫金＿年初来'
        gdtbMain.Columns("Y_ZAIKO_KIN").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Defines the totals table keyed by (GRUP, TENPO) with the same amount columns but no brand.
    ''' Each row is the denominator for the share columns of every brand row with the same key.
    ''' </summary>
    Private Sub subTenpoTotalDataTable_Set()

        gdtbTenpoTotal.Clear()

        Dim mKEY(1) As DataColumn

        mKEY(0) = gdtbTenpoTotal.Columns.Add("GRUP", GetType(Integer))    '事業部コード'
        mKEY(1) = gdtbTenpoTotal.Columns.Add("TENPO", GetType(Integer))          '店舗番号'

        gdtbTenpoTotal.Columns("GRUP").DefaultValue = 0
        gdtbTenpoTotal.Columns("TENPO").DefaultValue = 0

        gdtbTenpoTotal.PrimaryKey = mKEY

        gdtbTenpoTotal.Columns.Add("F_URI_KIN", GetType(Decimal))       '売上金＿FROM'
        gdtbTenpoTotal.Columns("F_URI_KIN").DefaultValue = 0

        gdtbTenpoTotal.Columns.Add("F_URI_G", GetType(Decimal))       '売上原＿FROM'
        gdtbTenpoTotal.Columns("F_URI_G").DefaultValue = 0

        gdtbTenpoTotal.Columns.Add("F_ARA_KIN", GetType(Decimal))       '粗利金＿FROM'
        gdtbTenpoTotal.Columns("F_ARA_KIN").DefaultValue = 0

        gdtbTenpoTotal.Columns.Add("Y_URI_KIN", GetType(Decimal))       '売上金＿年初来'
        gdtbTenpoTotal.Columns("Y_URI_KIN").DefaultValue = 0

        gdtbTenpoTotal.Columns.Add("Y_URI_G", GetType(Decimal))       '売上原＿年初来'
        gdtbTenpoTotal.Columns("Y_URI_G").DefaultValue = 0

        gdtbTenpoTotal.Columns.Add("Y_ARA_KIN", GetType(Decimal))       '粗利金＿年初来'
        gdtbTenpoTotal.Columns("Y_ARA_KIN").DefaultValue = 0

        gdtbTenpoTotal.Columns.Add("Y_ZAIKO_KIN", GetType(Decimal))       '現在庫金＿年初来'
        gdtbTenpoTotal.Columns("Y_ZAIKO_KIN").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Folds every row of the last 集計明細 output into gdtbMain. Type 1 adds into the F_ columns and
    ''' type 2 into the Y_ columns; both branches are the same loop apart from the type passed on.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(ByVal Type As Integer)

        With gFrm集計明細

            Select Case Type

                Case 1
                    Dim intMax As Integer = .gudtOutTable_1.Rows.Count

                    For intcnt As Integer = 0 To intMax - 1

                        subRowData_Syori(1, .gudtOutTable_1.Rows(intcnt))

                    Next

                Case 2
                    Dim intMax As Integer = .gudtOutTable_1.Rows.Count

                    For intcnt As Integer = 0 To intMax - 1

                        subRowData_Syori(2, .gudtOutTable_1.Rows(intcnt))

                    Next
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Copies one output row into the global gItemData and adds it to up to three gdtbMain rows,
    ''' one for each checked print-store box. The three rows are store, division total (TENPO 99999)
    ''' and all-store total (GRUP 999, TENPO 99999). For example, with all three boxes checked,
    ''' store 12 in division 3 with brand 45 and sales 1000 adds 1000 to (3,12,45), (3,99999,45) and
    ''' (999,99999,45).
    ''' </summary>
    Private Sub subRowData_Syori(ByVal intTYpe As Integer, ByVal dROW As DataRow)
        Dim wobjFind(2) As Object
        Dim wROW As DataRow

        ' gItemData is shared scratch that subMain_Insert and subMain_Update read, so it must be
        ' filled before either one is called.
        gItemData.intTENPO = CInt(dROW("GTENPO"))
        gItemData.intMaker = CInt(dROW("GMAKER"))

        gItemData.decUri_Kin = CDec(dROW("URIALL_URKEI"))
        gItemData.decUri_G = CDec(dROW("URIALL_DKEI"))
        gItemData.decAra_Kin = CDec(dROW("URIALL_SORI"))
        gItemData.decZaiko_Kin = CDec(dROW("TANA_A_UKEI"))

        ' The division comes from the store master; a store that cannot be found is filed under
        ' division 0.
        If gblnItemTenpo = True Then

            gItemData.intGrup = fnc事業部ｺｰﾄﾞ取得(CInt(dROW("GTENPO")))

            wobjFind(0) = gItemData.intGrup
            wobjFind(1) = gItemData.intTENPO
            wobjFind(2) = gItemData.intMaker

            wROW = gdtbMain.Rows.Find(wobjFind)

            If wROW Is Nothing Then
                subMain_Insert(intTYpe)
            Else
                subMain_Update(intTYpe, wROW)
            End If

        End If

        If gblnGrup = True Then

            gItemData.intGrup = fnc事業部ｺｰﾄﾞ取得(CInt(dROW("GTENPO")))

            ' TENPO is overwritten with 99999 here, so the all-store block below sees the same
            ' marker.
            gItemData.intTENPO = 99999

            wobjFind(0) = gItemData.intGrup
            wobjFind(1) = gItemData.intTENPO
            wobjFind(2) = gItemData.intMaker

            wROW = gdtbMain.Rows.Find(wobjFind)

            If wROW Is Nothing Then
                subMain_Insert(intTYpe)
            Else
                subMain_Update(intTYpe, wROW)
            End If

        End If

        If gblnAllTenpo = True Then

            ' 999 is the division code reserved for the all-store total row, which the CSV writer
            ' and the ranking also test for.
            gItemData.intGrup = 999

            gItemData.intTENPO = 99999

            wobjFind(0) = gItemData.intGrup
            wobjFind(1) = gItemData.intTENPO
            wobjFind(2) = gItemData.intMaker

            wROW = gdtbMain.Rows.Find(wobjFind)

            If wROW Is Nothing Then
                subMain_Insert(intTYpe)
            Else
                subMain_Update(intTYpe, wROW)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates a gdtbMain row for the key currently in gItemData, fetches the brand name from the
    ''' maker master, starts every amount at zero, applies the current amounts and then adds the
    ''' row. When the master lookup fails, the NAME column holds message 87 text instead.
    ''' </summary>
    Private Sub subMain_Insert(ByVal intType As Integer)

        Dim wROW As DataRow

        With gobjMaker

            ' The maker buffer is cleared and row 0 receives company and code before the lookup.
            .subメーカ_Clear_All()

            .mudtMAKER(0).mintKAISYA = gintIni会社
            .mudtMAKER(0).mintCD = gItemData.intMaker

            If .fncメーカ_get = False Then
                With gobjCommDB
                    If .FncGET_MSG(87, 87) Then
                        gobjMaker.mudtMAKER(0).mstrNM = .mstrMsg_1
                    End If
                End With
            End If

        End With

        wROW = gdtbMain.NewRow

        wROW("GRUP") = gItemData.intGrup
        wROW("TENPO") = gItemData.intTENPO
        wROW("MAKER") = gItemData.intMaker
        wROW("NAME") = gobjMaker.mudtMAKER(0).mstrNM


        ' The amounts start at zero so that subMain_Update can add to them in the same way as for
        ' an existing row.
        wROW("F_URI_KIN") = 0
        wROW("F_URI_G") = 0
        wROW("F_ARA_KIN") = 0

        wROW("Y_URI_KIN") = 0
        wROW("Y_URI_G") = 0
        wROW("Y_ARA_KIN") = 0
        wROW("Y_ZAIKO_KIN") = 0

        subMain_Update(intType, wROW)

        ' The row is added only after the key and values are set; an existing row with the same
        ' key would make Add throw.
        gdtbMain.Rows.Add(wROW)

    End Sub

    ''' <summary>
    ''' Adds gItemData amounts to an existing row. Type 1 adds sales, cost and gross to the F_
    ''' columns. Type 2 adds the same plus stock to the Y_ columns, so stock is never accumulated
    ''' from the period pass.
    ''' </summary>
    Private Sub subMain_Update(ByVal intType As Integer, ByVal rowFind As DataRow)

        Select Case intType
            Case 1
                rowFind("F_URI_KIN") = CDec(rowFind("F_URI_KIN")) + gItemData.decUri_Kin
                rowFind("F_URI_G") = CDec(rowFind("F_URI_G")) + gItemData.decUri_G
                rowFind("F_ARA_KIN") = CDec(rowFind("F_ARA_KIN")) + gItemData.decAra_Kin

            Case 2
                rowFind("Y_URI_KIN") = CDec(rowFind("Y_URI_KIN")) + gItemData.decUri_Kin
                rowFind("Y_URI_G") = CDec(rowFind("Y_URI_G")) + gItemData.decUri_G
                rowFind("Y_ARA_KIN") = CDec(rowFind("Y_ARA_KIN")) + gItemData.decAra_Kin
                rowFind("Y_ZAIKO_KIN") = CDec(rowFind("Y_ZAIKO_KIN")) + gItemData.decZaiko_Kin

        End Select
    End Sub

    ''' <summary>
    ''' Looks up the store in the store master and returns its division code, or 0 when the lookup
    ''' fails. Both subRowData_Syori and subRowData_Syori_TenpoTotal call it for each row and for
    ''' each checked grouping.
    ''' </summary>
    Private Function fnc事業部ｺｰﾄﾞ取得(ByVal intTenpo As Integer) As Integer

        Dim wblnRet As Boolean

        fnc事業部ｺｰﾄﾞ取得 = 0

        ' Resizing to one element discards earlier results, so row 0 holds only this store's
        ' lookup.
        ReDim gobjTenpo.mudtTENPO(0)

        With gobjTenpo
            .mudtTENPO(0).mintKAISYA = gintIni会社
            .mudtTENPO(0).mintCD = intTenpo
            wblnRet = gobjTenpo.fnc店舗_get()

            '取得OK'
            If wblnRet Then
                ' The division code of the found store.
                fnc事業部ｺｰﾄﾞ取得 = .mudtTENPO(0).mintGRUP
            Else
                fnc事業部ｺｰﾄﾞ取得 = 0
            End If

        End With

    End Function

    ''' <summary>
    ''' Same pass as subdtbData_To_dtbMain_Syori but into gdtbTenpoTotal, so the totals cover
    ''' exactly the rows that were added to the brand table.
    ''' </summary>
    Private Sub subdtbData_To_dtbTenpoTotal_Syori(ByVal Type As Integer)

        With gFrm集計明細

            Select Case Type

                Case 1
                    Dim intMax As Integer = .gudtOutTable_1.Rows.Count

                    For intcnt As Integer = 0 To intMax - 1

                        subRowData_Syori_TenpoTotal(1, .gudtOutTable_1.Rows(intcnt))

                    Next

                Case 2
                    Dim intMax As Integer = .gudtOutTable_1.Rows.Count

                    For intcnt As Integer = 0 To intMax - 1

                        subRowData_Syori_TenpoTotal(2, .gudtOutTable_1.Rows(intcnt))

                    Next
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Adds one output row to the totals table under the same three keys as subRowData_Syori, but
    ''' without the brand. The totals for a store, division or all stores are therefore the sum over
    ''' all of its brands.
    ''' </summary>
    Private Sub subRowData_Syori_TenpoTotal(ByVal intTYpe As Integer, ByVal dROW As DataRow)

        Dim wobjFind(1) As Object
        Dim wROW As DataRow

        ' gItemData.intMaker is not set here; the totals table has no brand column.
        gItemData.intTENPO = CInt(dROW("GTENPO"))

        gItemData.decUri_Kin = CDec(dROW("URIALL_URKEI"))
        gItemData.decUri_G = CDec(dROW("URIALL_DKEI"))
        gItemData.decAra_Kin = CDec(dROW("URIALL_SORI"))
        gItemData.decZaiko_Kin = CDec(dROW("TANA_A_UKEI"))

        If gblnItemTenpo Then

            gItemData.intGrup = fnc事業部ｺｰﾄﾞ取得(CInt(dROW("GTENPO")))

            wobjFind(0) = gItemData.intGrup
            wobjFind(1) = gItemData.intTENPO

            wROW = gdtbTenpoTotal.Rows.Find(wobjFind)

            If wROW Is Nothing Then
                subTenpoTotal_Insert(intTYpe)
            Else
                subTenpoTotal_Update(intTYpe, wROW)
            End If

        End If

        If gblnGrup Then

            gItemData.intGrup = fnc事業部ｺｰﾄﾞ取得(CInt(dROW("GTENPO")))
            gItemData.intTENPO = 99999

            wobjFind(0) = gItemData.intGrup
            wobjFind(1) = gItemData.intTENPO

            wROW = gdtbTenpoTotal.Rows.Find(wobjFind)

            If wROW Is Nothing Then
                subTenpoTotal_Insert(intTYpe)
            Else
                subTenpoTotal_Update(intTYpe, wROW)
            End If

        End If

        If gblnAllTenpo = True Then

            gItemData.intGrup = 999
            gItemData.intTENPO = 99999

            wobjFind(0) = gItemData.intGrup
            wobjFind(1) = gItemData.intTENPO

            wROW = gdtbTenpoTotal.Rows.Find(wobjFind)

            If wROW Is Nothing Then
                subTenpoTotal_Insert(intTYpe)
            Else
                subTenpoTotal_Update(intTYpe, wROW)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates a totals row for the current key with zero amounts, applies the current amounts and
    ''' adds it.
    ''' </summary>
    Private Sub subTenpoTotal_Insert(ByVal intType As Integer)
        Dim wROW As DataRow

        wROW = gdtbTenpoTotal.NewRow

        wROW("GRUP") = gItemData.intGrup
        wROW("TENPO") = gItemData.intTENPO

        wROW("F_URI_KIN") = 0
        wROW("F_URI_G") = 0
        wROW("F_ARA_KIN") = 0
        wROW("Y_URI_KIN") = 0
        wROW("Y_URI_G") = 0
        wROW("Y_ARA_KIN") = 0
        wROW("Y_ZAIKO_KIN") = 0

        subTenpoTotal_Update(intType, wROW)

        gdtbTenpoTotal.Rows.Add(wROW)


    End Sub

    ''' <summary>
    ''' The same F_ and Y_ rules as subMain_Update, kept in step so that each share's numerator and
    ''' denominator come from the same pass.
    ''' </summary>
    Private Sub subTenpoTotal_Update(ByVal intType As Integer, ByVal rowFind As DataRow)

        Select Case intType
            Case 1
                rowFind("F_URI_KIN") = CDec(rowFind("F_URI_KIN")) + gItemData.decUri_Kin
                rowFind("F_URI_G") = CDec(rowFind("F_URI_G")) + gItemData.decUri_G
                rowFind("F_ARA_KIN") = CDec(rowFind("F_ARA_KIN")) + gItemData.decAra_Kin

            Case 2
                rowFind("Y_URI_KIN") = CDec(rowFind("Y_URI_KIN")) + gItemData.decUri_Kin
                rowFind("Y_URI_G") = CDec(rowFind("Y_URI_G")) + gItemData.decUri_G
                rowFind("Y_ARA_KIN") = CDec(rowFind("Y_ARA_KIN")) + gItemData.decAra_Kin
                rowFind("Y_ZAIKO_KIN") = CDec(rowFind("Y_ZAIKO_KIN")) + gItemData.decZaiko_Kin

        End Select
    End Sub

    ''' <summary>
    ''' Called for every function key pressed in the dialog. It clears progress and message and
    ''' reads the two radio groups. gintRbnFlag1 becomes 1 or 2, for best or worst. gintRbnFlag2
    ''' becomes 1 to 6, with 0 if nothing is checked. It then dispatches on the key. Print,
    ''' immediate print and PDF open mFrmRptPrint with gintPrintType 1, 2 or 3; CSV writes a file.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)

        Dim wFrmPrint As New mFrmRptPrint

        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)
        End With

        gintRbnFlag1 = 0
        gintRbnFlag2 = 0

        ' These flags are globals because the CSV heading and sub印刷対象ﾃﾞｰﾀ抽出 read them later.
        If gFrmプリント範囲.rbn1_1.Checked = True Then
            gintRbnFlag1 = 1
        ElseIf gFrmプリント範囲.rbn1_2.Checked = True Then
            gintRbnFlag1 = 2
        End If

        If gFrmプリント範囲.rbn2_1.Checked = True Then
            gintRbnFlag2 = 1
        ElseIf gFrmプリント範囲.rbn2_2.Checked = True Then
            gintRbnFlag2 = 2
        ElseIf gFrmプリント範囲.rbn2_3.Checked = True Then
            gintRbnFlag2 = 3
        ElseIf gFrmプリント範囲.rbn2_4.Checked = True Then
            gintRbnFlag2 = 4
        ElseIf gFrmプリント範囲.rbn2_5.Checked = True Then
            gintRbnFlag2 = 5
        ElseIf gFrmプリント範囲.rbn2_6.Checked = True Then
            gintRbnFlag2 = 6
        End If

        ' Keys not listed here, such as F3 and F13, do nothing in this handler.
        Select Case e
            Case C_F設定
                ' After the settings dialog closes, the function panel is redrawn.
                Dim wForm As New FrmSK3003_設定

                wForm.ShowDialog()
                wForm = Nothing

                gFrmプリント範囲.CntFP.cntsubFP_Disp(1)

            Case C_F終了
                ' The staff code may have been changed in the dialog; it is copied back so
                ' FormClosed saves it.
                glngIni担当者 = gFrmプリント範囲.glngIni担当者
                gFrmプリント範囲.Close()
                Me.Close()

            Case C_F印刷
                If fnc実行条件チェック() Then
                    subプリント実行処理()

                    ' The count is the number of rows left after ranking; zero means subプリント実行処理
                    ' has already shown the no-data message.
                    If mdecRec_Cnt > 0 Then
                        gintPrintType = 1        'プレビュー'
                        wFrmPrint.ShowDialog()
                        wFrmPrint = Nothing
                    End If
                End If

            Case C_F即印刷
                If fnc実行条件チェック() Then
                    subプリント実行処理()

                    If mdecRec_Cnt > 0 Then
                        gintPrintType = 2        '即印刷'
                        wFrmPrint.ShowDialog()
                        wFrmPrint = Nothing
                    End If
                End If

            Case C_FＰＤＦ

                '処理中メッセージ'
                If fnc実行条件チェック() Then

                    subプリント実行処理()

                    If mdecRec_Cnt > 0 Then
                        With gobjCommDB
                            If .FncGET_MSG(28, 28) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                        Dim intRet As Integer
                        ' The return value is the file-dialog status; 0 means a PDF file name was
                        ' accepted.
                        intRet = subPDFFile_Out()
                        If intRet = 0 Then
                            gintPrintType = 3        'PDFファイル'
                            wFrmPrint.ShowDialog()
                            wFrmPrint = Nothing

                        End If

                    Else
                        ' With no data, the processing message is cleared.
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                    End If

                End If

            Case C_FＣＳＶ
                '処理中メッセージ'

                If fnc実行条件チェック() Then
                    subプリント実行処理()

                    If mdecRec_Cnt > 0 Then
                        subＣＳＶ書出処理()

                    Else
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)


                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Blocks output when the dialog has flagged an input error, or when none of the three
    ''' print-store boxes is checked. In both cases it shows message 17 on the panel and returns
    ''' False.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean

        fnc実行条件チェック = True

        With gFrmプリント範囲

            '前画面でエラーが発生していたら処理無し'
            If .mblnERR_On Then
                ' The error flag belongs to the dialog, which sets it while validating the fields.
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                fnc実行条件チェック = False
                Exit Function
            End If

            '選択なしは処理無し'
            If .chk1_1.Checked = False And .chk1_2.Checked = False And .chk1_3.Checked = False Then
                ' Without a checked box, subRowData_Syori would add no rows, so the run is refused
                ' early.
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                fnc実行条件チェック = False
                Exit Function
            End If

        End With


    End Function

    ''' <summary>
    ''' Yearly output uses the year range for both passes, so the F_ and Y_ columns are summed over
    ''' the same dates.
    ''' </summary>
    Public Sub sub年次ﾃﾞｰﾀ取得()

        '年月日の設定が必要なので'

        With gFrmプリント範囲

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細

                ' The first pass uses the year bounds here, whereas the other period methods use
                ' their own period bounds.
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(1)
            subdtbData_To_dtbTenpoTotal_Syori(1)

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6)

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(2)
            subdtbData_To_dtbTenpoTotal_Syori(2)

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6)

        End With

    End Sub
    ''' <summary>
    ''' Daily output uses the From date for both ends of the first pass, a single day, and the year
    ''' range for the second pass.
    ''' </summary>
    Public Sub sub日次ﾃﾞｰﾀ取得()

        '年月日の設定が必要なので'

        With gFrmプリント範囲

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細

                ' Slashes are removed and the text goes into a numeric field. A date field in
                ' YYYY/MM/DD form becomes an eight-digit YYYYMMDD number.
                .gPara基本(1).lngFrom = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                .gPara基本(1).lngTo = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(1)
            subdtbData_To_dtbTenpoTotal_Syori(1)

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6)

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(2)
            subdtbData_To_dtbTenpoTotal_Syori(2)

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6)

        End With

    End Sub
    ''' <summary>
    ''' Resets the 集計明細 parameters and sets the fixed options: base unit, minimized display, the
    ''' detail and grouping flags and the index hint. It then adds one filter for each enabled
    ''' screen item. A From/To filter is skipped when it covers the whole range (From 0 and To at or
    ''' above the item maximum). For example, 部門 0 to 9999 adds no filter, while 10 to 20 sets the
    ''' where flag with those bounds.
    ''' </summary>
    Private Sub sub集計明細_共通項目作成()

        With gFrm集計明細

            ' subPara_new clears earlier settings, so every caller must call this method before
            ' setting the date range.
            .subPara_new()

            .gintDataTableNo = 1
            ' C_基本 (0) selects the base unit rather than C_バラ.
            .gintBaraType = C_基本
            .gblnFrmDisp = True
            .gintTanaDate = 0
            ' The aggregation form runs minimized while its ShowDialog call does the work.
            .WindowState = FormWindowState.Minimized

            ' The parameter indexes match the filter slots below: 3 is store and 8 is maker. The
            ' maker slot is set as the grouping, which matches the GMAKER column read in
            ' subRowData_Syori.
            .gPara基本(3).intGroup = 0


            '明細取得'
            .gPara基本(8).intGroup = 1
            .gPara取得(51).blnGetFlag = True
            .gPara取得(31).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True
            .gPara明細(7).blnGetFlag = True     'その他用単位'
            ' An Oracle optimizer hint asking for the urtzm_idx_1 index on urtzm, passed through
            ' unchanged.
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_1) */ "


            '店舗'
            If gudt項目Data(C_店舗).mintFlag = 0 Then

            ElseIf gudt項目Data(C_店舗).mintFlag = 10 Or gudt項目Data(C_店舗).mintFlag = 11 Then
                sub店舗_範囲_To_集計()
            Else

                '初期条件が１店舗の場合は、本番庫'
                If gintIni処理店舗 = 99999 Then
                    ' With gintIni処理店舗 = 99999, the typed store range is used and 0 to 99999 means
                    ' all stores. Any other setting restricts the run to that single store.
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                        .gPara基本(3).blnWhereFlag = False

                    Else
                        .gPara基本(3).blnWhereFlag = True
                        ' The text is converted implicitly into the numeric field; CLng in the
                        ' test above has already checked that it is numeric.
                        .gPara基本(3).lngFrom = gFrmプリント範囲.txt店舗From.Text
                        .gPara基本(3).lngTo = gFrmプリント範囲.txt店舗To.Text

                    End If

                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗

                End If
            End If

            '年月日(1〜)の設定複数ある場合は、いづれか１つを固定で使用'
            .gPara基本(1).blnWhereFlag = True

            '大分類'
            If gudt項目Data(C_大分).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then

                Else
                    .gPara基本(4).blnWhereFlag = True
                    .gPara基本(4).lngFrom = gFrmプリント範囲.txt大分類From.Text
                    .gPara基本(4).lngTo = gFrmプリント範囲.txt大分類To.Text

                End If
            End If

            '分類'
            If gudt項目Data(C_分類).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then

                Else
                    .gPara基本(5).blnWhereFlag = True
                    .gPara基本(5).lngFrom = gFrmプリント範囲.txt分類From.Text
                    .gPara基本(5).lngTo = gFrmプリント範囲.txt分類To.Text

                End If
            End If

            '部門'
            If gudt項目Data(C_部門).mintFlag = 0 Then

            ElseIf gudt項目Data(C_部門).mintFlag = 10 Or gudt項目Data(C_部門).mintFlag = 11 Then
                sub部門_範囲_To_集計()
            Else

                If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then

                Else
                    .gPara基本(6).blnWhereFlag = True
                    .gPara基本(6).lngFrom = gFrmプリント範囲.txt部門From.Text
                    .gPara基本(6).lngTo = gFrmプリント範囲.txt部門To.Text

                End If
            End If


            '仕入先'
            If gudt項目Data(C_仕入先).mintFlag <> 0 Then
                If gudt項目Data(C_仕入先).mintFlag = 10 Or gudt項目Data(C_仕入先).mintFlag = 11 Then
                    sub仕入先_範囲_To_集計()
                Else

                    If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then

                    Else
                        .gPara基本(7).blnWhereFlag = True
                        .gPara基本(7).lngFrom = gFrmプリント範囲.txt仕入先From.Text
                        .gPara基本(7).lngTo = gFrmプリント範囲.txt仕入先To.Text

                    End If
                End If
            End If

            'メーカー'
            If gudt項目Data(C_メーカー).mintFlag <> 0 Then
                If gudt項目Data(C_メーカー).mintFlag = 10 Or gudt項目Data(C_メーカー).mintFlag = 11 Then
                    subメーカー_範囲_To_集計()
                Else

                    If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then

                    Else
                        .gPara基本(8).blnWhereFlag = True
                        .gPara基本(8).lngFrom = gFrmプリント範囲.txtメーカーFrom.Text
                        .gPara基本(8).lngTo = gFrmプリント範囲.txtメーカーTo.Text

                    End If
                End If
            End If

            'クラス'
            If gudt項目Data(C_クラス).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then

                Else
                    .gPara基本(9).blnWhereFlag = True
                    .gPara基本(9).lngFrom = gFrmプリント範囲.txtクラスFrom.Text
                    .gPara基本(9).lngTo = gFrmプリント範囲.txtクラスTo.Text

                End If
            End If

            '商品'
            If gudt項目Data(C_商品).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then

                Else
                    .gPara基本(10).blnWhereFlag = True
                    .gPara基本(10).lngFrom = gFrmプリント範囲.txt商品From.Text
                    .gPara基本(10).lngTo = gFrmプリント範囲.txt商品To.Text

                End If
            End If

            '担当者'
            If gudt項目Data(C_担当者).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then

                Else
                    .gPara基本(11).blnWhereFlag = True
                    .gPara基本(11).lngFrom = gFrmプリント範囲.txt担当者From.Text
                    .gPara基本(11).lngTo = gFrmプリント範囲.txt担当者To.Text

                End If
            End If

            '得意先'
            If gudt項目Data(C_得意先).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 9999999999999 Then

                Else
                    .gPara基本(12).blnWhereFlag = True
                    .gPara基本(12).lngFrom = gFrmプリント範囲.txt得意先From.Text
                    .gPara基本(12).lngTo = gFrmプリント範囲.txt得意先To.Text

                End If
            End If

            '委託'
            If gudt項目Data(C_委託).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt委託From.Text) = 0 And CLng(gFrmプリント範囲.txt委託To.Text) = 999999999 Then

                Else
                    .gPara基本(19).blnWhereFlag = True
                    .gPara基本(19).lngFrom = gFrmプリント範囲.txt委託From.Text
                    .gPara基本(19).lngTo = gFrmプリント範囲.txt委託To.Text

                End If
            End If

            'レジ番号'
            If gudt項目Data(C_レジ).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then

                Else

                    .gPara基本(20).blnWhereFlag = True
                    .gPara基本(20).lngFrom = gFrmプリント範囲.txtレジFrom.Text
                    .gPara基本(20).lngTo = gFrmプリント範囲.txtレジTo.Text

                End If
            End If

            '品番'
            If gudt項目Data(C_品番).mintFlag = 1 Then

                ' 品番 uses string comparison and separate string fields, because its bounds are
                ' text: blank and "zzzzzzzzzzzzzzz" by default.
                If gFrmプリント範囲.txt品番From.Text = "" And gFrmプリント範囲.txt品番to.Text >= "zzzzzzzzzzzzzzz" Then

                Else
                    .gPara基本(26).blnWhereFlag = True

                    .gstrHINBANFrom = gFrmプリント範囲.txt品番From.Text
                    .gstrHINBANTo = gFrmプリント範囲.txt品番to.Text

                End If

            End If

            'カラー'
            If gudt項目Data(C_カラー).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txtカラーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtカラーTo.Text) >= 999 Then

                Else
                    .gPara基本(27).blnWhereFlag = True

                    .gPara基本(27).lngFrom = gFrmプリント範囲.txtカラーFrom.Text
                    .gPara基本(27).lngTo = gFrmプリント範囲.txtカラーTo.Text

                End If
            End If

            'サイズ'
            If gudt項目Data(C_サイズ).mintFlag = 1 Then

                If CLng(gFrmプリント範囲.txtサイズFrom.Text) = 0 And CLng(gFrmプリント範囲.txtサイズTo.Text) >= 999 Then

                Else
                    .gPara基本(28).blnWhereFlag = True

                    .gPara基本(28).lngFrom = gFrmプリント範囲.txtサイズFrom.Text
                    .gPara基本(28).lngTo = gFrmプリント範囲.txtサイズTo.Text

                End If
            End If

            '季節'
            If gudt項目Data(C_季節).mintFlag = 0 Then

            ElseIf gudt項目Data(C_季節).mintFlag = 10 Or gudt項目Data(C_季節).mintFlag = 11 Then
                sub季節_範囲_To_集計()
            Else
                If CLng(gFrmプリント範囲.txt季節From.Text) = 0 And CLng(gFrmプリント範囲.txt季節To.Text) >= 999 Then

                Else
                    .gPara基本(29).blnWhereFlag = True
                    .gPara基本(29).lngFrom = gFrmプリント範囲.txt季節From.Text
                    .gPara基本(29).lngTo = gFrmプリント範囲.txt季節To.Text

                End If
            End If


        End With

    End Sub

    ''' <summary>
    ''' Copies the stores ticked in the store selection form into 集計明細 as a compact array, and sets
    ''' the count and the free-list flag. For example, with five stores where the second and fourth
    ''' are ticked, the array becomes those two codes and the count is 2.
    ''' </summary>
    Private Sub sub店舗_範囲_To_集計()
        Dim intCnt As Integer
        Dim intOUT As Integer
        Dim intMax As Integer

        intMax = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

        With gFrm集計明細

            intOUT = -1

            .gPara基本(3).blnWhereFlag = True
            ' ReDim to -1 gives an empty array, so an earlier selection is never carried over.
            ReDim .mudtTENPO_SET(-1)
            .mintTENPO_Free_MAX = 0
            .mblnTenpoFree = True

            For intCnt = 0 To intMax - 1

                ' Each ticked entry grows the target array by one with Preserve, keeping the codes
                ' in selection-form order.
                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intCnt).blnTSEL Then
                    intOUT = intOUT + 1

                    '件数'
                    .mintTENPO_Free_MAX = intOUT + 1

                    'データセット'
                    ReDim Preserve .mudtTENPO_SET(intOUT)

                    .mudtTENPO_SET(intOUT) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intCnt).intCd
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Same compaction as sub店舗_範囲_To_集計, for departments selected in the department selection
    ''' form.
    ''' </summary>
    Private Sub sub部門_範囲_To_集計()
        Dim intCnt As Integer
        Dim intOUT As Integer
        Dim intMax As Integer

        intMax = gFrmプリント範囲.gFrm部門選択.mintBumon_Max

        With gFrm集計明細

            intOUT = -1

            .gPara基本(6).blnWhereFlag = True
            ReDim .mudtBUMON_SET(-1)
            .mintBUMON_Free_MAX = 0
            .mblnBumonFree = True

            For intCnt = 0 To intMax - 1

                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intCnt).blnBSEL Then
                    intOUT = intOUT + 1

                    '件数'
                    .mintBUMON_Free_MAX = intOUT + 1

                    'データセット'
                    ReDim Preserve .mudtBUMON_SET(intOUT)

                    .mudtBUMON_SET(intOUT) = gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intCnt).intCd
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Same compaction, for suppliers selected in the supplier selection form.
    ''' </summary>
    Private Sub sub仕入先_範囲_To_集計()
        Dim intCnt As Integer
        Dim intOUT As Integer
        Dim intMax As Integer

        intMax = gFrmプリント範囲.gFrm仕入選択.mintSiire_Max

        With gFrm集計明細

            intOUT = -1

            .gPara基本(7).blnWhereFlag = True
            ReDim .mudtSIIRE_SET(-1)
            .mintSIIRE_Free_MAX = 0
            .mblnSiireFree = True

            For intCnt = 0 To intMax - 1

                If gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(intCnt).blnSEL Then
                    intOUT = intOUT + 1

                    '件数'
                    .mintSIIRE_Free_MAX = intOUT + 1

                    'データセット'
                    ReDim Preserve .mudtSIIRE_SET(intOUT)

                    .mudtSIIRE_SET(intOUT) = gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(intCnt).intCd
                End If

            Next

        End With

    End Sub


    ''' <summary>
    ''' Same compaction, for brands selected in the maker selection form.
    ''' </summary>
    Private Sub subメーカー_範囲_To_集計()
        Dim intCnt As Integer
        Dim intOUT As Integer
        Dim intMax As Integer

        intMax = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max

        With gFrm集計明細

            intOUT = -1

            .gPara基本(8).blnWhereFlag = True
            ReDim .mudtMAKER_SET(-1)
            .mintMAKER_Free_MAX = 0
            .mblnMakerFree = True

            For intCnt = 0 To intMax - 1

                If gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(intCnt).blnSEL Then
                    intOUT = intOUT + 1

                    '件数'
                    .mintMAKER_Free_MAX = intOUT + 1

                    'データセット'
                    ReDim Preserve .mudtMAKER_SET(intOUT)

                    .mudtMAKER_SET(intOUT) = gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(intCnt).intCd
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Same compaction, for seasons selected in the season selection form.
    ''' </summary>
    Private Sub sub季節_範囲_To_集計()
        Dim intCnt As Integer
        Dim intOUT As Integer
        Dim intMax As Integer

        intMax = gFrmプリント範囲.gFrm季節選択.mintKisetu_Max

        With gFrm集計明細

            intOUT = -1

            .gPara基本(29).blnWhereFlag = True
            ReDim .mudtKISETU_SET(-1)
            .mintKISETU_Free_MAX = 0
            .mblnKisetuFree = True

            For intCnt = 0 To intMax - 1

                If gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(intCnt).blnSEL Then
                    intOUT = intOUT + 1

                    '件数'
                    .mintKISETU_Free_MAX = intOUT + 1

                    'データセット'
                    ReDim Preserve .mudtKISETU_SET(intOUT)

                    .mudtKISETU_SET(intOUT) = gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(intCnt).intCd
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Monthly output uses the month range from the date manager for the F_ pass and the year range
    ''' for the Y_ pass.
    ''' </summary>
    Public Sub sub月次ﾃﾞｰﾀ取得()
        '年月日の設定が必要なので'

        With gFrmプリント範囲

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細

                .gPara基本(1).lngFrom = gobj日付管理.mintStart月日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd月日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(1)
            subdtbData_To_dtbTenpoTotal_Syori(1)

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6)

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(2)
            subdtbData_To_dtbTenpoTotal_Syori(2)

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6)

        End With

    End Sub

    ''' <summary>
    ''' Custom-period output takes both ends of the F_ pass from the dialog's date From and To
    ''' fields. The Y_ pass still uses the year range.
    ''' </summary>
    Public Sub sub期間ﾃﾞｰﾀ取得()

        '年月日の設定が必要なので'

        With gFrmプリント範囲

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細

                ' Unlike daily output, the end of the range comes from the To field.
                .gPara基本(1).lngFrom = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                .gPara基本(1).lngTo = Replace(gFrmプリント範囲.txt日付To.Text, "/", "")
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(1)
            subdtbData_To_dtbTenpoTotal_Syori(1)

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6)

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(2)
            subdtbData_To_dtbTenpoTotal_Syori(2)

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6)

        End With

    End Sub

    ''' <summary>
    ''' Weekly output uses the week range from the date manager, which depends on the week start day
    ''' set in subプリント実行処理.
    ''' </summary>
    Public Sub sub週ﾃﾞｰﾀ取得()
        With gFrmプリント範囲

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 2
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細

                .gPara基本(1).lngFrom = gobj日付管理.mintStart週日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd週日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(1)
            subdtbData_To_dtbTenpoTotal_Syori(1)

            .CntFP.mcntFPintPbar(1) = 3
            .CntFP.cntsubFP_Disp(6)

            sub集計明細_共通項目作成()

            .CntFP.mcntFPintPbar(1) = 4
            .CntFP.cntsubFP_Disp(6)

            With gFrm集計明細
                .gPara基本(1).lngFrom = gobj日付管理.mintStart年日付
                .gPara基本(1).lngTo = gobj日付管理.mintEnd年日付
                .ShowDialog()

                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count

            End With

            subdtbData_To_dtbMain_Syori(2)
            subdtbData_To_dtbTenpoTotal_Syori(2)

            .CntFP.mcntFPintPbar(1) = 5
            .CntFP.cntsubFP_Disp(6)

        End With

    End Sub


    ''' <summary>
    ''' Reuses the CSV file-dialog settings on gobjCommDB to choose a PDF path, shows the message
    ''' for the resulting status and returns that status. Only 0 makes gフrmプリント範囲_Out continue to
    ''' mFrmRptPrint in PDF mode.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer

        'ファイル名設定'
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        ' PDF always starts in the configured folder; no last-used folder is kept for it.
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()

        ' The status is kept in a local so the same value is both reported and returned.
        Dim wintStatus As Integer = gobjCommDB.mintCSV_Write_Status

        Select Case wintStatus
            Case 0  '開く'
                '出力するファイル名'
                With gobjCommDB
                    If .FncGET_MSG(29, 29) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Case 1
                'ファイル名の入力がありません。'
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Case 2
                'ファイル名に不備があります。'
                With gobjCommDB
                    If .FncGET_MSG(23, 23) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Case Else
                'その他の事由によりエラーです'
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        End Select

        subPDFFile_Out = wintStatus

    End Function


    ''' <summary>
    ''' Runs one complete data build. It sets progress to step 1 of 6, takes the three print-store
    ''' boxes as grouping switches and clears both tables. It prepares the date manager and
    ''' optionally pre-loads brand rows. It then runs the chosen period's two passes and ranks and
    ''' trims the result. If nothing remains, it shows the no-data message and returns focus to the
    ''' dialog.
    ''' </summary>
    Private Sub subプリント実行処理()

        With gFrmプリント範囲

            ' A maximum of 6 matches the steps 1 to 6 that the period methods and this method
            ' report.
            .CntFP.mcntFPintPbar(0) = 6
            .CntFP.mcntFPintPbar(1) = 1
            .CntFP.cntsubFP_Disp(6)

            '作成スタート'
            With gobjCommDB
                If .FncGET_MSG(37, 37) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            ' These three flags decide which of the three aggregate rows subRowData_Syori and
            ' subRowData_Syori_TenpoTotal add to.
            gblnItemTenpo = gFrmプリント範囲.chk1_1.Checked
            gblnGrup = gFrmプリント範囲.chk1_2.Checked
            gblnAllTenpo = gFrmプリント範囲.chk1_3.Checked

            ' Only the rows are cleared; the schemas built in Load stay.
            gdtbMain.Clear()
            gdtbTenpoTotal.Clear()


            ' The week start, period start and closing day must be set before the range functions
            ' run.
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            ' Both start and end come from the From date field; the range functions derive the
            ' week, month, quarter and year bounds from it.
            gobj日付管理.mintStartDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.mintEndDate = Replace(.txt日付From.Text, "/", "")

            gobj日付管理.Fnc日付範囲取得()
            gobj日付管理.Fnc年月範囲取得()

            ' Reset before the passes add their counts.
            mdecRec_Cnt = 0

            '一旦数データを0で作成する'
            If gudt項目Data(0).mintFlag = 1 Then
                ' The pre-load fills gdtbMain with keys, so any row whose key matches an
                ' aggregated row is updated instead of inserted.
                gobjMaker.mintKaisya = gintIni会社
                subMainTable_New_Set()

            End If

            ' If no period option is checked, no pass runs and the tables stay as they are.
            Select Case gintRbnFlag2
                Case 1
                    sub日次ﾃﾞｰﾀ取得()
                Case 2
                    sub週ﾃﾞｰﾀ取得()
                Case 3
                    sub月次ﾃﾞｰﾀ取得()
                Case 4
                    sub4半期ﾃﾞｰﾀ取得()
                Case 5
                    sub年次ﾃﾞｰﾀ取得()
                Case 6
                    sub期間ﾃﾞｰﾀ取得()
            End Select

            .CntFP.mcntFPintPbar(1) = 6
            .CntFP.cntsubFP_Disp(6)

            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)

            '印刷対象のデータを抽出する'

            sub印刷対象ﾃﾞｰﾀ抽出(CInt(gFrmプリント範囲.txtレポートFrom.Text))

            ' Zero rows remain either because nothing was aggregated or because the rank limit was
            ' 0.
            If mdecRec_Cnt = 0 Then
                With gobjCommDB
                    If .FncGET_MSG(15, 15) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                ' Focus goes to the first field that can still be edited.
                If gFrmプリント範囲.txt店舗From.Enabled = True Then
                    gFrmプリント範囲.txt店舗From.Focus()
                Else
                    gFrmプリント範囲.txt日付From.Focus()
                End If

                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

            End If
        End With

    End Sub

    ''' <summary>
    ''' Sorts gdtbMain by division, store and period sales: descending for best (gintRbnFlag1 = 1)
    ''' or ascending for worst (2). It numbers ranks 1, 2, 3 and so on within each (GRUP, TENPO)
    ''' group and keeps rows whose rank is at most intFromRank. For example, with limit 3, a store
    ''' whose brands sold 500, 300, 200 and 100 keeps the first three. Ties get consecutive ranks in
    ''' sort order.
    ''' </summary>
    Private Sub sub印刷対象ﾃﾞｰﾀ抽出(ByVal intFromRank As Integer)

        Dim wROW As DataRow
        Dim wdtbOut As DataTable = gdtbMain.Clone
        Dim wdtbSort1 As DataTable
        Dim wdtbSort2 As DataTable
        Dim wintGrup As Integer
        Dim intCnt As Integer
        Dim wintFirst As Integer
        Dim wintRank As Integer
        Dim wintTenpo As Integer

        Dim wstrSort As String = ""

        ' With no best/worst option, the sort string stays empty and the view keeps insertion
        ' order.
        Select Case gintRbnFlag1
            Case 1
                wstrSort = "GRUP ASC, TENPO ASC, F_URI_KIN DESC "
            Case 2
                wstrSort = "GRUP ASC, TENPO ASC, F_URI_KIN ASC"
        End Select

        Dim wdv1 As DataView = gdtbMain.DefaultView
        wdtbSort1 = gdtbMain.Clone
        ' Setting Sort on DefaultView orders the view without moving rows; importing through the
        ' view copies the rows into the clone in sorted order.
        wdv1.Sort = wstrSort

        Dim wdv2 As DataView
        Dim wdrv1 As DataRowView
        Dim wdrv2 As DataRowView

        For Each wdrv1 In wdv1
            wdtbSort1.ImportRow(wdrv1.Row)
        Next

        ' The clone carries the schema and primary key, so later Find calls and the output code
        ' work on the replacement table.
        gdtbMain.Clear()
        gdtbMain = wdtbSort1

        ' A rank limit of 0 produces no report, although gdtbMain keeps the sorted full table.
        If intFromRank = 0 Then
            mdecRec_Cnt = 0
            Exit Sub
        End If

        '個別店舗'
        wintRank = 0
        wintFirst = 0
        wintGrup = 0
        wintTenpo = 0

        ' First pass: single-store rows. Because the table is sorted by GRUP then TENPO, each
        ' group's rows are contiguous, and the rank restarts whenever the key changes.
        For intCnt = 0 To gdtbMain.Rows.Count - 1

            wROW = gdtbMain.Rows(intCnt)

            If CInt(wROW("TENPO")) <> 99999 Then

                If wintFirst = 0 Then
                    wintGrup = CInt(wROW("GRUP"))
                    wintTenpo = CInt(wROW("TENPO"))
                    wintFirst = 1
                End If

                ' The rank is written to the source row before import, so the copy in wdtbOut
                ' carries it.
                If wintGrup = CInt(wROW("GRUP")) And wintTenpo = CInt(wROW("TENPO")) Then
                    wintRank = wintRank + 1
                    wROW("RANK") = wintRank
                Else
                    wintGrup = CInt(wROW("GRUP"))
                    wintTenpo = CInt(wROW("TENPO"))
                    wintRank = 1
                    wROW("RANK") = wintRank
                End If

                If intFromRank >= wintRank Then
                    wdtbOut.ImportRow(wROW)
                End If

            End If

        Next

        '事業部合計'
        wintFirst = 0
        intCnt = 0
        wintRank = 0

        For intCnt = 0 To gdtbMain.Rows.Count - 1

            wROW = gdtbMain.Rows(intCnt)

            ' Second pass: division totals. Rows with division 0 and store 99999 match none of the
            ' three passes and are dropped from the report.
            If CInt(wROW("GRUP")) <> 0 And CInt(wROW("GRUP")) <> 999 And CInt(wROW("TENPO")) = 99999 Then

                If wintFirst = 0 Then
                    wintGrup = CInt(wROW("GRUP"))
                    wintTenpo = CInt(wROW("TENPO"))
                    wintFirst = 1
                End If

                If wintGrup = CInt(wROW("GRUP")) And wintTenpo = CInt(wROW("TENPO")) Then
                    wintRank = wintRank + 1
                    wROW("RANK") = wintRank
                Else
                    wintGrup = CInt(wROW("GRUP"))
                    wintTenpo = CInt(wROW("TENPO"))
                    wintRank = 1
                    wROW("RANK") = wintRank
                End If

                If intFromRank >= wintRank Then
                    wdtbOut.ImportRow(wROW)
                End If

            End If

        Next

        '店舗合計'
        wintFirst = 0
        intCnt = 0
        wintRank = 0

        For intCnt = 0 To gdtbMain.Rows.Count - 1

            wROW = gdtbMain.Rows(intCnt)

            ' Third pass: the all-store total under the key (999, 99999).
            If CInt(wROW("GRUP")) = 999 And CInt(wROW("TENPO")) = 99999 Then

                If wintFirst = 0 Then
                    wintGrup = CInt(wROW("GRUP"))
                    wintTenpo = CInt(wROW("TENPO"))
                    wintFirst = 1
                End If

                If wintGrup = CInt(wROW("GRUP")) And wintTenpo = CInt(wROW("TENPO")) Then
                    wintRank = wintRank + 1
                    wROW("RANK") = wintRank
                Else
                    wintGrup = CInt(wROW("GRUP"))
                    wintTenpo = CInt(wROW("TENPO"))
                    wintRank = 1
                    wROW("RANK") = wintRank
                End If

                If intFromRank >= wintRank Then
                    wdtbOut.ImportRow(wROW)
                End If

            End If

        Next

        ' At this point wdtbOut holds store rows, then division rows, then total rows; the re-sort
        ' below interleaves them by division and store.
        gdtbMain.Clear()
        gdtbMain = wdtbOut

        ' After the re-sort, each division's stores come before its (GRUP, 99999) row, since 99999
        ' sorts after any real store code. The (999, 99999) rows come last when every division
        ' code is below 999.
        wdv2 = gdtbMain.DefaultView
        wdtbSort2 = gdtbMain.Clone
        wdv2.Sort = wstrSort

        For Each wdrv2 In wdv2
            wdtbSort2.ImportRow(wdrv2.Row)
        Next

        gdtbMain.Clear()
        gdtbMain = wdtbSort2

        ' The final row count decides whether any output is produced.
        mdecRec_Cnt = gdtbMain.Rows.Count

    End Sub

    ''' <summary>
    ''' Builds two SQL condition fragments for FncMAKER_DT_Get_Print_Sub, one on A.CD for stores and
    ''' one on B.CD for brands. A From/To item (Flag 1) gives BETWEEN, and a selection-list item
    ''' (Flag 10 or 11) gives IN. Any other flag leaves the fragment empty, which adds no condition.
    ''' The helper then fills gdtbMain according to the three grouping flags.
    ''' </summary>
    Private Sub subMainTable_New_Set()

        Dim intCnt As Integer
        Dim wintMax As Integer

        Dim wstrWhere As String
        Dim wstrWhereJoin As String


        wstrWhere = ""
        wstrWhereJoin = ""


        With gFrmプリント範囲
            If gudt項目Data(C_店舗).mintFlag = 1 Then

                ' In fixed-store mode, the From field is used for both ends, so the range is one
                ' store.
                If gintIni処理店舗 = 99999 Then
                    wstrWhere = " AND A.CD BETWEEN  " & CInt(.txt店舗From.Text) & " AND " & CInt(.txt店舗To.Text)
                Else
                    wstrWhere = " AND A.CD BETWEEN  " & CInt(.txt店舗From.Text) & " AND " & CInt(.txt店舗From.Text)
                End If

            Else

                ' The maximum is read even when the flag is not 10 or 11; it is used only inside
                ' the branch below.
                wintMax = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

                If gudt項目Data(C_店舗).mintFlag = 10 Or gudt項目Data(C_店舗).mintFlag = 11 Then

                    ' The list starts with 0 so the IN clause is never empty. For example,
                    ' selecting stores 4 and 7 gives " AND A.CD IN ( 0 ,4,7 ) ".
                    wstrWhere = " AND A.CD IN ( 0 "

                    For intCnt = 0 To wintMax - 1
                        If .gFrm店舗選択.mudtTENPO_SET(intCnt).blnTSEL Then
                            wstrWhere = wstrWhere & "," & Format(.gFrm店舗選択.mudtTENPO_SET(intCnt).intCd, "####")
                        End If
                    Next

                    wstrWhere = wstrWhere & " ) "

                End If
            End If


            ' The bounds pass through CInt, so only numbers are concatenated into the SQL text.
            If gudt項目Data(C_メーカー).mintFlag = 1 Then

                wstrWhereJoin = " AND B.CD BETWEEN  " & CInt(.txtメーカーFrom.Text) & " AND " & CInt(.txtメーカーTo.Text)

            Else

                wintMax = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max

                If gudt項目Data(C_メーカー).mintFlag = 10 Or gudt項目Data(C_メーカー).mintFlag = 11 Then

                    ' Same IN-list pattern for brands. Selecting brands 12 and 30 gives " AND B.CD
                    ' IN ( 0 ,12,30 ) ".
                    wstrWhereJoin = " AND B.CD IN ( 0 "

                    For intCnt = 0 To wintMax - 1
                        If .gFrmメーカー選択.mudtmaker_SET(intCnt).blnSEL Then
                            wstrWhereJoin = wstrWhereJoin & "," & Format(.gFrmメーカー選択.mudtmaker_SET(intCnt).intCd, "#########")
                        End If
                    Next

                    wstrWhereJoin = wstrWhereJoin & " ) "

                End If
            End If

            ' gdtbMain is passed with the grouping flags so the helper can create rows for the
            ' same store, division and all-store keys that subRowData_Syori uses later.
            gobjMaker.FncMAKER_DT_Get_Print_Sub(gdtbMain, gblnItemTenpo, gblnAllTenpo, gblnGrup, _
                                               wstrWhere, wstrWhereJoin)


        End With

    End Sub

#End Region

End Class
