''' <summary>
''' The 仕入先選択 pick list: the codes of SIIRE in code order with their selection flags;
''' mintSiire_Max entries.
''' </summary>
Public Class Frm仕入選択
    Inherits Frm選択

    Public Structure udtSiire_SET
        Dim intCd As Integer
        Dim blnSEL As Boolean
    End Structure

    ''' <summary>
    ''' subItem_ReDim sets this to the new array length.
    ''' </summary>
    Public mintSiire_Max As Integer
    Public mudtSiire_SET() As udtSiire_SET = New udtSiire_SET() {}

    Public Sub New()
        MyBase.New()
        mstrTable = "SIIRE"
        Me.Text = "仕入先選択"
    End Sub

    ''' <summary>
    ''' The array gets intMax entries: for 3 rows, ReDim (2) gives indexes 0 to 2.
    ''' </summary>
    Protected Overrides Sub subItem_ReDim(ByVal intMax As Integer)
        mintSiire_Max = intMax
        ReDim mudtSiire_SET(intMax - 1)
    End Sub

    ''' <summary>
    ''' Every write from the base class goes through here. The load sets each flag True, subSel_All
    ''' and subSel_Only rewrite each flag, and OK copies the ticks back. intI must stay below
    ''' mintSiire_Max.
    ''' </summary>
    Protected Overrides Sub subItem_Set(ByVal intI As Integer, ByVal intCd As Integer, ByVal blnSel As Boolean)
        mudtSiire_SET(intI).intCd = intCd
        mudtSiire_SET(intI).blnSEL = blnSel
    End Sub

    Protected Overrides Function fncItem_Max() As Integer
        Return mintSiire_Max
    End Function

    Protected Overrides Function fncItem_Cd(ByVal intI As Integer) As Integer
        Return mudtSiire_SET(intI).intCd
    End Function

    Protected Overrides Function fncItem_Sel(ByVal intI As Integer) As Boolean
        Return mudtSiire_SET(intI).blnSEL
    End Function

End Class
