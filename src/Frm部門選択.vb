''' <summary>
''' The 部門選択 pick list: the codes of BUMON in code order with their selection flags;
''' mintBumon_Max entries.
''' </summary>
Public Class Frm部門選択
    Inherits Frm選択

    ''' <summary>
    ''' Each entry pairs a BUMON code with its tick. The base class never sees this type, only the
    ''' overrides below.
    ''' </summary>
    Public Structure udtBUMON_SET
        Dim intCd As Integer
        Dim blnBSEL As Boolean
    End Structure

    Public mintBumon_Max As Integer
    Public mudtBUMON_SET() As udtBUMON_SET = New udtBUMON_SET() {}

    Public Sub New()
        MyBase.New()
        mstrTable = "BUMON"
        Me.Text = "部門選択"
    End Sub

    Protected Overrides Sub subItem_ReDim(ByVal intMax As Integer)
        mintBumon_Max = intMax
        ReDim mudtBUMON_SET(intMax - 1)
    End Sub

    Protected Overrides Sub subItem_Set(ByVal intI As Integer, ByVal intCd As Integer, ByVal blnSel As Boolean)
        mudtBUMON_SET(intI).intCd = intCd
        mudtBUMON_SET(intI).blnBSEL = blnSel
    End Sub

    ''' <summary>
    ''' Returns 0 before any load, so showing the list or pressing OK then touches no entry.
    ''' </summary>
    Protected Overrides Function fncItem_Max() As Integer
        Return mintBumon_Max
    End Function

    ''' <summary>
    ''' OK keeps each code as loaded and only rewrites the flag from the matching list line.
    ''' </summary>
    Protected Overrides Function fncItem_Cd(ByVal intI As Integer) As Integer
        Return mudtBUMON_SET(intI).intCd
    End Function

    Protected Overrides Function fncItem_Sel(ByVal intI As Integer) As Boolean
        Return mudtBUMON_SET(intI).blnBSEL
    End Function

End Class
