''' <summary>
''' The シーズン選択 pick list: the codes of KISETU in code order with their selection flags;
''' mintKisetu_Max entries.
''' </summary>
Public Class Frm季節選択
    Inherits Frm選択

    ''' <summary>
    ''' One entry per KISETU row read by subMaster_Load. Its index matches the name at the same
    ''' index of the base class's mstrNM and the same line of the tick list.
    ''' </summary>
    Public Structure udtKISETU_SET
        Dim intCd As Integer
        Dim blnSEL As Boolean
    End Structure

    Public mintKisetu_Max As Integer
    Public mudtKISETU_SET() As udtKISETU_SET = New udtKISETU_SET() {}

    Public Sub New()
        MyBase.New()
        mstrTable = "KISETU"
        Me.Text = "シーズン選択"
    End Sub

    Protected Overrides Sub subItem_ReDim(ByVal intMax As Integer)
        mintKisetu_Max = intMax
        ReDim mudtKISETU_SET(intMax - 1)
    End Sub

    Protected Overrides Sub subItem_Set(ByVal intI As Integer, ByVal intCd As Integer, ByVal blnSel As Boolean)
        mudtKISETU_SET(intI).intCd = intCd
        mudtKISETU_SET(intI).blnSEL = blnSel
    End Sub

    Protected Overrides Function fncItem_Max() As Integer
        Return mintKisetu_Max
    End Function

    Protected Overrides Function fncItem_Cd(ByVal intI As Integer) As Integer
        Return mudtKISETU_SET(intI).intCd
    End Function

    ''' <summary>
    ''' Read when the list is shown, to set each line's tick. After Cancel it still holds the flags
    ''' from before the dialog.
    ''' </summary>
    Protected Overrides Function fncItem_Sel(ByVal intI As Integer) As Boolean
        Return mudtKISETU_SET(intI).blnSEL
    End Function

End Class
