''' <summary>
''' A master table object: every master shares the one connection and gobjCommDB. The masters that
''' the program only connects are plain clsMaster objects.
''' </summary>
Public Class clsMaster
    Public mcnnMate As System.Data.OracleClient.OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB

    ''' <summary>Runs strSQL with the given :name, value pairs and returns its rows.</summary>
    Friend Function fncSQL_Get(ByVal strSQL As String, ByVal ParamArray objPara() As Object) As DataTable
        Dim wcmd As New System.Data.OracleClient.OracleCommand(strSQL, mcnnMate)
        For i As Integer = 0 To objPara.Length - 1 Step 2
            wcmd.Parameters.AddWithValue(CStr(objPara(i)), objPara(i + 1))
        Next
        Dim wdtb As New DataTable
        Dim wadp As New System.Data.OracleClient.OracleDataAdapter(wcmd)
        wadp.Fill(wdtb)
        Return wdtb
    End Function
End Class

''' <summary>The store master (TENPO).</summary>
Public Class clsTENPO
    Inherits clsMaster

    Public Structure udtTENPO
        Dim mintKAISYA As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
        Dim mintGRUP As Integer
    End Structure

    Public mudtTENPO(0) As udtTENPO

    ''' <summary>Reads the store of mudtTENPO(0); False when there is none.</summary>
    Public Function fnc店舗_get() As Boolean
        Dim wdtb As DataTable = fncSQL_Get("SELECT NM, GRUP FROM TENPO WHERE KAISYA = :KAISYA AND CD = :CD", _
                                           ":KAISYA", mudtTENPO(0).mintKAISYA, ":CD", mudtTENPO(0).mintCD)
        If wdtb.Rows.Count = 0 Then
            Return False
        End If
        mudtTENPO(0).mstrNM = CStr(wdtb.Rows(0)("NM"))
        mudtTENPO(0).mintGRUP = CInt(wdtb.Rows(0)("GRUP"))
        Return True
    End Function
End Class

''' <summary>The brand master (MAKER).</summary>
Public Class clsMAKER
    Inherits clsMaster

    Public Structure udtMAKER
        Dim mintKAISYA As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
    End Structure

    Public mintKaisya As Integer
    Public mudtMAKER(0) As udtMAKER

    Public Sub subメーカ_Clear_All()
        ReDim mudtMAKER(0)
    End Sub

    ''' <summary>Reads the brand of mudtMAKER(0); False when there is none.</summary>
    Public Function fncメーカ_get() As Boolean
        Dim wdtb As DataTable = fncSQL_Get("SELECT NM FROM MAKER WHERE KAISYA = :KAISYA AND CD = :CD", _
                                           ":KAISYA", mudtMAKER(0).mintKAISYA, ":CD", mudtMAKER(0).mintCD)
        If wdtb.Rows.Count = 0 Then
            Return False
        End If
        mudtMAKER(0).mstrNM = CStr(wdtb.Rows(0)("NM"))
        Return True
    End Function

    ''' <summary>
    ''' Adds to dtb a zero row for every brand (B) and store (A) that the given SQL fragments select:
    ''' the store row, the division row (GRUP, 99999) and the all-stores row (999, 99999), as the
    ''' three flags ask, each once and named after the brand.
    ''' </summary>
    Public Function FncMAKER_DT_Get_Print_Sub(ByVal dtb As DataTable, ByVal blnItemTenpo As Boolean, ByVal blnAllTenpo As Boolean, _
                                              ByVal blnGrup As Boolean, ByVal strWhere As String, ByVal strWhereJoin As String) As Boolean
        Dim wdtb As DataTable = fncSQL_Get("SELECT A.CD AS TENPO, A.GRUP, B.CD AS MAKER, B.NM FROM TENPO A, MAKER B " & _
                                           "WHERE A.KAISYA = :KAISYA AND B.KAISYA = :KAISYA " & strWhere & strWhereJoin, _
                                           ":KAISYA", mintKaisya)
        For Each wROW As DataRow In wdtb.Rows
            If blnItemTenpo Then
                subMAKER_DT_Add(dtb, wROW("GRUP"), wROW("TENPO"), wROW)
            End If
            If blnGrup Then
                subMAKER_DT_Add(dtb, wROW("GRUP"), 99999, wROW)
            End If
            If blnAllTenpo Then
                subMAKER_DT_Add(dtb, 999, 99999, wROW)
            End If
        Next
        Return wdtb.Rows.Count > 0
    End Function

    Private Sub subMAKER_DT_Add(ByVal dtb As DataTable, ByVal objGrup As Object, ByVal objTenpo As Object, ByVal rowMaker As DataRow)
        If dtb.Rows.Find(New Object() {objGrup, objTenpo, rowMaker("MAKER")}) Is Nothing Then
            Dim wROW As DataRow = dtb.NewRow
            wROW("GRUP") = objGrup
            wROW("TENPO") = objTenpo
            wROW("MAKER") = rowMaker("MAKER")
            wROW("NAME") = rowMaker("NM")
            dtb.Rows.Add(wROW)
        End If
    End Sub
End Class

''' <summary>The name master (SNAME): names by kind (MAIN) and code (SUB); divisions are MAIN 30.</summary>
Public Class clsSNAME
    Inherits clsMaster

    Public mintKaisya As Integer

    ''' <summary>Fills dtb (MAIN, SUB, NM) with the names of the company; False when it fails.</summary>
    Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        Try
            For Each wROW As DataRow In fncSQL_Get("SELECT MAIN, SUB, NM FROM SNAME WHERE KAISYA = :KAISYA", ":KAISYA", mintKaisya).Rows
                dtb.Rows.Add(wROW("MAIN"), wROW("SUB"), wROW("NM"))
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

''' <summary>The system master (SYSTM): first month of the fiscal year and closing day.</summary>
Public Class clsSYSTM
    Inherits clsMaster

    Public Structure udtSYSTM
        Dim mintKAISYA As Integer
        Dim mintHAJIME As Integer
        Dim mintSIME As Integer
    End Structure

    Public mudtSYSTM(0) As udtSYSTM

    Public Sub subシステム_Clear_All()
        ReDim mudtSYSTM(0)
    End Sub

    ''' <summary>Reads the system record of mudtSYSTM(0); False when there is none.</summary>
    Public Function fncシステム_get() As Boolean
        Dim wdtb As DataTable = fncSQL_Get("SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = :KAISYA", ":KAISYA", mudtSYSTM(0).mintKAISYA)
        If wdtb.Rows.Count = 0 Then
            Return False
        End If
        mudtSYSTM(0).mintHAJIME = CInt(wdtb.Rows(0)("HAJIME"))
        mudtSYSTM(0).mintSIME = CInt(wdtb.Rows(0)("SIME"))
        Return True
    End Function
End Class
