''' <summary>
''' The 店舗選択 pick list: the codes of TENPO in code order with their selection flags;
''' mintTenpo_Max entries.
''' </summary>
Public Class Frm店舗選択
    Inherits Frm選択

    Public Structure udtTENPO_SET
        Dim intCd As Integer
        Dim blnTSEL As Boolean
    End Structure

    Public mintTenpo_Max As Integer
    Public mudtTENPO_SET() As udtTENPO_SET = New udtTENPO_SET() {}

    ''' <summary>
    ''' MyBase.New runs first. The table name is then set before any subMaster_Load, which reads the
    ''' TENPO codes of the given company.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mstrTable = "TENPO"
        Me.Text = "店舗選択"
    End Sub

    ''' <summary>
    ''' ReDim without Preserve clears every flag. subMaster_Load then marks each entry selected
    ''' through subItem_Set.
    ''' </summary>
    Protected Overrides Sub subItem_ReDim(ByVal intMax As Integer)
        mintTenpo_Max = intMax
        ReDim mudtTENPO_SET(intMax - 1)
    End Sub

    ''' <summary>
    ''' subSel_Only passes True only where the code equals the one asked for. For example, codes 1,
    ''' 2, 3 with 2 give False, True, False.
    ''' </summary>
    Protected Overrides Sub subItem_Set(ByVal intI As Integer, ByVal intCd As Integer, ByVal blnSel As Boolean)
        mudtTENPO_SET(intI).intCd = intCd
        mudtTENPO_SET(intI).blnTSEL = blnSel
    End Sub

    Protected Overrides Function fncItem_Max() As Integer
        Return mintTenpo_Max
    End Function

    Protected Overrides Function fncItem_Cd(ByVal intI As Integer) As Integer
        Return mudtTENPO_SET(intI).intCd
    End Function

    Protected Overrides Function fncItem_Sel(ByVal intI As Integer) As Boolean
        Return mudtTENPO_SET(intI).blnTSEL
    End Function

End Class
