''' <summary>
''' The header panel of the range dialog: twelve text slots set by the caller through
''' mcntHP_NAME and shown by mcntHP_Disp. Slot 0 is the title, 1 the program name, 2 the version,
''' 3/4 store, 5/6 terminal, 7/8 operator (label and value), 9/10 free, 11 the printer.
''' </summary>
Public Class CntHP

    Public mcntHP_NAME(11) As String

    Private mlblHP() As Label

    Public Sub New()

        InitializeComponent()

        mlblHP = New Label() {lblHP00, lblHP01, lblHP02, lblHP03, lblHP04, lblHP05,
                              lblHP06, lblHP07, lblHP08, lblHP09, lblHP10, lblHP11}
        mcntHP_Init()

    End Sub

    ''' <summary>Empties every slot (shown at the next mcntHP_Disp).</summary>
    Public Sub mcntHP_Init()

        For i As Integer = 0 To mcntHP_NAME.GetUpperBound(0)
            mcntHP_NAME(i) = ""
        Next

    End Sub

    ''' <summary>Shows the slots.</summary>
    Public Sub mcntHP_Disp()

        For i As Integer = 0 To mlblHP.GetUpperBound(0)
            mlblHP(i).Text = If(mcntHP_NAME(i), "")
        Next
        Me.Refresh()

    End Sub

End Class
