''' <summary>
''' The footer panel of the range dialog: a message line, a progress bar and twelve function key
''' buttons. The arrays run 0 to 24; keys 1 to 12 are F1 to F12 and 13 to 24 Shift+F1 to
''' Shift+F12, shown on the buttons while Shift is held. A click on an enabled key raises
''' CntFP_FuncClick with the key number.
''' </summary>
Public Class CntFP

    ''' <summary>A footer key that never takes the focus, so the box being typed in keeps it.</summary>
    Public Class clsFPButton
        Inherits Button

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    Public Event CntFP_FuncClick(ByVal intKey As Integer)

    Public mcntFPintF_FUNC(24) As Boolean
    Public mcntFPstrL_NAME(24) As String
    Public mcntFPstrB_NAME(24) As String
    Public mcntFPcolBColor(24) As Color
    Public mcntFPcolFColor(24) As Color
    ''' <summary>0 is the maximum of the progress bar, 1 its value.</summary>
    Public mcntFPintPbar(1) As Integer
    Public mcntFPstrMsg As String = ""

    Private mbtnF() As clsFPButton
    ''' <summary>0 while F1 to F12 are shown, 12 while Shift+F1 to Shift+F12 are.</summary>
    Private mintPage As Integer = 0

    Public Sub New()

        InitializeComponent()

        mbtnF = New clsFPButton() {Nothing, btnF01, btnF02, btnF03, btnF04, btnF05, btnF06,
                                   btnF07, btnF08, btnF09, btnF10, btnF11, btnF12}
        For i As Integer = 1 To 12
            AddHandler mbtnF(i).Click, AddressOf btnF_Click
        Next

        mcntFP_Init()
        cntsubFP_Disp(1)

    End Sub

    ''' <summary>Every key off, unnamed and in the plain colours; no message; the bar at 0.</summary>
    Public Sub mcntFP_Init()

        For i As Integer = 0 To 24
            mcntFPintF_FUNC(i) = False
            If i = 0 Then
                mcntFPstrL_NAME(i) = ""
            ElseIf i <= 12 Then
                mcntFPstrL_NAME(i) = "F" & i
            Else
                mcntFPstrL_NAME(i) = "F" & (i - 12) & " "
            End If
            mcntFPstrB_NAME(i) = ""
            mcntFPcolBColor(i) = SystemColors.Control
            mcntFPcolFColor(i) = SystemColors.ControlText
        Next
        mcntFPintPbar(0) = 0
        mcntFPintPbar(1) = 0
        mcntFPstrMsg = ""

    End Sub

    ''' <summary>1 redraws the keys, 5 shows mcntFPstrMsg, 6 shows the progress bar.</summary>
    Public Sub cntsubFP_Disp(ByVal intNo As Integer)

        Select Case intNo
            Case 1
                subKey_Disp()

            Case 5
                lblMsg.Text = If(mcntFPstrMsg, "")
                lblMsg.Refresh()

            Case 6
                Dim wintMax As Integer = Math.Max(0, mcntFPintPbar(0))
                Dim wintVal As Integer = Math.Min(Math.Max(0, mcntFPintPbar(1)), wintMax)
                pbrBar.Value = 0
                pbrBar.Maximum = wintMax
                pbrBar.Value = wintVal
                pbrBar.Refresh()
        End Select

    End Sub

    ''' <summary>Shows Shift+F1 to Shift+F12 on the buttons while blnShift is set.</summary>
    Public Sub cntsubFP_Shift(ByVal blnShift As Boolean)

        Dim wintPage As Integer = If(blnShift, 12, 0)
        If wintPage <> mintPage Then
            mintPage = wintPage
            subKey_Disp()
        End If

    End Sub

    ''' <summary>
    ''' Does what a click on footer button intBtn (1 to 12) does: raises CntFP_FuncClick with the
    ''' key shown there when it is enabled.
    ''' </summary>
    Friend Sub cntsubFP_Push(ByVal intBtn As Integer)

        If intBtn < 1 Or intBtn > 12 Then
            Exit Sub
        End If
        Dim wintKey As Integer = intBtn + mintPage
        If mcntFPintF_FUNC(wintKey) Then
            RaiseEvent CntFP_FuncClick(wintKey)
        End If

    End Sub

    Private Sub subKey_Disp()

        For i As Integer = 1 To 12
            Dim j As Integer = i + mintPage
            mbtnF(i).Text = If(mcntFPstrL_NAME(j), "") & vbCrLf & If(mcntFPstrB_NAME(j), "")
            mbtnF(i).BackColor = If(mcntFPcolBColor(j).IsEmpty, SystemColors.Control, mcntFPcolBColor(j))
            mbtnF(i).ForeColor = If(mcntFPcolFColor(j).IsEmpty, SystemColors.ControlText, mcntFPcolFColor(j))
            mbtnF(i).Enabled = mcntFPintF_FUNC(j)
        Next

    End Sub

    Private Sub btnF_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        For i As Integer = 1 To 12
            If sender Is mbtnF(i) Then
                cntsubFP_Push(i)
            End If
        Next

    End Sub

End Class
