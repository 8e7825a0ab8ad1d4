''' <summary>
''' Lays out rows of GRUP, TENPO and MAKER amounts from global tables through ActiveReports in
''' unbound mode. DataInitialize fills the range and option labels and the header captions, hides
''' the F_URI_G and Y_URI_G columns when so configured, and registers every field. FetchData then
''' copies one gdtbMain row per call into those fields, adding percentages against the matching
''' gdtbTenpoTotal row. Detail_Format shades alternate rows and adds bookmarks, and GrpFTENPO_Format
''' recomputes the percentages for the footer totals. mintI and mRow_Main are shared between these
''' handlers, and gdtbMain must be filled before construction because its row count is read then.
''' </summary>
Public Class RptSK3003_Out
    Inherits DataDynamics.ActiveReports.ActiveReport


    ''' <summary>
    ''' Item numbers 1 to 20 for the print range conditions. They match the literal Case labels in
    ''' Sub検索条件格納 and the item names in its comments, and that loop runs only up to C_年月日, so
    ''' C_担当者変更 at 91 lies outside it.
    ''' </summary>
    Private Const C_店舗 As Integer = 1
    Private Const C_年月 As Integer = 2
    Private Const C_日付 As Integer = 3
    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入先 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_商品 As Integer = 9
    Private Const C_得意先 As Integer = 10
    Private Const C_担当者 As Integer = 11
    Private Const C_担当者変更 As Integer = 91
    Private Const C_クラス As Integer = 12
    Private Const C_委託 As Integer = 13
    Private Const C_レポート As Integer = 14
    Private Const C_レジ As Integer = 15
    Private Const C_品番 As Integer = 16
    Private Const C_カラー As Integer = 17
    Private Const C_サイズ As Integer = 18
    Private Const C_季節 As Integer = 19
    Private Const C_年月日 As Integer = 20
    ''' <summary>
    ''' Index of the next gdtbMain row for FetchData. It is 0 only when the instance is constructed,
    ''' because DataInitialize does not reset it, and FetchData advances it by one for each row it
    ''' fetches.
    ''' </summary>
    Private mintI As Integer = 0
    Private mintDetailCnt As Integer = 1
    Private mintGyo As Integer
    Private mintDataMax As Integer
    ''' <summary>
    ''' Row count of gdtbMain, read by the field initializer when the instance is constructed.
    ''' gdtbMain therefore has to exist and be filled before New runs. FetchData stops at this
    ''' count, so rows added to the table later are not printed.
    ''' </summary>
    Private mintDetailMax As Integer = gdtbMain.Rows.Count
    Private mintMaxPage As Integer
    Private mintPage As Integer
    Private mbln1LinePrint As Boolean

    ''' <summary>
    ''' Current source row. FetchData sets it from gdtbMain by index, and GrpFTENPO_Format
    ''' overwrites it with the row found through the key still shown in the detail boxes. FetchData
    ''' reassigns it at the start of every call, so that overwrite never changes the next row's
    ''' fields.
    ''' </summary>
    Private mRow_Main As DataRow

#Region "　脱線処理　"
    ''' <summary>
    ''' Constructing the report first runs the field initializers, including the read of
    ''' gdtbMain.Rows.Count, and then InitializeReport binds the layout. The section and control
    ''' fields are therefore assigned before any report event can reach the handlers below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    '-----------------------------------------------------------------
    '　リアルレポート　イニシャライズ処理
    '-----------------------------------------------------------------
    Public Sub InitializeReport()

        ' Loads the sections and controls from the resource of this name in this type's assembly.
        ' Every section and control lookup below depends on it, so renaming the .rpx file or
        ' changing its resource namespace breaks the whole method.
        Me.LoadLayout(Me.GetType(), "SK3003.RptSK3003_Out.rpx")

        ' Sections are looked up by name. Assigning them to the WithEvents fields is what attaches
        ' Detail_Format and GrpFTENPO_Format, whose Handles clauses name these fields; without
        ' these assignments those handlers would never run.
        Me.ReportHeader = CType(Me.Sections.Item("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHead = CType(Me.Sections.Item("GrpHead"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHTENPO = CType(Me.Sections.Item("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFTENPO = CType(Me.Sections.Item("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = CType(Me.Sections.Item("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections.Item("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Each control is taken by its position in the section's Controls collection. Reordering
        ' or inserting controls in the .rpx layout silently binds these fields to different
        ' controls, or throws on the cast.
        Me.lblH19 = CType(GrpHead.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(GrpHead.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(GrpHead.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(GrpHead.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(GrpHead.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(GrpHead.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(GrpHead.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(GrpHead.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(GrpHead.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(GrpHead.Controls(19), DataDynamics.ActiveReports.Label)
        Me.txtHead = CType(GrpHead.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(GrpHead.Controls(21), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(GrpHead.Controls(23), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(GrpHead.Controls(24), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(GrpHead.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(GrpHead.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(GrpHead.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(GrpHead.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(GrpHead.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(GrpHead.Controls(30), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(GrpHead.Controls(31), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(GrpHead.Controls(32), DataDynamics.ActiveReports.Line)
        Me.lblF_NM = CType(GrpHead.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_CD = CType(GrpHead.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(GrpHead.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(GrpHead.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lblH24 = CType(GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lblH26 = CType(GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lblH27 = CType(GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lblH28 = CType(GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lblH29 = CType(GrpHead.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lblH30 = CType(GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(GrpHead.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(GrpHead.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(GrpHead.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(GrpHead.Controls(81), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(GrpHead.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(GrpHead.Controls(83), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(GrpHead.Controls(84), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(GrpHead.Controls(85), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(GrpHead.Controls(86), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(GrpHead.Controls(87), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(GrpHead.Controls(88), DataDynamics.ActiveReports.Label)
        ' Detail controls are also bound by position.
        Me.txtMAKER_CD = CType(Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtSUBTITLE = CType(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtF_URI_KIN = CType(Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtRANK = CType(Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_NM = CType(Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KEY = CType(Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtY_URI_KIN = CType(Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtY_URI_G = CType(Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtF_ARA_KIN = CType(Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtF_URI_G = CType(Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtY_ARA_KIN = CType(Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtY_ZAIKO_KIN = CType(Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtF_URI_KOUSEI = CType(Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.TextBox9 = CType(Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtF_URI_G_KOUSEI = CType(Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtY_URI_G_KOUSEI = CType(Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtF_G_RITU = CType(Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtY_G_RITU = CType(Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtF_ARA_KOUSEI = CType(Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtY_ARA_KOUSEI = CType(Detail.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtF_ARA_RITU = CType(Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtY_ARA_RITU = CType(Detail.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtY_ZAIKO_KOUSEI = CType(Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        ' The store footer boxes are bound by position as well. GrpFTENPO_Format reads several of
        ' them back as numbers and writes the percentage boxes, so a wrong binding here puts
        ' figures into the wrong columns or makes the CDec calls there fail.
        Me.txtTENPO_Y_ARA_KIN = CType(GrpFTENPO.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_ZAIKO_KOUSEI = CType(GrpFTENPO.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_ARA_RITU = CType(GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_ARA_RITU = CType(GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_ARA_KOUSEI = CType(GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_ARA_KOUSEI = CType(GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_G_RITU = CType(GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_G_RITU = CType(GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_URI_G_KOUSEI = CType(GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_URI_G_KOUSEI = CType(GrpFTENPO.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_URI_KOUSEI = CType(GrpFTENPO.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_URI_KOUSEI = CType(GrpFTENPO.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_ZAIKO_KIN = CType(GrpFTENPO.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_URI_G = CType(GrpFTENPO.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_ARA_KIN = CType(GrpFTENPO.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_URI_G = CType(GrpFTENPO.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Y_URI_KIN = CType(GrpFTENPO.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_F_URI_KIN = CType(GrpFTENPO.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_CD = CType(GrpFTENPO.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_NM = CType(GrpFTENPO.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtF_NM_KEI = CType(GrpFTENPO.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(GrpFTENPO.Controls(21), DataDynamics.ActiveReports.Line)
        ' The report footer boxes are also bound by position, although DataInitialize hides
        ' ReportFooter before any data is fetched.
        Me.txtTOTAL_M_ZENNEN = CType(ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_M_KINGAKU = CType(ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_M_KOSU = CType(ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_W_ZENNEN = CType(ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_W_KINGAKU = CType(ReportFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_W_KOSU = CType(ReportFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_D_ZENNEN = CType(ReportFooter.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_D_KINGAKU = CType(ReportFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_D_KOSU = CType(ReportFooter.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.Label7 = CType(ReportFooter.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(ReportFooter.Controls(10), DataDynamics.ActiveReports.Line)


    End Sub
    ''' <summary>
    ''' Section fields declared WithEvents can raise events into this class through Handles clauses.
    ''' Of these, Detail and GrpFTENPO have handlers below, and each handler is attached only once
    ''' InitializeReport assigns its field.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    ''' <summary>
    ''' Control fields stay Nothing until InitializeReport assigns them, so no code in this class
    ''' may touch them before the constructor has finished.
    ''' </summary>
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private lblF_NM As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH27 As DataDynamics.ActiveReports.Label
    Private lblH28 As DataDynamics.ActiveReports.Label
    Private lblH29 As DataDynamics.ActiveReports.Label
    Private lblH30 As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' txtMAKER_CD and txtTENPO_KEY, declared below, are read back as text after each detail row
    ''' binds. Detail_Format builds its bookmark from them, and GrpFTENPO_Format parses them into
    ''' the three-part gdtbMain key, so their text formats must stay as FetchData writes them.
    ''' </summary>
    Private txtMAKER_CD As DataDynamics.ActiveReports.TextBox
    Private txtSUBTITLE As DataDynamics.ActiveReports.TextBox
    Private txtF_URI_KIN As DataDynamics.ActiveReports.TextBox
    Private txtRANK As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_NM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private txtY_URI_KIN As DataDynamics.ActiveReports.TextBox
    Private txtY_URI_G As DataDynamics.ActiveReports.TextBox
    Private txtF_ARA_KIN As DataDynamics.ActiveReports.TextBox
    Private txtF_URI_G As DataDynamics.ActiveReports.TextBox
    Private txtY_ARA_KIN As DataDynamics.ActiveReports.TextBox
    Private txtY_ZAIKO_KIN As DataDynamics.ActiveReports.TextBox
    Private txtF_URI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private TextBox9 As DataDynamics.ActiveReports.TextBox
    Private txtF_URI_G_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtY_URI_G_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtF_G_RITU As DataDynamics.ActiveReports.TextBox
    Private txtY_G_RITU As DataDynamics.ActiveReports.TextBox
    Private txtF_ARA_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtY_ARA_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtF_ARA_RITU As DataDynamics.ActiveReports.TextBox
    Private txtY_ARA_RITU As DataDynamics.ActiveReports.TextBox
    Private txtY_ZAIKO_KOUSEI As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' The TENPO_ footer boxes ending in _KIN, _URI_G and _ZAIKO_KIN are parsed with CDec in
    ''' GrpFTENPO_Format, so they must hold numeric text when the footer formats. The _KOUSEI and
    ''' _RITU boxes are the ones written there.
    ''' </summary>
    Private txtTENPO_Y_ARA_KIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_ZAIKO_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_ARA_RITU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_ARA_RITU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_ARA_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_ARA_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_G_RITU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_G_RITU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_URI_G_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_URI_G_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_URI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_URI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_ZAIKO_KIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_URI_G As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_ARA_KIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_URI_G As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Y_URI_KIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_F_URI_KIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_CD As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private txtF_NM_KEI As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtTOTAL_M_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_M_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_M_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_W_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_W_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_W_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_D_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_D_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_D_KOSU As DataDynamics.ActiveReports.TextBox
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
#End Region

#Region "　イベント　"
    '-----------------------------------------------------------------
    '　リアルレポート　イベント　データー初期化
    '-----------------------------------------------------------------
    Private Sub RptSK3003_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        ' Runs once before the first FetchData. The range labels are filled first, then the header
        ' captions, then the optional hiding. Because the hiding comes after the captions are set,
        ' lblH5 to lblH7 stay hidden whatever text they received.
        Call sub検索条件設定処理()

        Call subヘッダー項目設定処理()

        ' With gintIni下代表示 = 0, the detail and footer columns built from F_URI_G and Y_URI_G are
        ' hidden, along with their shares, their rates and header labels lblH5 to lblH7.
        If gintIni下代表示 = 0 Then
            lblH5.Visible = False
            lblH6.Visible = False
            lblH7.Visible = False
            txtF_URI_G.Visible = False
            txtF_URI_G_KOUSEI.Visible = False
            txtF_G_RITU.Visible = False
            txtY_URI_G.Visible = False
            txtY_URI_G_KOUSEI.Visible = False
            txtY_G_RITU.Visible = False
            txtTENPO_F_URI_G.Visible = False
            txtTENPO_F_URI_G_KOUSEI.Visible = False
            txtTENPO_F_G_RITU.Visible = False
            txtTENPO_Y_URI_G.Visible = False
            txtTENPO_Y_URI_G_KOUSEI.Visible = False
            txtTENPO_Y_G_RITU.Visible = False
        End If

        ' The store footer is always shown while ReportFooter is hidden, so the txtTOTAL_ boxes
        ' bound in InitializeReport never print.
        GrpFTENPO.Visible = True
        ReportFooter.Visible = False

        ' Unbound fields: each name registered here becomes a value slot that FetchData fills for
        ' every row, and a layout control shows it when its DataField names it. Any name FetchData
        ' assigns through Me.Fields must be added here first.
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")

        ' FetchData writes the same code and the same name into both the H_TENPO_ and the TENPO_
        ' pairs on every row.
        Me.Fields.Add("H_TENPO_CD")
        Me.Fields.Add("H_TENPO_NM")

        ' TENPO_KEY joins GRUP and TENPO into one fixed-width string, which Detail_Format and
        ' GrpFTENPO_Format cut apart again with Mid.
        Me.Fields.Add("TENPO_KEY")
        Me.Fields.Add("RANK")
        Me.Fields.Add("MAKER_CD")
        Me.Fields.Add("MAKER_NM")
        Me.Fields.Add("F_URI_KIN")
        Me.Fields.Add("F_URI_KOUSEI")
        Me.Fields.Add("F_URI_G")
        Me.Fields.Add("F_URI_G_KOUSEI")
        Me.Fields.Add("F_G_RITU")
        Me.Fields.Add("F_ARA_KIN")
        Me.Fields.Add("F_ARA_KOUSEI")
        Me.Fields.Add("F_ARA_RITU")
        Me.Fields.Add("Y_URI_KIN")
        Me.Fields.Add("Y_URI_KOUSEI")
        Me.Fields.Add("Y_URI_G")
        Me.Fields.Add("Y_URI_G_KOUSEI")
        Me.Fields.Add("Y_G_RITU")
        Me.Fields.Add("Y_ARA_KIN")
        Me.Fields.Add("Y_ARA_KOUSEI")
        Me.Fields.Add("Y_ARA_RITU")
        Me.Fields.Add("Y_ZAIKO_KIN")
        Me.Fields.Add("Y_ZAIKO_KOUSEI")
        Me.Fields.Add("SUBTITLE")
        Me.Fields.Add("F_NM")
        Me.Fields.Add("F_NM_KEI")
        Me.Fields.Add("TENPO_CD")
        Me.Fields.Add("TENPO_NM")

        'データポイントセット

        mintDetailCnt = 0
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True
        ' These four fields are set once here rather than per row, so every row printed shares the
        ' same program id, version, sequence number and print time.
        Me.Fields("PGMID").Value = gstrPGMID
        Me.Fields("VER").Value = gstrVER
        ' "#######0" keeps at least one digit and adds no grouping: a mintPrintSEQ_999 of 0 prints
        ' as "0" and 1234 as "1234".
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Now is read and formatted once here, with yyyy, MM, dd and HH:mm:ss, so the time shown
        ' is the moment data initialization ran, on a 24-hour clock, not the time each page
        ' prints.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        gcntFP.mcntFPintPbar(0) = mintDetailMax

    End Sub

    ''' <summary>
    ''' Raised repeatedly by ActiveReports. Each call either signals the end or loads one gdtbMain
    ''' row into the fields as formatted strings, and every percentage is computed here rather than
    ''' left to the layout.
    ''' </summary>
    Private Sub RptSK3003_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Two-element keys for DataRowCollection.Find, which needs the searched table's primary
        ' key to have exactly two columns in this order: gdtbSname is searched by the fixed 30 and
        ' then GRUP, gdtbTenpoTotal by GRUP and then TENPO. A table without a primary key makes
        ' Find throw.
        Dim objFind(1) As Object
        Dim objFind2(1) As Object
        Dim mFindRow As DataRow

        ' mintI runs from 0 to mintDetailMax - 1. With an empty gdtbMain the first call sets EOF,
        ' and the report prints with no detail rows.
        If mintI > mintDetailMax - 1 Then

            ' Setting EOF ends the detail pass. No field is assigned on this call, so the last
            ' row's values are still in place when the final footers format.
            eArgs.EOF = True

            Exit Sub

        End If

        ' The row is read by position, so gdtbMain's row order is the print order. Sorting the
        ' table after construction changes which rows come first, but not how many are fetched.
        mRow_Main = gdtbMain.Rows(mintI)

        ' Values 1 to 6 match the six lbl12 choices in sub検索条件設定処理; any other value leaves TITLE
        ' and SUBTITLE unassigned on this row. For example, 3 gives gHeaderTitle followed by
        ' "（月次）" and a SUBTITLE of "月計".
        Select Case gintRbnFlag2
            Case 1
                Me.Fields("TITLE").Value = gHeaderTitle & "（日次）"
                Me.Fields("SUBTITLE").Value = "日計"
            Case 2
                Me.Fields("TITLE").Value = gHeaderTitle & "（週）"
                Me.Fields("SUBTITLE").Value = "週計"
            Case 3
                Me.Fields("TITLE").Value = gHeaderTitle & "（月次）"
                Me.Fields("SUBTITLE").Value = "月計"
            Case 4
                Me.Fields("TITLE").Value = gHeaderTitle & "（4半期）"
                Me.Fields("SUBTITLE").Value = "4半期計"
            Case 5
                Me.Fields("TITLE").Value = gHeaderTitle & "（年次）"
                Me.Fields("SUBTITLE").Value = "年計"
            Case 6
                Me.Fields("TITLE").Value = gHeaderTitle & "（期間）"
                Me.Fields("SUBTITLE").Value = "期間計"
        End Select

        ' GRUP is padded to three digits and TENPO to five, giving an eight-character key: GRUP 5
        ' with TENPO 123 gives "005" & "00123" = "00500123". The readers take Mid(1,3) and
        ' Mid(4,5), so GRUP must stay within 0..999 and TENPO within 0..99999 for the cuts to line
        ' up.
        Me.Fields("TENPO_KEY").Value = Format(mRow_Main.Item("GRUP"), "000") & Format(mRow_Main.Item("TENPO"), "00000")

        ' Three row kinds are told apart. TENPO 99999 with a GRUP other than 0 or 999 is a 事業部
        ' total named from gdtbSname. GRUP 999 with TENPO 99999 is the 店舗合計 row with a blank code.
        ' Everything else, including GRUP 0 with TENPO 99999, is one TENPO named by gFnc店舗名称取得.
        ' And does not short-circuit, so all the CInt calls run, and a null GRUP or TENPO throws.
        If CInt(mRow_Main.Item("GRUP")) <> 0 And CInt(mRow_Main.Item("GRUP")) <> 999 And CInt(mRow_Main.Item("TENPO")) = 99999 Then
            Me.Fields("F_NM").Value = "事業部："
            Me.Fields("F_NM_KEI").Value = "[事業部計]"
            ' "##0" drops leading zeros, so GRUP 5 prints as "5" here while TENPO_KEY keeps "005".
            Me.Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("GRUP"), "##0")
            Me.Fields("TENPO_CD").Value = Format(mRow_Main.Item("GRUP"), "##0")

            ' The gdtbSname key puts the constant 30 in the first key column and the row's GRUP in
            ' the second.
            objFind(0) = 30
            objFind(1) = mRow_Main.Item("GRUP")

            mFindRow = gdtbSname.Rows.Find(objFind)

            ' When no name row exists, the text comes from FncGET_MSG(87, 87) through mstrMsg_1.
            ' If that call returns False, neither name field is assigned on this row.
            If mFindRow Is Nothing Then
                If gobjCommDB.FncGET_MSG(87, 87) = True Then
                    Me.Fields("H_TENPO_NM").Value = gobjCommDB.mstrMsg_1
                    Me.Fields("TENPO_NM").Value = gobjCommDB.mstrMsg_1

                End If
            Else
                ' CStr on the NM column throws for a DBNull value, so a found gdtbSname row must
                ' carry a name.
                Me.Fields("H_TENPO_NM").Value = CStr(mFindRow.Item("NM"))
                Me.Fields("TENPO_NM").Value = CStr(mFindRow.Item("NM"))
            End If

        ElseIf CInt(mRow_Main.Item("GRUP")) = 999 And CInt(mRow_Main.Item("TENPO")) = 99999 Then
            Me.Fields("F_NM").Value = "店舗："
            Me.Fields("F_NM_KEI").Value = "[店舗計]"
            ' The total row prints an empty code and the fixed name "店舗合計" in both the header and
            ' the footer pair of fields.
            Me.Fields("H_TENPO_CD").Value = ""
            Me.Fields("H_TENPO_NM").Value = "店舗合計"
            Me.Fields("TENPO_CD").Value = ""
            Me.Fields("TENPO_NM").Value = "店舗合計"
        Else
            Me.Fields("F_NM").Value = "店舗："
            Me.Fields("F_NM_KEI").Value = "[店舗計]"
            ' "####0" prints TENPO without padding, so 123 shows as "123", unlike the five-digit
            ' part of TENPO_KEY.
            Me.Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            ' gFnc店舗名称取得 is called once for each of the two name fields, with the same TENPO
            ' value.
            Me.Fields("H_TENPO_NM").Value = gFnc店舗名称取得(mRow_Main.Item("TENPO"))
            Me.Fields("TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            Me.Fields("TENPO_NM").Value = gFnc店舗名称取得(mRow_Main.Item("TENPO"))

        End If

        ' RANK and MAKER are printed without leading zeros. GrpFTENPO_Format reads MAKER_CD back
        ' with CInt, so a MAKER value beyond the Integer range would print here but fail there.
        Me.Fields("RANK").Value = Format(mRow_Main.Item("RANK"), "##0")
        Me.Fields("MAKER_CD").Value = Format(mRow_Main.Item("MAKER"), "########0")
        ' The maker name is looked up from the raw MAKER value, not from the formatted code text.
        Me.Fields("MAKER_NM").Value = gFncﾒｰｶｰ名称取得(mRow_Main.Item("MAKER"))
        ' Amounts use thousands grouping with no decimal places: 1234567 prints as "1,234,567",
        ' and 0 prints as "0".
        Me.Fields("F_URI_KIN").Value = Format(mRow_Main.Item("F_URI_KIN"), "###,###,##0")

        ' gdtbTenpoTotal is looked up by the same GRUP and TENPO as this row, and each KOUSEI
        ' field is this row's amount as a percentage of that total row's matching column. The same
        ' Find is repeated before every KOUSEI block with an unchanged key, so each call returns
        ' the same row.
        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)

        If mFindRow Is Nothing Then
            ' A missing total row gives "0.00%", the same text as a zero amount, so the printout
            ' does not tell the two cases apart.
            Me.Fields("F_URI_KOUSEI").Value = Format(0, "###0.00") & "%"

        Else
            ' Either amount being zero yields "0.00%", and checking the divisor here is what keeps
            ' the division below from failing. Or evaluates both sides, so both columns must hold
            ' non-null numbers.
            If (CDec(mRow_Main.Item("F_URI_KIN")) = 0) Or (CDec(mFindRow.Item("F_URI_KIN")) = 0) Then
                Me.Fields("F_URI_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                ' Example: an F_URI_KIN of 25000 against a total of 200000 gives 25000 / 200000 *
                ' 100 = 12.5, printed with "###0.00" as "12.50%". A share below 1 keeps its
                ' leading zero, as in "0.50%".
                Me.Fields("F_URI_KOUSEI").Value = Format(CDec(mRow_Main.Item("F_URI_KIN")) / CDec(mFindRow.Item("F_URI_KIN")) * 100, "###0.00") & "%"
            End If

        End If

        Me.Fields("F_URI_G").Value = Format(mRow_Main.Item("F_URI_G"), "###,###,##0")

        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)

        If mFindRow Is Nothing Then
            Me.Fields("F_URI_G_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            If (CDec(mRow_Main.Item("F_URI_G")) = 0) Or (CDec(mFindRow.Item("F_URI_G")) = 0) Then
                Me.Fields("F_URI_G_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                Me.Fields("F_URI_G_KOUSEI").Value = Format(CDec(mRow_Main.Item("F_URI_G")) / CDec(mFindRow.Item("F_URI_G")) * 100, "###0.00") & "%"
            End If

        End If

        ' F_G_RITU compares two columns of the same row instead of a total: an F_URI_G of 30000
        ' over an F_URI_KIN of 120000 gives 25, printed as "25.00%". A zero F_URI_KIN is caught
        ' before the division, and a zero F_URI_G would give 0 anyway.
        If (CDec(mRow_Main.Item("F_URI_KIN")) = 0) Or (CDec(mRow_Main.Item("F_URI_G")) = 0) Then
            Me.Fields("F_G_RITU").Value = Format(0, "###0.00") & "%"
        Else
            Me.Fields("F_G_RITU").Value = Format(CDec(mRow_Main.Item("F_URI_G")) / CDec(mRow_Main.Item("F_URI_KIN")) * 100, "###0.00") & "%"
        End If

        Me.Fields("F_ARA_KIN").Value = Format(mRow_Main.Item("F_ARA_KIN"), "###,###,##0")

        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)
        If mFindRow Is Nothing Then

            Me.Fields("F_ARA_KOUSEI").Value = Format(0, "###0.00") & "%"

        Else
            If (CDec(mRow_Main.Item("F_ARA_KIN")) = 0) Or (CDec(mFindRow.Item("F_ARA_KIN")) = 0) Then
                Me.Fields("F_ARA_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                Me.Fields("F_ARA_KOUSEI").Value = Format(CDec(mRow_Main.Item("F_ARA_KIN")) / CDec(mFindRow.Item("F_ARA_KIN")) * 100, "###0.00") & "%"
            End If

        End If

        ' F_ARA_RITU follows the same pattern with F_ARA_KIN over F_URI_KIN: 18000 over 120000
        ' gives 15, printed as "15.00%". A negative F_ARA_KIN gives a negative percentage with a
        ' minus sign.
        If (CDec(mRow_Main.Item("F_URI_KIN")) = 0) Or (CDec(mRow_Main.Item("F_ARA_KIN")) = 0) Then
            Me.Fields("F_ARA_RITU").Value = Format(0, "###0.00") & "%"
        Else
            Me.Fields("F_ARA_RITU").Value = Format(CDec(mRow_Main.Item("F_ARA_KIN")) / CDec(mRow_Main.Item("F_URI_KIN")) * 100, "###0.00") & "%"
        End If

        ' The Y_ fields repeat the F_ steps one for one: the amount, its share of the
        ' gdtbTenpoTotal row, and, for Y_URI_G and Y_ARA_KIN, a ratio to Y_URI_KIN. A change to
        ' one side's formula needs the same change on the other side and in GrpFTENPO_Format.
        Me.Fields("Y_URI_KIN").Value = Format(mRow_Main.Item("Y_URI_KIN"), "###,###,##0")

        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)
        If mFindRow Is Nothing Then

            Me.Fields("Y_URI_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            If (CDec(mRow_Main.Item("Y_URI_KIN")) = 0) Or (CDec(mFindRow.Item("Y_URI_KIN")) = 0) Then
                Me.Fields("Y_URI_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                Me.Fields("Y_URI_KOUSEI").Value = Format(CDec(mRow_Main.Item("Y_URI_KIN")) / CDec(mFindRow.Item("Y_URI_KIN")) * 100, "###0.00") & "%"
            End If
        End If

        Me.Fields("Y_URI_G").Value = Format(mRow_Main.Item("Y_URI_G"), "###,###,##0")

        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)
        If mFindRow Is Nothing Then

            Me.Fields("Y_URI_G_KOUSEI").Value = Format(0, "###0.00") & "%"

        Else
            If (CDec(mRow_Main.Item("Y_URI_G")) = 0) Or (CDec(mFindRow.Item("Y_URI_G")) = 0) Then
                Me.Fields("Y_URI_G_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                Me.Fields("Y_URI_G_KOUSEI").Value = Format(CDec(mRow_Main.Item("Y_URI_G")) / CDec(mFindRow.Item("Y_URI_G")) * 100, "###0.00") & "%"
            End If
        End If

        ' Y_G_RITU is Y_URI_G over Y_URI_KIN, guarded by the same zero checks as F_G_RITU.
        If (CDec(mRow_Main.Item("Y_URI_KIN")) = 0) Or (CDec(mRow_Main.Item("Y_URI_G")) = 0) Then
            Me.Fields("Y_G_RITU").Value = Format(0, "###0.00") & "%"
        Else
            Me.Fields("Y_G_RITU").Value = Format(CDec(mRow_Main.Item("Y_URI_G")) / CDec(mRow_Main.Item("Y_URI_KIN")) * 100, "###0.00") & "%"
        End If

        Me.Fields("Y_ARA_KIN").Value = Format(mRow_Main.Item("Y_ARA_KIN"), "###,###,##0")

        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)

        If mFindRow Is Nothing Then

            Me.Fields("Y_ARA_KOUSEI").Value = Format(0, "###0.00") & "%"

        Else
            If (CDec(mRow_Main.Item("Y_ARA_KIN")) = 0) Or (CDec(mFindRow.Item("Y_ARA_KIN")) = 0) Then
                Me.Fields("Y_ARA_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                Me.Fields("Y_ARA_KOUSEI").Value = Format(CDec(mRow_Main.Item("Y_ARA_KIN")) / CDec(mFindRow.Item("Y_ARA_KIN")) * 100, "###0.00") & "%"
            End If

        End If

        If (CDec(mRow_Main.Item("Y_URI_KIN")) = 0) Or (CDec(mRow_Main.Item("Y_ARA_KIN")) = 0) Then
            Me.Fields("Y_ARA_RITU").Value = Format(0, "###0.00") & "%"
        Else
            Me.Fields("Y_ARA_RITU").Value = Format(CDec(mRow_Main.Item("Y_ARA_KIN")) / CDec(mRow_Main.Item("Y_URI_KIN")) * 100, "###0.00") & "%"
        End If

        ' Y_ZAIKO_KIN gets only a share of the total row and no ratio to Y_URI_KIN, unlike the
        ' other amounts.
        Me.Fields("Y_ZAIKO_KIN").Value = Format(mRow_Main.Item("Y_ZAIKO_KIN"), "###,###,##0")

        objFind2(0) = mRow_Main.Item("GRUP")
        objFind2(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind2)
        If mFindRow Is Nothing Then

            Me.Fields("Y_ZAIKO_KOUSEI").Value = Format(0, "###0.00") & "%"

        Else
            If (CDec(mRow_Main.Item("Y_ZAIKO_KIN")) = 0) Or (CDec(mFindRow.Item("Y_ZAIKO_KIN")) = 0) Then
                Me.Fields("Y_ZAIKO_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                Me.Fields("Y_ZAIKO_KOUSEI").Value = Format(CDec(mRow_Main.Item("Y_ZAIKO_KIN")) / CDec(mFindRow.Item("Y_ZAIKO_KIN")) * 100, "###0.00") & "%"
            End If
        End If

        ' The index advances only after every field of this row is set, so an exception above
        ' leaves mintI pointing at the failing row.
        mintI = mintI + 1

        ' The progress bar maximum was set to mintDetailMax in DataInitialize, so this value
        ' reaches the maximum on the last row.
        gcntFP.mcntFPintPbar(1) = mintI

        ' Called once per fetched row, after index 1 holds the new count.
        gcntFP.cntsubFP_Disp(6)

        ' EOF False tells ActiveReports that the fields hold a row to print and that FetchData
        ' should be raised again.
        eArgs.EOF = False

    End Sub

#End Region

#Region "　各セクションイベント　"

    ''' <summary>
    ''' Runs for each detail row after its controls have taken the field values, so the text read
    ''' here belongs to the row about to print.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' A backslash in the bookmark text nests levels, giving three levels per row. With
        ' TENPO_KEY "00500123" and MAKER_CD "77", the levels are "(事業所：005)", then "(店舗：00123)"
        ' followed by whatever text lblH_TENPO_NM holds at that point, then "(ﾌﾞﾗﾝﾄﾞ：77)" followed
        ' by the maker name.
        Detail.AddBookmark("(事業所：" & Mid(txtTENPO_KEY.Text, 1, 3) & ")\(店舗：" & Mid(txtTENPO_KEY.Text, 4, 5) & ")" & lblH_TENPO_NM.Text & "\(ﾌﾞﾗﾝﾄﾞ：" & _
                           txtMAKER_CD.Text & ")" & txtMAKER_NM.Text)

        ' mintDetailCnt counts detail rows for shading. DataInitialize sets it to 0, so the 1st, 3rd
        ' and 5th rows print Gainsboro. It is never reset per group, so the banding runs on across
        ' store breaks.
        If mintDetailCnt Mod 2 = 0 Then
            Detail.BackColor = System.Drawing.Color.Gainsboro
        Else
            ' Nothing is the default Color value. BackColor stays set on the section from row to
            ' row, so without this assignment every row after the first shaded one would stay
            ' Gainsboro.
            Detail.BackColor = Nothing
        End If
        mintDetailCnt = mintDetailCnt + 1

    End Sub

    '----------------------------------------------------------------------------------------------------------------

#End Region

#Region "　関数　"
    ''' <summary>
    ''' Every header label is taken from entry 1 of gudt帳票ヘッダー項目Data, whatever grouping the
    ''' report uses.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()

        Dim intGbxIndex As Integer

        intGbxIndex = 1

        ' Captions are copied by number, mstrHeaderNmN into lblHN. The GrpHead order used in
        ' InitializeReport is not numeric (lblH19 comes first), so each caption lands in whichever
        ' box the positional binding gave that field. DataInitialize then hides lblH5 to lblH7
        ' when gintIni下代表示 = 0, so captions 5 to 7 may not print.
        lblH1.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm1
        lblH2.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm2
        lblH3.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm3
        lblH4.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm4
        lblH5.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm5
        lblH6.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm6
        lblH7.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm7
        lblH8.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm8
        lblH9.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm9
        lblH10.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm10
        lblH11.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm11
        lblH12.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm12
        lblH13.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm13
        lblH14.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm14
        lblH15.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm15
        lblH16.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm16
        lblH17.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm17
        lblH18.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm18
        lblH19.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm19
        lblH20.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm20
        lblH21.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm21
        lblH22.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm22
        lblH23.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm23
        lblH24.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm24
        lblH25.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm25
        lblH26.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm26
        lblH27.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm27
        lblH28.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm28
        lblH29.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm29
        lblH30.Text = gudt帳票ヘッダー項目Data(intGbxIndex).mstrHeaderNm30

    End Sub

    ''' <summary>
    ''' Recomputes the footer's percentage boxes from the footer's own amount boxes, using the
    ''' formulas FetchData applies to single rows. It finds the total row through the GRUP and TENPO
    ''' of the group's last detail row, so each share is the footer amount divided by that
    ''' gdtbTenpoTotal row's matching column.
    ''' </summary>
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format
        Dim objFind(1) As Object
        Dim mFindRow As DataRow

        ' FetchData has already read the first row of the next group when the footer formats, so
        ' mRow_Main is set back to the group's last detail row, whose key the detail boxes still hold.
        mRow_Main = gdtbMain.Rows.Find(New Object() {CInt(Mid(txtTENPO_KEY.Text, 1, 3)), CInt(Mid(txtTENPO_KEY.Text, 4, 5)), CInt(txtMAKER_CD.Text)})
        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        ' Only GRUP and TENPO of the found row are used after this point; the MAKER part of the
        ' key just lets the three-column Find succeed.
        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)
        ' When gdtbTenpoTotal has no row for the pair, every share box gets "0.00%", while the
        ' ratio boxes are still computed from the footer amounts alone.
        If mFindRow Is Nothing Then
            txtTENPO_F_URI_KOUSEI.Text = Format(0, "###0.00") & "%"

        Else
            If (CDec(txtTENPO_F_URI_KIN.Text) = 0) Or (CDec(mFindRow.Item("F_URI_KIN")) = 0) Then
                txtTENPO_F_URI_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                ' Example: a footer F_URI_KIN of 150000 against a total row value of 200000 gives
                ' 75, printed as "75.00%". The footer text is parsed with CDec, so it must be text
                ' CDec accepts as a number.
                txtTENPO_F_URI_KOUSEI.Text = Format(CDec(txtTENPO_F_URI_KIN.Text) / CDec(mFindRow.Item("F_URI_KIN")) * 100, "###0.00") & "%"
            End If
        End If

        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)

        If mFindRow Is Nothing Then
            txtTENPO_F_URI_G_KOUSEI.Text = Format(0, "###0.00") & "%"
        Else
            If (CDec(txtTENPO_F_URI_G.Text) = 0) Or (CDec(mFindRow.Item("F_URI_G")) = 0) Then
                txtTENPO_F_URI_G_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                txtTENPO_F_URI_G_KOUSEI.Text = Format(CDec(txtTENPO_F_URI_G.Text) / CDec(mFindRow.Item("F_URI_G")) * 100, "###0.00") & "%"
            End If
        End If

        ' Ratios within the footer need no lookup: txtTENPO_F_URI_G over txtTENPO_F_URI_KIN, for
        ' example 30000 over 150000, gives "20.00%".
        If (CDec(txtTENPO_F_URI_KIN.Text) = 0) Or (CDec(txtTENPO_F_URI_G.Text) = 0) Then
            txtTENPO_F_G_RITU.Text = Format(0, "###0.00") & "%"
        Else
            txtTENPO_F_G_RITU.Text = Format(CDec(txtTENPO_F_URI_G.Text) / CDec(txtTENPO_F_URI_KIN.Text) * 100, "###0.00") & "%"
        End If

        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)

        If mFindRow Is Nothing Then
            txtTENPO_F_ARA_KOUSEI.Text = Format(0, "###0.00") & "%"

        Else
            If (CDec(txtTENPO_F_ARA_KIN.Text) = 0) Or (CDec(mFindRow.Item("F_ARA_KIN")) = 0) Then
                txtTENPO_F_ARA_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                txtTENPO_F_ARA_KOUSEI.Text = Format(CDec(txtTENPO_F_ARA_KIN.Text) / CDec(mFindRow.Item("F_ARA_KIN")) * 100, "###0.00") & "%"
            End If

        End If

        If (CDec(txtTENPO_F_URI_KIN.Text) = 0) Or (CDec(txtTENPO_F_ARA_KIN.Text) = 0) Then
            txtTENPO_F_ARA_RITU.Text = Format(0, "###0.00") & "%"
        Else
            txtTENPO_F_ARA_RITU.Value = Format(CDec(txtTENPO_F_ARA_KIN.Text) / CDec(txtTENPO_F_URI_KIN.Text) * 100, "###0.00") & "%"
        End If

        ' The Y_ footer blocks mirror the F_ blocks above, with the same zero checks and the same
        ' "0.00%" fallback when no total row is found.
        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)

        If mFindRow Is Nothing Then
            txtTENPO_Y_URI_KOUSEI.Text = Format(0, "###0.00") & "%"

        Else
            If (CDec(txtTENPO_Y_URI_KIN.Text) = 0) Or (CDec(mFindRow.Item("Y_URI_KIN")) = 0) Then
                txtTENPO_Y_URI_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                txtTENPO_Y_URI_KOUSEI.Text = Format(CDec(txtTENPO_Y_URI_KIN.Text) / CDec(mFindRow.Item("Y_URI_KIN")) * 100, "###0.00") & "%"
            End If

        End If

        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)

        If mFindRow Is Nothing Then
            txtTENPO_Y_URI_G_KOUSEI.Text = Format(0, "###0.00") & "%"

        Else
            If (CDec(txtTENPO_Y_URI_G.Text) = 0) Or (CDec(mFindRow.Item("Y_URI_G")) = 0) Then
                txtTENPO_Y_URI_G_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                txtTENPO_Y_URI_G_KOUSEI.Text = Format(CDec(txtTENPO_Y_URI_G.Text) / CDec(mFindRow.Item("Y_URI_G")) * 100, "###0.00") & "%"
            End If

        End If

        If (CDec(txtTENPO_Y_URI_KIN.Text) = 0) Or (CDec(txtTENPO_Y_URI_G.Text) = 0) Then
            txtTENPO_Y_G_RITU.Text = Format(0, "###0.00") & "%"
        Else
            txtTENPO_Y_G_RITU.Text = Format(CDec(txtTENPO_Y_URI_G.Text) / CDec(txtTENPO_Y_URI_KIN.Text) * 100, "###0.00") & "%"
        End If

        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)

        If mFindRow Is Nothing Then
            txtTENPO_Y_ARA_KOUSEI.Text = Format(0, "###0.00") & "%"

        Else
            If (CDec(txtTENPO_Y_ARA_KIN.Text) = 0) Or (CDec(mFindRow.Item("Y_ARA_KIN")) = 0) Then
                txtTENPO_Y_ARA_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                txtTENPO_Y_ARA_KOUSEI.Text = Format(CDec(txtTENPO_Y_ARA_KIN.Text) / CDec(mFindRow.Item("Y_ARA_KIN")) * 100, "###0.00") & "%"
            End If
        End If

        If (CDec(txtTENPO_Y_URI_KIN.Text) = 0) Or (CDec(txtTENPO_Y_ARA_KIN.Text) = 0) Then
            txtTENPO_Y_ARA_RITU.Text = Format(0, "###0.00") & "%"
        Else
            txtTENPO_Y_ARA_RITU.Text = Format(CDec(txtTENPO_Y_ARA_KIN.Text) / CDec(txtTENPO_Y_URI_KIN.Text) * 100, "###0.00") & "%"
        End If

        ' As in FetchData, the Y_ZAIKO_KIN footer amount gets only a share of the total row and no
        ' ratio.
        objFind(0) = mRow_Main.Item("GRUP")
        objFind(1) = mRow_Main.Item("TENPO")

        mFindRow = gdtbTenpoTotal.Rows.Find(objFind)
        If mFindRow Is Nothing Then
            txtTENPO_Y_ZAIKO_KOUSEI.Text = Format(0, "###0.00") & "%"

        Else
            If (CDec(txtTENPO_Y_ZAIKO_KIN.Text) = 0) Or (CDec(mFindRow.Item("Y_ZAIKO_KIN")) = 0) Then
                txtTENPO_Y_ZAIKO_KOUSEI.Text = Format(0, "###0.00") & "%"
            Else
                txtTENPO_Y_ZAIKO_KOUSEI.Text = Format(CDec(txtTENPO_Y_ZAIKO_KIN.Text) / CDec(mFindRow.Item("Y_ZAIKO_KIN")) * 100, "###0.00") & "%"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the header's range lines and its two option lines. It collects the active range
    ''' conditions into a table, sorts them by POSY, and passes them with their last index to
    ''' Sub検索条件設定; lbl11 and lbl12 then get the chosen option text.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        Dim mdtb確認順 As DataTable
        Dim mdtbTitle As New DataTable
        Dim mSortNm As String
        Dim intMaxCNT As Integer
        Dim mdrTitle As DataRowView
        Dim intRow As Integer

        ' The sort expression orders by POSY ascending, since no direction is given.
        mSortNm = " POSY "

        '指定した順に並び替える処理
        '①コントロールテーブル作成
        subdtbTitle_New_Set(mdtbTitle)
        ' intMaxCNT starts at -1, and Sub検索条件格納 adds one for each row it creates, so it ends as
        ' the last row index. Three conditions leave 2; none leave -1, and the later loop from 0
        ' To -1 then sets no labels.
        intMaxCNT = -1
        'ユーザーが設定した項目をコントロールテーブルに格納する関数の呼び出し
        Call Sub検索条件格納(mdtbTitle, intMaxCNT)
        '②テーブルに対してソート条件を適用
        With mdtbTitle
            ' Sub検索条件設定 reads Rows(i) by index, and sorting a view does not reorder the table's
            ' own rows. The view's rows are therefore imported one by one into an empty clone with
            ' the same columns, in POSY order.
            Dim myDataView As DataView = .DefaultView
            mdtb確認順 = mdtbTitle.Clone
            myDataView.Sort = mSortNm
            For Each mdrTitle In myDataView
                mdtb確認順.ImportRow(mdrTitle.Row)
            Next
        End With
        '③ソートされたテーブルを、もとのテーブルに反映
        '②と③の処理で途中式１行に置き換え可能↑「dtb～.DefaultView.Sort = mSortNm」を実行後、テーブルをコピーしなければ処理は渡せない
        mdtbTitle.Clear()
        mdtbTitle = mdtb確認順
        '帳票へのタイトル格納処理
        Call Sub検索条件設定(mdtbTitle, intMaxCNT)
        mdtbTitle = Nothing


        ' intRow 1 writes option group 1 into lbl11 using gintRbnFlag1 (values 1 to 4), and intRow
        ' 2 writes group 2 into lbl12 using gintRbnFlag2 (values 1 to 6). A label is shown only
        ' when its group's mintFlag is 1; with a flag outside those values it is shown but keeps
        ' its layout text. Example: gintRbnFlag2 = 3 sets lbl12 to mstrGbxNm, two spaces, then
        ' mstrchkNm3.
        For intRow = 1 To 2
            If intRow = 1 Then '売上区分
                With gudtラジオボックス項目Data(intRow)
                    If .mintFlag = 1 Then
                        lbl11.Visible = True
                        If gintRbnFlag1 = 1 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                        ElseIf gintRbnFlag1 = 2 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                        ElseIf gintRbnFlag1 = 3 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                        ElseIf gintRbnFlag1 = 4 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                        End If
                    End If
                End With
            ElseIf intRow = 2 Then '計上区分
                With gudtラジオボックス項目Data(intRow)
                    If .mintFlag = 1 Then
                        lbl12.Visible = True
                        If gintRbnFlag2 = 1 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                        ElseIf gintRbnFlag2 = 2 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                        ElseIf gintRbnFlag2 = 3 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                        ElseIf gintRbnFlag2 = 4 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                        ElseIf gintRbnFlag2 = 5 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                        ElseIf gintRbnFlag2 = 6 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                        End If
                    End If
                End With
            End If
        Next

    End Sub
    'コントロールテーブル作成処理
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)
        ' Columns.Add throws if the table already has a column of that name, so a table without
        ' these columns is expected; Clear only removes rows.
        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", GetType(String))
        ' POSY is an Integer, so the sort is numeric and 10 comes after 9 rather than after 1.
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        dtbtitle.Columns.Add("FROM", GetType(String))
        ' Rows write this column as "TO". The lookup still reaches it because a
        ' DataColumnCollection name lookup falls back to a case-insensitive match when no exact
        ' match exists.
        dtbtitle.Columns.Add("To", GetType(String))
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))
        ' With these defaults a new row has empty texts, POSY 0 and TOFLAG 0, so a row that never
        ' sets TOFLAG hides its To part.
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0
    End Sub

    ''' <summary>
    ''' Adds one row for each active range condition, reading item settings from
    ''' gFrmプリント範囲.gudt項目Data(1..20) and the matching From and To text boxes on that form. intJ is
    ''' passed by reference and raised by one for every row added, so the caller gets the last row
    ''' index. Items with a mintFlag other than 1 or 10 add nothing.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)
        Dim mDataRow As DataRow
        Dim intI As Integer

        ' intI runs from 1 to C_年月日 (20), and each value has its own Case, so each item is checked
        ' exactly once and can add at most one row, for at most 20 rows.
        For intI = 1 To C_年月日
            With gFrmプリント範囲
                Select Case intI '並び順項目なのでintIはすべてのifに常に存在

                    Case 1
                        ' mintFlag 1 means a From/To range taken from the range form's text boxes.
                        ' The value 10 means free selection, printed as "自由選択" with no To part.
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 店舗
                            intJ = intJ + 1
                            ' NewRow returns a row carrying the column defaults; it becomes part
                            ' of the table only at Rows.Add.
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            ' Replace removes every "*" from the stored name, so a stored "*店舗"
                            ' prints as "店舗".
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            ' FROM and TO copy the Text of the form's boxes as it stands, with no
                            ' check or formatting here.
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt店舗From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt店舗To.Text
                            ' TOFLAG copies mintToTxtFlag, so whether the To value shows is
                            ' decided per item; free-selection rows always set 0.
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag

                            dtbTitle.Rows.Add(mDataRow)
                        End If

                        If .gudt項目Data(intI).mintFlag = 10 Then
                            '選択指定 店舗
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            ' Free selection stores the fixed text "自由選択" as FROM and forces
                            ' TOFLAG to 0, so no To label appears for that row.
                            mDataRow.Item("FROM") = "自由選択"
                            mDataRow.Item("TO") = ""
                            mDataRow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    ' The 年月 range is listed only when gintRbnFlag2 is 6, the same value that
                    ' gives the "（期間）" title in FetchData. For any other value, item 2 adds no row
                    ' even with mintFlag 1.
                    Case 2
                        If gintRbnFlag2 = 6 Then
                            If .gudt項目Data(intI).mintFlag = 1 Then
                                '範囲指定 年月
                                intJ = intJ + 1
                                mDataRow = dtbTitle.NewRow
                                mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                                mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                                mDataRow.Item("FROM") = gFrmプリント範囲.txt年月From.Text
                                mDataRow.Item("TO") = gFrmプリント範囲.txt年月To.Text
                                mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag

                                dtbTitle.Rows.Add(mDataRow)
                            End If
                        End If

                    Case 3
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 日付
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt日付From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt日付To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag

                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 4
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 大分類
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt大分類To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag

                            dtbTitle.Rows.Add(mDataRow)
                        End If
                    Case 5
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 分類
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt分類From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt分類To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag

                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    ' Items 1, 6, 7, 8 and 19 accept the free-selection flag 10; every other item
                    ' adds a row only for flag 1.
                    Case 6
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 部門
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt部門From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt部門To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag

                            dtbTitle.Rows.Add(mDataRow)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Then
                            '選択指定 部門
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = "自由選択"
                            mDataRow.Item("TO") = ""
                            mDataRow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 7
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 仕入先
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Then
                            '選択指定 仕入先
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = "自由選択"
                            mDataRow.Item("TO") = ""
                            mDataRow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 8
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 メーカー
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Then
                            '選択指定 メーカー
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = "自由選択"
                            mDataRow.Item("TO") = ""
                            mDataRow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 9
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 商品
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt商品From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt商品To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 10
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 得意先
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt得意先To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 11
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 担当者
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt担当者To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 12
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 クラス
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 13
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 委託
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt委託From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt委託To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 14
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 レポート
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 15
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 レジ
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txtレジTo.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 16
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 品番
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt品番From.Text
                            ' Visual Basic identifiers ignore case, so txt品番to names the same form
                            ' member whatever case its declaration uses.
                            mDataRow.Item("TO") = gFrmプリント範囲.txt品番to.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 17
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 カラー
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If
                    Case 18
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 サイズ
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    Case 19
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 季節
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt季節From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt季節To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Then
                            '選択指定 季節
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = "自由選択"
                            mDataRow.Item("TO") = ""
                            mDataRow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(mDataRow)
                        End If

                    ' Item 20 is the last one. Up to 20 rows can exist, but Sub検索条件設定 shows only
                    ' the first ten in POSY order.
                    Case 20
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            '範囲指定 年月日
                            intJ = intJ + 1
                            mDataRow = dtbTitle.NewRow
                            mDataRow.Item("POSY") = .gudt項目Data(intI).mintPosY
                            mDataRow.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            mDataRow.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
                            mDataRow.Item("TO") = gFrmプリント範囲.txt年月日To.Text
                            mDataRow.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(mDataRow)
                        End If
                End Select
            End With
        Next
    End Sub
    ''' <summary>
    ''' Copies row i of the sorted table to label set i + 1 (lbl1 to lbl10 with their From, Kara and
    ''' To labels) for i from 0 to intmax. intmax must not exceed the last row index, or Rows(i)
    ''' throws. Rows after the tenth match no Case and are left out, and this method only ever makes
    ''' labels visible, never hides them.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        Dim i As Integer
        Dim mDataRow As DataRow

        For i = 0 To intmax
            mDataRow = dtbTitle.Rows(i)
            Select Case i '並び順項目なのでintIはすべてのifに常に存在

                Case 0
                    ' TOFLAG 1 adds the Kara and To labels. Example: NAME "店舗", FROM "1", TO "50"
                    ' and TOFLAG 1 give lbl1 "店舗", lbl1From "1" and lbl1To "50", with lbl1Kara
                    ' shown; with TOFLAG 0, only lbl1 and lbl1From are set.
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl1Kara.Visible = True
                        lbl1To.Visible = True
                        lbl1To.Text = mDataRow.Item("TO")
                    End If
                    lbl1.Visible = True
                    lbl1From.Visible = True
                    lbl1.Text = mDataRow.Item("NAME")
                    lbl1From.Text = mDataRow.Item("FROM")

                Case 1
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl2Kara.Visible = True
                        lbl2To.Visible = True
                        lbl2To.Text = mDataRow.Item("TO")
                    End If
                    lbl2.Visible = True
                    lbl2From.Visible = True
                    lbl2.Text = mDataRow.Item("NAME")
                    lbl2From.Text = mDataRow.Item("FROM")

                Case 2
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl3Kara.Visible = True
                        lbl3To.Visible = True
                        lbl3To.Text = mDataRow.Item("TO")
                    End If
                    lbl3.Visible = True
                    lbl3From.Visible = True
                    lbl3.Text = mDataRow.Item("NAME")
                    lbl3From.Text = mDataRow.Item("FROM")

                Case 3
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl4Kara.Visible = True
                        lbl4To.Visible = True
                        lbl4To.Text = mDataRow.Item("TO")
                    End If
                    lbl4.Visible = True
                    lbl4From.Visible = True
                    lbl4.Text = mDataRow.Item("NAME")
                    lbl4From.Text = mDataRow.Item("FROM")

                Case 4
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl5Kara.Visible = True
                        lbl5To.Visible = True
                        lbl5To.Text = mDataRow.Item("TO")
                    End If
                    lbl5.Visible = True
                    lbl5From.Visible = True
                    lbl5.Text = mDataRow.Item("NAME")
                    lbl5From.Text = mDataRow.Item("FROM")

                Case 5
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl6Kara.Visible = True
                        lbl6To.Visible = True
                        lbl6To.Text = mDataRow.Item("TO")
                    End If
                    lbl6.Visible = True
                    lbl6From.Visible = True
                    lbl6.Text = mDataRow.Item("NAME")
                    lbl6From.Text = mDataRow.Item("FROM")

                Case 6
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl7Kara.Visible = True
                        lbl7To.Visible = True
                        lbl7To.Text = mDataRow.Item("TO")
                    End If
                    lbl7.Visible = True
                    lbl7From.Visible = True
                    lbl7.Text = mDataRow.Item("NAME")
                    lbl7From.Text = mDataRow.Item("FROM")

                Case 7
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl8Kara.Visible = True
                        lbl8To.Visible = True
                        lbl8To.Text = mDataRow.Item("TO")
                    End If
                    lbl8.Visible = True
                    lbl8From.Visible = True
                    lbl8.Text = mDataRow.Item("NAME")
                    lbl8From.Text = mDataRow.Item("FROM")

                Case 8
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl9Kara.Visible = True
                        lbl9To.Visible = True
                        lbl9To.Text = mDataRow.Item("TO")
                    End If
                    lbl9.Visible = True
                    lbl9From.Visible = True
                    lbl9.Text = mDataRow.Item("NAME")
                    lbl9From.Text = mDataRow.Item("FROM")

                Case 9
                    If CInt(mDataRow.Item("TOFLAG")) = 1 Then
                        lbl10Kara.Visible = True
                        lbl10To.Visible = True
                        lbl10To.Text = mDataRow.Item("TO")
                    End If
                    lbl10.Visible = True
                    lbl10From.Visible = True
                    lbl10.Text = mDataRow.Item("NAME")
                    lbl10From.Text = mDataRow.Item("FROM")


            End Select
        Next
    End Sub
#End Region

End Class
