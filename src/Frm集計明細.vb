''' <summary>
''' The aggregation form. The caller resets the parameters with subPara_new, sets the slots and
''' calls ShowDialog; once the form is visible, the first tick of tmr集計 totals sales (URTZM) and
''' current stock (ZAIKO) per store and brand (SYOHN.MAKER) into a new gudtOutTable_1 and ends the
''' dialog. Under Mono a reused dialog raises Load and Shown only on its first ShowDialog, and a Close
''' is ignored while the window manager has not yet activated the dialog, so the tick runs inside the
''' dialog's loop and ends it through DialogResult.
''' </summary>
Public Class Frm集計明細

#Region "構造体"
    ''' <summary>One filter slot: a From/To range used when blnWhereFlag is set.</summary>
    Public Structure udtPara基本
        Dim intGroup As Integer
        Dim blnWhereFlag As Boolean
        Dim lngFrom As Long
        Dim lngTo As Long
    End Structure

    ''' <summary>One fetch or detail switch.</summary>
    Public Structure udtPara取得
        Dim blnGetFlag As Boolean
    End Structure

    ''' <summary>One optimizer hint text, put into the SQL as written.</summary>
    Public Structure udtParaヒント
        Dim strHinto As String
    End Structure
#End Region

#Region "定数"
    Private Const C_基本MAX As Integer = 40
    Private Const C_取得MAX As Integer = 60

    ' Slots of gPara基本.
    Private Const C_Para日付 As Integer = 1
    Private Const C_Para店舗 As Integer = 3
    Private Const C_Para大分類 As Integer = 4
    Private Const C_Para分類 As Integer = 5
    Private Const C_Para部門 As Integer = 6
    Private Const C_Para仕入先 As Integer = 7
    Private Const C_Paraメーカー As Integer = 8
    Private Const C_Paraクラス As Integer = 9
    Private Const C_Para商品 As Integer = 10
    Private Const C_Para担当者 As Integer = 11
    Private Const C_Para得意先 As Integer = 12
    Private Const C_Para委託 As Integer = 19
    Private Const C_Paraレジ As Integer = 20
    Private Const C_Para品番 As Integer = 26
    Private Const C_Paraカラー As Integer = 27
    Private Const C_Paraサイズ As Integer = 28
    Private Const C_Para季節 As Integer = 29

    ' Slots of gPara取得 and gParaヒント.
    Private Const C_取得在庫 As Integer = 31
    Private Const C_取得売上 As Integer = 51
    Private Const C_ヒント売上 As Integer = 4
#End Region

#Region "パラメータ"
    Public gPara基本(C_基本MAX) As udtPara基本
    Public gPara取得(C_取得MAX) As udtPara取得
    Public gPara明細(C_取得MAX) As udtPara取得
    Public gParaヒント(C_取得MAX) As udtParaヒント

    ' Kept for the callers; the totals are always per store and brand.
    Public gintDataTableNo As Integer
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTanaDate As Integer

    ' Slot 26 (品番) compares these texts instead of lngFrom/lngTo.
    Public gstrHINBANFrom As String = ""
    Public gstrHINBANTo As String = ""

    ' Pick lists: when the mbln…Free flag is set, the slot filters on the first …_Free_MAX codes.
    Public mudtTENPO_SET() As Integer = New Integer() {}
    Public mintTENPO_Free_MAX As Integer
    Public mblnTenpoFree As Boolean

    Public mudtBUMON_SET() As Integer = New Integer() {}
    Public mintBUMON_Free_MAX As Integer
    Public mblnBumonFree As Boolean

    Public mudtSIIRE_SET() As Integer = New Integer() {}
    Public mintSIIRE_Free_MAX As Integer
    Public mblnSiireFree As Boolean

    Public mudtMAKER_SET() As Integer = New Integer() {}
    Public mintMAKER_Free_MAX As Integer
    Public mblnMakerFree As Boolean

    Public mudtKISETU_SET() As Integer = New Integer() {}
    Public mintKISETU_Free_MAX As Integer
    Public mblnKisetuFree As Boolean

    Public gcnnMate As System.Data.OracleClient.OracleConnection

    ''' <summary>The result: one row per (GTENPO, GMAKER), replaced by a new table on every run.</summary>
    Public gudtOutTable_1 As DataTable = fnc出力テーブル作成()
#End Region

    ''' <summary>Resets every parameter to its empty state. The connection and the result stay.</summary>
    Public Sub subPara_new()

        ReDim gPara基本(C_基本MAX)
        ReDim gPara取得(C_取得MAX)
        ReDim gPara明細(C_取得MAX)
        ReDim gParaヒント(C_取得MAX)

        gintDataTableNo = 0
        gintBaraType = 0
        gblnFrmDisp = False
        gintTanaDate = 0
        gstrHINBANFrom = ""
        gstrHINBANTo = ""

        ReDim mudtTENPO_SET(-1)
        mintTENPO_Free_MAX = 0
        mblnTenpoFree = False

        ReDim mudtBUMON_SET(-1)
        mintBUMON_Free_MAX = 0
        mblnBumonFree = False

        ReDim mudtSIIRE_SET(-1)
        mintSIIRE_Free_MAX = 0
        mblnSiireFree = False

        ReDim mudtMAKER_SET(-1)
        mintMAKER_Free_MAX = 0
        mblnMakerFree = False

        ReDim mudtKISETU_SET(-1)
        mintKISETU_Free_MAX = 0
        mblnKisetuFree = False

    End Sub

    ''' <summary>
    ''' Starts the aggregation on every ShowDialog.
    ''' </summary>
    Private Sub Frm集計明細_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then tmr集計.Start()

    End Sub

    ''' <summary>
    ''' Runs once per ShowDialog. A failure leaves an empty result, so the caller never adds the
    ''' rows of an earlier run again, and the dialog always ends.
    ''' </summary>
    Private Sub tmr集計_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr集計.Tick

        tmr集計.Stop()
        Try
            sub集計処理()
        Catch ex As Exception
            gudtOutTable_1 = fnc出力テーブル作成()
            MsgBox(ex.Message)
        End Try

        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub sub集計処理()

        gudtOutTable_1 = fnc出力テーブル作成()

        If gPara取得(C_取得売上).blnGetFlag Then
            For Each wROW As DataRow In fnc売上取得().Rows
                Dim dROW As DataRow = fnc出力行取得(CInt(wROW("GTENPO")), CInt(wROW("GMAKER")))
                dROW("URIALL_URKEI") = CDec(dROW("URIALL_URKEI")) + CDec(wROW("URKEI"))
                dROW("URIALL_DKEI") = CDec(dROW("URIALL_DKEI")) + CDec(wROW("DKEI"))
                dROW("URIALL_SORI") = CDec(dROW("URIALL_URKEI")) - CDec(dROW("URIALL_DKEI"))
            Next
        End If

        If gPara取得(C_取得在庫).blnGetFlag Then
            For Each wROW As DataRow In fnc在庫取得().Rows
                Dim dROW As DataRow = fnc出力行取得(CInt(wROW("GTENPO")), CInt(wROW("GMAKER")))
                dROW("TANA_A_UKEI") = CDec(dROW("TANA_A_UKEI")) + CDec(wROW("UKEI"))
            Next
        End If

    End Sub

#Region "SQL"
    ''' <summary>Sales per store and brand over every slot, the date and the sales-only ones included.</summary>
    Private Function fnc売上取得() As DataTable

        Dim dicPara As New Dictionary(Of String, Object)
        Dim sbSql As New System.Text.StringBuilder

        sbSql.Append("SELECT").Append(gParaヒント(C_ヒント売上).strHinto)
        sbSql.Append(" COALESCE(URTZM.TENPO, 0) AS GTENPO, COALESCE(SYOHN.MAKER, 0) AS GMAKER,")
        sbSql.Append(" COALESCE(SUM(URTZM.URKEI), 0) AS URKEI, COALESCE(SUM(URTZM.DKEI), 0) AS DKEI")
        sbSql.Append(" FROM URTZM INNER JOIN SYOHN ON SYOHN.KAISYA = URTZM.KAISYA AND SYOHN.CD = URTZM.SYOHN")
        sbSql.Append(fncWhere共通("URTZM", dicPara))
        subWhere範囲(sbSql, dicPara, C_Para日付, "URTZM.HIDUKE")
        subWhere範囲(sbSql, dicPara, C_Para担当者, "URTZM.TANTO")
        subWhere範囲(sbSql, dicPara, C_Para得意先, "URTZM.TOKUI")
        subWhere範囲(sbSql, dicPara, C_Paraレジ, "URTZM.REGI")
        sbSql.Append(" GROUP BY COALESCE(URTZM.TENPO, 0), COALESCE(SYOHN.MAKER, 0)")

        Return fncSQL実行(sbSql.ToString, dicPara)

    End Function

    ''' <summary>Current stock per store and brand: no date, and the sales-only slots do not apply.</summary>
    Private Function fnc在庫取得() As DataTable

        Dim dicPara As New Dictionary(Of String, Object)
        Dim sbSql As New System.Text.StringBuilder

        sbSql.Append("SELECT COALESCE(ZAIKO.TENPO, 0) AS GTENPO, COALESCE(SYOHN.MAKER, 0) AS GMAKER,")
        sbSql.Append(" COALESCE(SUM(ZAIKO.UKEI), 0) AS UKEI")
        sbSql.Append(" FROM ZAIKO INNER JOIN SYOHN ON SYOHN.KAISYA = ZAIKO.KAISYA AND SYOHN.CD = ZAIKO.SYOHN")
        sbSql.Append(fncWhere共通("ZAIKO", dicPara))
        sbSql.Append(" GROUP BY COALESCE(ZAIKO.TENPO, 0), COALESCE(SYOHN.MAKER, 0)")

        Return fncSQL実行(sbSql.ToString, dicPara)

    End Function

    ''' <summary>
    ''' The WHERE shared by sales and stock: the company on both tables, the store of strTable and
    ''' every product slot of SYOHN.
    ''' </summary>
    Private Function fncWhere共通(ByVal strTable As String, ByVal dicPara As Dictionary(Of String, Object)) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Append(" WHERE ").Append(strTable).Append(".KAISYA = :KAISYA AND SYOHN.KAISYA = :KAISYA")
        dicPara(":KAISYA") = gintIni会社

        subWhere範囲(sbSql, dicPara, C_Para店舗, strTable & ".TENPO", mblnTenpoFree, mudtTENPO_SET, mintTENPO_Free_MAX)
        subWhere範囲(sbSql, dicPara, C_Para大分類, "SYOHN.DBNRI")
        subWhere範囲(sbSql, dicPara, C_Para分類, "SYOHN.BUNRI")
        subWhere範囲(sbSql, dicPara, C_Para部門, "SYOHN.BUMON", mblnBumonFree, mudtBUMON_SET, mintBUMON_Free_MAX)
        subWhere範囲(sbSql, dicPara, C_Para仕入先, "SYOHN.SIIRE", mblnSiireFree, mudtSIIRE_SET, mintSIIRE_Free_MAX)
        subWhere範囲(sbSql, dicPara, C_Paraメーカー, "SYOHN.MAKER", mblnMakerFree, mudtMAKER_SET, mintMAKER_Free_MAX)
        subWhere範囲(sbSql, dicPara, C_Paraクラス, "SYOHN.CLASS")
        subWhere範囲(sbSql, dicPara, C_Para商品, "SYOHN.CD")
        subWhere範囲(sbSql, dicPara, C_Para委託, "SYOHN.ITAKU")
        subWhere範囲(sbSql, dicPara, C_Paraカラー, "SYOHN.COLOR")
        subWhere範囲(sbSql, dicPara, C_Paraサイズ, "SYOHN.SIZE")
        subWhere範囲(sbSql, dicPara, C_Para季節, "SYOHN.KISETU", mblnKisetuFree, mudtKISETU_SET, mintKISETU_Free_MAX)

        ' 品番 is text, so its bounds come from gstrHINBANFrom/To.
        If gPara基本(C_Para品番).blnWhereFlag Then
            sbSql.Append(" AND SYOHN.HINBAN BETWEEN :P26F AND :P26T")
            dicPara(":P26F") = If(gstrHINBANFrom, "")
            dicPara(":P26T") = If(gstrHINBANTo, "")
        End If

        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' Appends the filter of one slot when its blnWhereFlag is set: "BETWEEN :PnF AND :PnT", or,
    ''' with blnFree, "IN (:Pn_0, …)" over the first intMax codes. An empty list selects nothing.
    ''' </summary>
    Private Sub subWhere範囲(ByVal sbSql As System.Text.StringBuilder, ByVal dicPara As Dictionary(Of String, Object),
                           ByVal intSlot As Integer, ByVal strColumn As String,
                           Optional ByVal blnFree As Boolean = False, Optional ByVal intCodes() As Integer = Nothing,
                           Optional ByVal intMax As Integer = 0)

        If Not gPara基本(intSlot).blnWhereFlag Then Exit Sub

        If Not blnFree Then
            sbSql.Append(" AND ").Append(strColumn).Append(" BETWEEN :P").Append(intSlot).Append("F AND :P").Append(intSlot).Append("T")
            dicPara(":P" & intSlot & "F") = gPara基本(intSlot).lngFrom
            dicPara(":P" & intSlot & "T") = gPara基本(intSlot).lngTo
            Exit Sub
        End If

        Dim intCnt As Integer = 0
        If intCodes IsNot Nothing Then intCnt = Math.Min(intMax, intCodes.Length)

        If intCnt <= 0 Then
            sbSql.Append(" AND 1 = 0")
            Exit Sub
        End If

        sbSql.Append(" AND ").Append(strColumn).Append(" IN (")
        For i As Integer = 0 To intCnt - 1
            Dim strName As String = ":P" & intSlot & "_" & i
            If i > 0 Then sbSql.Append(", ")
            sbSql.Append(strName)
            dicPara(strName) = intCodes(i)
        Next
        sbSql.Append(")")

    End Sub

    Private Function fncSQL実行(ByVal strSql As String, ByVal dicPara As Dictionary(Of String, Object)) As DataTable

        Dim dtb As New DataTable
        Dim cmd As New System.Data.OracleClient.OracleCommand(strSql, gcnnMate)

        Try
            For Each kvp As KeyValuePair(Of String, Object) In dicPara
                cmd.Parameters.AddWithValue(kvp.Key, kvp.Value)
            Next
            Dim adp As New System.Data.OracleClient.OracleDataAdapter(cmd)
            adp.Fill(dtb)
        Finally
            cmd.Dispose()
        End Try

        Return dtb

    End Function
#End Region

#Region "出力テーブル"
    Private Shared Function fnc出力テーブル作成() As DataTable

        Dim dtb As New DataTable("gudtOutTable_1")

        dtb.Columns.Add("GTENPO", GetType(Integer))
        dtb.Columns.Add("GMAKER", GetType(Integer))
        For Each strName As String In New String() {"URIALL_URKEI", "URIALL_DKEI", "URIALL_SORI", "TANA_A_UKEI"}
            dtb.Columns.Add(strName, GetType(Decimal))
            dtb.Columns(strName).DefaultValue = 0D
            dtb.Columns(strName).AllowDBNull = False
        Next
        dtb.PrimaryKey = New DataColumn() {dtb.Columns("GTENPO"), dtb.Columns("GMAKER")}

        Return dtb

    End Function

    ''' <summary>The row of (store, brand), added with zero amounts when there is none yet.</summary>
    Private Function fnc出力行取得(ByVal intTenpo As Integer, ByVal intMaker As Integer) As DataRow

        Dim dROW As DataRow = gudtOutTable_1.Rows.Find(New Object() {intTenpo, intMaker})

        If dROW Is Nothing Then
            dROW = gudtOutTable_1.NewRow
            dROW("GTENPO") = intTenpo
            dROW("GMAKER") = intMaker
            gudtOutTable_1.Rows.Add(dROW)
        End If

        Return dROW

    End Function
#End Region

End Class
