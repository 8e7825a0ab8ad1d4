' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' Controls of a section: Label, TextBox and Line. Positions and sizes are in points (1/72 inch),
' relative to the top left corner of their section.
Namespace DataDynamics.ActiveReports

    ''' <summary>How a TextBox gets its value: from its field, as a sum, or as a page number.</summary>
    Public Enum SummaryType
        ''' <summary>The value of the DataField of the current row.</summary>
        None = 0
        ''' <summary>The sum of the DataField over the group named by SummaryGroup (or the group the footer closes).</summary>
        SubTotal = 1
        ''' <summary>The sum of the DataField over the whole report.</summary>
        GrandTotal = 2
        ''' <summary>The number of the page the box is printed on.</summary>
        PageNumber = 3
        ''' <summary>The number of pages of the report.</summary>
        PageCount = 4
    End Enum

    ''' <summary>Horizontal alignment of a text control.</summary>
    Public Enum TextAlignment
        Left = 0
        Center = 1
        Right = 2
    End Enum

    ''' <summary>What every control of a section has.</summary>
    Public MustInherit Class ReportControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>A control that prints one line of text.</summary>
    Public MustInherit Class TextControl
        Inherits ReportControl

        Protected mstrText As String = ""

        ''' <summary>The name of the field whose value the engine puts in before Format.</summary>
        Public Property DataField As String = ""
        Public Property FontName As String = "IPAGothic"
        Public Property FontSize As Single = 9.0!
        Public Property FontBold As Boolean
        Public Property Alignment As TextAlignment = TextAlignment.Left
        Public Property ForeColor As Color = Color.Black
        ''' <summary>Fill behind the text; Color.Empty (Nothing) for none.</summary>
        Public Property BackColor As Color = Color.Empty

        Public Overridable Property Text() As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mstrText = value
            End Set
        End Property

        ''' <summary>Puts a field value in (what the engine does for a bound control).</summary>
        Friend Overridable Sub SetBoundValue(ByVal objValue As Object)
            If objValue Is Nothing OrElse IsDBNull(objValue) Then
                Text = ""
            Else
                Text = CStr(objValue)
            End If
        End Sub
    End Class

    ''' <summary>A fixed text. The engine also fills it from DataField when one is given.</summary>
    Public Class Label
        Inherits TextControl
    End Class

    ''' <summary>
    ''' A text box. Setting Value sets Text too: a value that is not a String is written with
    ''' OutputFormat (VB Format) when there is one. Setting Text sets Value to that text.
    ''' </summary>
    Public Class TextBox
        Inherits TextControl

        Private mobjValue As Object

        Public Property OutputFormat As String = ""
        Public Property SummaryType As SummaryType = SummaryType.None
        ''' <summary>The name of the group header whose group a SubTotal sums over.</summary>
        Public Property SummaryGroup As String = ""

        Public Overrides Property Text() As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mstrText = value
                mobjValue = value
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return mobjValue
            End Get
            Set(ByVal value As Object)
                mobjValue = value
                mstrText = FormatValue(value)
            End Set
        End Property

        Friend Overrides Sub SetBoundValue(ByVal objValue As Object)
            Value = objValue
        End Sub

        ''' <summary>The text a value prints as.</summary>
        Public Function FormatValue(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then
                Return ""
            End If
            If OutputFormat <> "" AndAlso Not TypeOf objValue Is String Then
                Return Format(objValue, OutputFormat)
            End If
            Return CStr(objValue)
        End Function
    End Class

    ''' <summary>A straight line from (X1, Y1) to (X2, Y2).</summary>
    Public Class Line
        Inherits ReportControl

        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        ''' <summary>Line width in points.</summary>
        Public Property LineWeight As Single = 1.0!
        Public Property LineColor As Color = Color.Black
    End Class

    ''' <summary>The controls of a section, in layout order: Controls(i) or Controls("name").</summary>
    Public Class ControlCollection
        Implements IEnumerable(Of ReportControl)

        Private ReadOnly mlstControls As New List(Of ReportControl)

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As ReportControl
            Get
                Return mlstControls(intIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal strName As String) As ReportControl
            Get
                For Each wControl As ReportControl In mlstControls
                    If String.Equals(wControl.Name, strName, StringComparison.OrdinalIgnoreCase) Then
                        Return wControl
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstControls.Count
            End Get
        End Property

        Public Sub Add(ByVal objControl As ReportControl)
            mlstControls.Add(objControl)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ReportControl) Implements IEnumerable(Of ReportControl).GetEnumerator
            Return mlstControls.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return mlstControls.GetEnumerator()
        End Function
    End Class

End Namespace
