''' <summary>
''' Program-wide objects, settings and work tables shared by mFrmSK3003, the range dialog, the
''' aggregation form and the report.
''' </summary>
Public Module mdlSK3003

#Region "構造体"
    ''' <summary>One field definition record of the screen definition file.</summary>
    Public Structure udt項目Data
        ''' <summary>
        ''' The fields follow the order of one record of the screen definition file; nothing in this
        ''' module reads or writes them.
        ''' </summary>
        Dim mstrName As String
        Dim mintFlag As Integer
        Dim mintKey As Integer
        Dim mintPosX As Integer
        Dim mintPosY As Integer
        Dim mintIndex As Integer
        Dim mintTabStop As Integer
        Dim mintHome As Integer
        Dim mintOrder As Integer
        Dim mintNoteFlag As Integer
        Dim mstrNoteContents As String
        Dim mintToTxtFlag As Integer
        Dim mlngInitFrom As Long
        Dim mlngInitTo As Long
        Dim mstrInitFrom As String
        Dim mstrInitTo As String
        Dim mintNnsMaxByte As Integer
        Dim mintCopyFlag As Integer
        Dim mstrMemo1 As String
        Dim mstrMemo2 As String
    End Structure

    ''' <summary>One check box group or radio button group with up to six boxes.</summary>
    Public Structure udtボックス項目Data
        Dim mintFlag As Integer
        Dim mstrGbxNm As String
        Dim mintLocationX As Integer
        Dim mintLocationY As Integer
        Dim mintSizeWidth As Integer
        Dim mintSizeHeight As Integer
        Dim mblnchkNm1Flag As Boolean
        Dim mintchkNm1_X As Integer
        Dim mintchkNm1_Y As Integer
        Dim mstrchkNm1 As String
        Dim mblnchkNm1_Chk As Boolean
        Dim mblnchkNm2Flag As Boolean
        Dim mintchkNm2_X As Integer
        Dim mintchkNm2_Y As Integer
        Dim mstrchkNm2 As String
        Dim mblnchkNm2_Chk As Boolean
        Dim mblnchkNm3Flag As Boolean
        Dim mintchkNm3_X As Integer
        Dim mintchkNm3_Y As Integer
        Dim mstrchkNm3 As String
        Dim mblnchkNm3_Chk As Boolean
        Dim mblnchkNm4Flag As Boolean
        Dim mintchkNm4_X As Integer
        Dim mintchkNm4_Y As Integer
        Dim mstrchkNm4 As String
        Dim mblnchkNm4_Chk As Boolean
        Dim mblnchkNm5Flag As Boolean
        Dim mintchkNm5_X As Integer
        Dim mintchkNm5_Y As Integer
        Dim mstrchkNm5 As String
        Dim mblnchkNm5_Chk As Boolean
        Dim mblnchkNm6Flag As Boolean
        Dim mintchkNm6_X As Integer
        Dim mintchkNm6_Y As Integer
        Dim mstrchkNm6 As String
        Dim mblnchkNm6_Chk As Boolean
    End Structure

    ''' <summary>One report heading record (30 texts).</summary>
    Public Structure udt帳票ヘッダー項目Data
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure

    ''' <summary>One comma-separated value of the command line.</summary>
    Public Structure udtCommandData
        Dim mstrCommand As String
    End Structure

    ''' <summary>The amounts of one aggregation row on their way into gdtbMain and gdtbTenpoTotal.</summary>
    Public Structure udtItemData
        Dim intTENPO As Integer
        Dim intMaker As Integer
        Dim intGrup As Integer
        Dim decUri_Kin As Decimal
        Dim decUri_G As Decimal
        Dim decAra_Kin As Decimal
        Dim decZaiko_Kin As Decimal
    End Structure
#End Region

#Region "共通オブジェクト"
    ''' <summary>
    ''' Message texts come from here: FncGET_MSG(n, n) returns True when message n was found and
    ''' leaves its text in mstrMsg_1, as gFnc名称なし and mFrmRptPrint read it.
    ''' </summary>
    Public gobjCommDB As New clsCommDB.mclsCommDB
    ''' <summary>
    ''' The masters live for the whole run, and the name lookups below reuse their record arrays, so
    ''' a lookup overwrites what an earlier one left in mudtTENPO(0) or mudtMAKER(0).
    ''' </summary>
    Public gobjTenpo As New clsTENPO
    Public gobjDbnri As New clsMaster
    Public gobjBunri As New clsMaster
    Public gobjBumon As New clsMaster
    Public gobjTanto As New clsMaster
    Public gobjSiire As New clsMaster
    Public gobjMaker As New clsMAKER
    Public gobjSyohn As New clsMaster
    Public gobjKmf As New clsMaster
    Public gobjClass As New clsMaster
    Public gobjSname As New clsSNAME
    Public gobjRegmf As New clsMaster
    Public gobjSystm As New clsSYSTM
    ''' <summary>
    ''' Its range results depend on mint週開始, mint期首, mint締日, mintStartDate and mintEndDate, so those
    ''' must be set before Fnc日付範囲取得 or Fnc年月範囲取得 is called.
    ''' </summary>
    Public gobj日付管理 As New cls日付管理
    ''' <summary>
    ''' The forms are created once, when the module is first used, and the same instance serves
    ''' every later use.
    ''' </summary>
    Public gFrmプリント範囲 As New Frmプリント範囲
    Public gFrm集計明細 As New Frm集計明細
    Public gFrmMs_Get As New FrmMs_Get
    ''' <summary>The range dialog's footer panel, where the report shows its progress.</summary>
    Public gcntFP As CntFP

    ''' <summary>The one database connection; an already open one is reused by mFrmSK3003.</summary>
    Public mcnnMate As New System.Data.OracleClient.OracleConnection
#End Region

#Region "ワークテーブル"
    ''' <summary>
    ''' The work tables start with no columns; whoever fills them defines the columns first.
    ''' </summary>
    Public gdtbMain As New DataTable
    Public gdtbTenpoTotal As New DataTable
    ''' <summary>
    ''' If clsSNAME.fncSQL_DataTable_Index_Get fills a table, it adds each row by position, so the
    ''' table needs three columns in MAIN, SUB, NM order.
    ''' </summary>
    Public gdtbSname As New DataTable
    Public gItemData As udtItemData
#End Region

#Region "画面定義"
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds 21 records (0 to 20), the box arrays 3
    ''' groups each, the headings 5 records and the command values 6.
    ''' </summary>
    Public gudt項目Data(20) As udt項目Data
    Public gudtチェックボックス項目Data(2) As udtボックス項目Data
    Public gudtラジオボックス項目Data(2) As udtボックス項目Data
    Public gudt帳票ヘッダー項目Data(4) As udt帳票ヘッダー項目Data
    Public gudtCommandData(5) As udtCommandData
#End Region

#Region "初期設定"
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
#End Region

#Region "処理条件"
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    ''' <summary>
    ''' Named after the three flags of clsMAKER.FncMAKER_DT_Get_Print_Sub: per-store rows, division
    ''' rows (store 99999) and one all-stores row (division 999, store 99999).
    ''' </summary>
    Public gblnItemTenpo As Boolean
    Public gblnGrup As Boolean
    Public gblnAllTenpo As Boolean
    Public gintRbnFlag1 As Integer
    Public gintRbnFlag2 As Integer
    ''' <summary>
    ''' mFrmRptPrint reads 1 as preview, 2 as direct printing and 3 as PDF; any other value makes it
    ''' close at once without output.
    ''' </summary>
    Public gintPrintType As Integer
    ''' <summary>
    ''' When not empty it replaces the caption of mFrmRptPrint.
    ''' </summary>
    Public gHeaderTitle As String
    ''' <summary>
    ''' Passed as it stands to the report document's Print in mFrmRptPrint.
    ''' </summary>
    Public gstrPrinterNm As String
    Public gstrAPL_PATH As String
    Public Const gstrPGMID As String = "SK3003"
    Public gstrName As String = "ﾌﾞﾗﾝﾄﾞ別売上ﾗﾝｷﾝｸﾞ"
    Public gstrVER As String = "1.0.0"
#End Region

#Region "機能キーの色"
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Plum
    Public gcolFＣＳＶ As Color = Color.Black
#End Region

    ''' <summary>The store's name from the store master, or message 87 when there is none.</summary>
    Public Function gFnc店舗名称取得(ByVal intCode As Integer) As String
        ' Clearing the record first drops the name and division of an earlier lookup; fnc店舗_get
        ' takes its key from element 0 and fills it only when a row is found.
        ReDim gobjTenpo.mudtTENPO(0)
        ' The company comes from the settings, so gintIni会社 must be loaded before any lookup.
        gobjTenpo.mudtTENPO(0).mintKAISYA = gintIni会社
        gobjTenpo.mudtTENPO(0).mintCD = intCode
        ' For code 12 with no TENPO row, fnc店舗_get returns False and the caller gets the text of
        ' message 87 instead of a name.
        If gobjTenpo.fnc店舗_get() Then
            Return gobjTenpo.mudtTENPO(0).mstrNM
        End If
        Return gFnc名称なし()
    End Function

    ''' <summary>The brand's name from the brand master, or message 87 when there is none.</summary>
    Public Function gFncﾒｰｶｰ名称取得(ByVal intCode As Integer) As String
        ' subメーカ_Clear_All does the same ReDim of the single record as the store lookup does by
        ' hand.
        gobjMaker.subメーカ_Clear_All()
        gobjMaker.mudtMAKER(0).mintKAISYA = gintIni会社
        gobjMaker.mudtMAKER(0).mintCD = intCode
        ' fncメーカ_get fills mstrNM only when MAKER has a row for this company and code.
        If gobjMaker.fncメーカ_get() Then
            Return gobjMaker.mudtMAKER(0).mstrNM
        End If
        Return gFnc名称なし()
    End Function

    ''' <summary>
    ''' A code with no master row gets message 87's text, and "" when that message cannot be read
    ''' either.
    ''' </summary>
    Private Function gFnc名称なし() As String
        If gobjCommDB.FncGET_MSG(87, 87) Then
            Return gobjCommDB.mstrMsg_1
        End If
        Return ""
    End Function

End Module
