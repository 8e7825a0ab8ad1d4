''' <summary>
''' The pick list shared by the store, division, supplier, brand and season lists. It reads the
''' codes and names of its master table (columns KAISYA, CD, NM) in code order, every entry
''' selected, and shows them with ticks: OK keeps the ticks, cancel discards them. Each subclass
''' names the table and keeps the codes and selection flags in the array its callers read.
''' </summary>
Public Class Frm選択

    ''' <summary>The master table; set by the subclass.</summary>
    Protected mstrTable As String = ""

    ''' <summary>The names, in the order of the subclass's array.</summary>
    Protected mstrNM() As String = New String() {}

#Region "一覧データ"
    ''' <summary>Reads every code and name of the company from the master table, all selected.</summary>
    Friend Sub subMaster_Load(ByVal cnnMate As System.Data.OracleClient.OracleConnection, ByVal intKaisya As Integer)

        Dim wlstCd As New List(Of Integer)
        Dim wlstNm As New List(Of String)

        Try
            If cnnMate IsNot Nothing AndAlso cnnMate.State = ConnectionState.Open Then
                Dim wcmd As New System.Data.OracleClient.OracleCommand("SELECT CD, NM FROM " & mstrTable & " WHERE KAISYA = :KAISYA ORDER BY CD", cnnMate)
                wcmd.Parameters.AddWithValue(":KAISYA", intKaisya)
                Dim wrdr As System.Data.OracleClient.OracleDataReader = wcmd.ExecuteReader()
                While wrdr.Read()
                    wlstCd.Add(CInt(wrdr("CD")))
                    If IsDBNull(wrdr("NM")) Then
                        wlstNm.Add("")
                    Else
                        wlstNm.Add(CStr(wrdr("NM")))
                    End If
                End While
                wrdr.Close()
            End If
        Catch ex As Exception
            wlstCd.Clear()
            wlstNm.Clear()
        End Try

        subItem_ReDim(wlstCd.Count)
        mstrNM = wlstNm.ToArray()
        For i As Integer = 0 To wlstCd.Count - 1
            subItem_Set(i, wlstCd(i), True)
        Next

    End Sub

    ''' <summary>Selects (or clears) every entry.</summary>
    Friend Sub subSel_All(ByVal blnSel As Boolean)
        For i As Integer = 0 To fncItem_Max() - 1
            subItem_Set(i, fncItem_Cd(i), blnSel)
        Next
    End Sub

    ''' <summary>Selects only the entry with code intCd.</summary>
    Friend Sub subSel_Only(ByVal intCd As Integer)
        For i As Integer = 0 To fncItem_Max() - 1
            subItem_Set(i, fncItem_Cd(i), fncItem_Cd(i) = intCd)
        Next
    End Sub

    ' The subclass keeps the entries in the array its callers read.
    Protected Overridable Sub subItem_ReDim(ByVal intMax As Integer)
    End Sub

    Protected Overridable Sub subItem_Set(ByVal intI As Integer, ByVal intCd As Integer, ByVal blnSel As Boolean)
    End Sub

    Protected Overridable Function fncItem_Max() As Integer
        Return 0
    End Function

    Protected Overridable Function fncItem_Cd(ByVal intI As Integer) As Integer
        Return 0
    End Function

    Protected Overridable Function fncItem_Sel(ByVal intI As Integer) As Boolean
        Return False
    End Function
#End Region

#Region "画面"
    ''' <summary>Each time the list is shown it starts from the kept selection.</summary>
    Private Sub Frm選択_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible = False Then
            Exit Sub
        End If

        lstSelect.BeginUpdate()
        lstSelect.Items.Clear()
        For i As Integer = 0 To fncItem_Max() - 1
            Dim wstrNm As String = ""
            If i <= mstrNM.GetUpperBound(0) Then
                wstrNm = mstrNM(i)
            End If
            lstSelect.Items.Add(Format(fncItem_Cd(i), "0") & "  " & wstrNm, fncItem_Sel(i))
        Next
        lstSelect.EndUpdate()

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        For i As Integer = 0 To Math.Min(fncItem_Max(), lstSelect.Items.Count) - 1
            subItem_Set(i, fncItem_Cd(i), lstSelect.GetItemChecked(i))
        Next

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub
#End Region

End Class
