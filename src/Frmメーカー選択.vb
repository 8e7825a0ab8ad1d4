''' <summary>
''' The ブランド選択 pick list: the codes of MAKER in code order with their selection flags;
''' mintmaker_Max entries.
''' </summary>
Public Class Frmメーカー選択
    Inherits Frm選択

    Public Structure udtmaker_SET
        Dim intCd As Integer
        Dim blnSEL As Boolean
    End Structure

    Public mintmaker_Max As Integer
    Public mudtmaker_SET() As udtmaker_SET = New udtmaker_SET() {}

    ''' <summary>
    ''' mstrTable must be set before subMaster_Load runs, because that method puts it into its
    ''' SELECT as the table name.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mstrTable = "MAKER"
        Me.Text = "ブランド選択"
    End Sub

    ''' <summary>
    ''' Called by subMaster_Load with the row count. ReDim without Preserve drops the earlier flags,
    ''' and a count of 0 gives an empty array with upper bound -1.
    ''' </summary>
    Protected Overrides Sub subItem_ReDim(ByVal intMax As Integer)
        mintmaker_Max = intMax
        ReDim mudtmaker_SET(intMax - 1)
    End Sub

    Protected Overrides Sub subItem_Set(ByVal intI As Integer, ByVal intCd As Integer, ByVal blnSel As Boolean)
        mudtmaker_SET(intI).intCd = intCd
        mudtmaker_SET(intI).blnSEL = blnSel
    End Sub

    ''' <summary>
    ''' Bounds every loop of the base class, which runs from 0 to this value minus 1.
    ''' </summary>
    Protected Overrides Function fncItem_Max() As Integer
        Return mintmaker_Max
    End Function

    Protected Overrides Function fncItem_Cd(ByVal intI As Integer) As Integer
        Return mudtmaker_SET(intI).intCd
    End Function

    Protected Overrides Function fncItem_Sel(ByVal intI As Integer) As Boolean
        Return mudtmaker_SET(intI).blnSEL
    End Function

End Class
