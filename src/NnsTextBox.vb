Namespace NnsTextBox

    ''' <summary>
    ''' The input box of the range dialog. The dialog sets MaxLength from the definition's
    ''' NnsMaxByte and checks the text when the box is left.
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

    End Class

End Namespace
