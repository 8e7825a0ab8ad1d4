' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' The report base class: reads a layout, runs the data through the sections into pages.
Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' A report. A subclass calls LoadLayout in its constructor, handles DataInitialize (adds
    ''' Fields) and FetchData (sets field values, EOF when there is no further row), and the
    ''' caller calls Run(), then uses Document (pages) for the viewer, printing or PDF export.
    ''' </summary>
    Public Class ActiveReport

        ''' <summary>Arguments of FetchData. Set EOF = False when a row was loaded into the fields.</summary>
        Public Class FetchEventArgs
            Inherits EventArgs

            ''' <summary>True (the default) ends the data: nothing was loaded.</summary>
            Public Property EOF As Boolean = True
        End Class

        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        ''' <summary>Raised once at the start of Run, before the first FetchData.</summary>
        Public Event DataInitialize As EventHandler
        ''' <summary>Raised for each row, until a handler leaves EOF True.</summary>
        Public Event FetchData As FetchEventHandler

        Private ReadOnly mSections As New SectionCollection
        Private ReadOnly mFields As New FieldCollection
        Private mDocument As Document

        ''' <summary>Paper and margins in points; the layout file sets them (A4 portrait if not).</summary>
        Public Property PaperWidth As Single = 595.0!
        Public Property PaperHeight As Single = 842.0!
        Public Property MarginLeft As Single = 36.0!
        Public Property MarginRight As Single = 36.0!
        Public Property MarginTop As Single = 36.0!
        Public Property MarginBottom As Single = 36.0!

        Public ReadOnly Property Sections() As SectionCollection
            Get
                Return mSections
            End Get
        End Property

        Public ReadOnly Property Fields() As FieldCollection
            Get
                Return mFields
            End Get
        End Property

        ''' <summary>The pages made by the last Run (Nothing before it).</summary>
        Public ReadOnly Property Document() As Document
            Get
                Return mDocument
            End Get
        End Property

        ''' <summary>Width between the left and right margins.</summary>
        Public ReadOnly Property PrintWidth() As Single
            Get
                Return PaperWidth - MarginLeft - MarginRight
            End Get
        End Property

#Region "Layout"
        ''' <summary>
        ''' Reads the layout XML embedded in type's assembly under resourceName (the manifest
        ''' resource name, exactly). It replaces every section and control.
        ''' </summary>
        Public Sub LoadLayout(ByVal objType As Type, ByVal strResourceName As String)
            Dim wAssembly As System.Reflection.Assembly = objType.Assembly
            Using wStream As IO.Stream = wAssembly.GetManifestResourceStream(strResourceName)
                If wStream Is Nothing Then
                    Throw New ArgumentException("Layout resource not found: " & strResourceName &
                        " (the assembly has: " & String.Join(", ", wAssembly.GetManifestResourceNames()) & ")")
                End If
                LoadLayout(wStream)
            End Using
        End Sub

        ''' <summary>Reads a layout XML from a stream (see LoadLayout(type, name)).</summary>
        Public Sub LoadLayout(ByVal objStream As IO.Stream)
            ' This stub reads its own XML of Section elements holding Label, TextBox and Line
            ' elements, with sizes as attributes, not the RPX layout schema of ActiveReports.
            Dim wXml As New System.Xml.XmlDocument
            wXml.Load(objStream)
            Dim wRoot As System.Xml.XmlElement = wXml.DocumentElement

            PaperWidth = AttrSingle(wRoot, "PaperWidth", PaperWidth)
            PaperHeight = AttrSingle(wRoot, "PaperHeight", PaperHeight)
            MarginLeft = AttrSingle(wRoot, "MarginLeft", MarginLeft)
            MarginRight = AttrSingle(wRoot, "MarginRight", MarginRight)
            MarginTop = AttrSingle(wRoot, "MarginTop", MarginTop)
            MarginBottom = AttrSingle(wRoot, "MarginBottom", MarginBottom)
            Dim strFont As String = AttrString(wRoot, "FontName", "IPAGothic")
            Dim sngSize As Single = AttrSingle(wRoot, "FontSize", 9.0!)

            mSections.Clear()
            For Each wNode As System.Xml.XmlNode In wRoot.ChildNodes
                Dim wSecElm As System.Xml.XmlElement = TryCast(wNode, System.Xml.XmlElement)
                If wSecElm Is Nothing OrElse wSecElm.Name <> "Section" Then Continue For

                Dim wSection As Section
                Select Case AttrString(wSecElm, "Type", "")
                    Case "ReportHeader" : wSection = New ReportHeader
                    Case "PageHeader" : wSection = New PageHeader
                    Case "GroupHeader"
                        Dim wHeader As New GroupHeader
                        wHeader.DataField = AttrString(wSecElm, "DataField", "")
                        ' Only Before is read here; a NewPage of After or BeforeAfter is ignored,
                        ' while ActiveReports also breaks the page after the group header for
                        ' those values.
                        If AttrString(wSecElm, "NewPage", "None") = "Before" Then
                            wHeader.NewPage = NewPage.Before
                        End If
                        wHeader.RepeatOnNewPage = AttrBool(wSecElm, "RepeatOnNewPage", False)
                        wSection = wHeader
                    Case "Detail" : wSection = New Detail
                    Case "GroupFooter" : wSection = New GroupFooter
                    Case "PageFooter" : wSection = New PageFooter
                    Case "ReportFooter" : wSection = New ReportFooter
                    Case Else
                        Throw New FormatException("Unknown section type: " & AttrString(wSecElm, "Type", ""))
                End Select
                wSection.Name = AttrString(wSecElm, "Name", "")
                wSection.Height = AttrSingle(wSecElm, "Height", 0)
                wSection.Visible = AttrBool(wSecElm, "Visible", True)
                wSection.BackColor = AttrColor(wSecElm, "BackColor", Color.Empty)

                For Each wCtlNode As System.Xml.XmlNode In wSecElm.ChildNodes
                    Dim wElm As System.Xml.XmlElement = TryCast(wCtlNode, System.Xml.XmlElement)
                    If wElm Is Nothing Then Continue For
                    Dim wControl As ReportControl
                    Select Case wElm.Name
                        Case "Label"
                            wControl = New Label
                        Case "TextBox"
                            Dim wBox As New TextBox
                            wBox.OutputFormat = AttrString(wElm, "OutputFormat", "")
                            wBox.SummaryType = CType([Enum].Parse(GetType(SummaryType), AttrString(wElm, "SummaryType", "None")), SummaryType)
                            wBox.SummaryGroup = AttrString(wElm, "SummaryGroup", "")
                            wControl = wBox
                        Case "Line"
                            Dim wLine As New Line
                            wLine.X1 = AttrSingle(wElm, "X1", 0)
                            wLine.Y1 = AttrSingle(wElm, "Y1", 0)
                            wLine.X2 = AttrSingle(wElm, "X2", 0)
                            wLine.Y2 = AttrSingle(wElm, "Y2", 0)
                            wLine.LineWeight = AttrSingle(wElm, "LineWeight", 1.0!)
                            wLine.LineColor = AttrColor(wElm, "LineColor", Color.Black)
                            wControl = wLine
                        Case Else
                            Throw New FormatException("Unknown control: " & wElm.Name)
                    End Select
                    wControl.Name = AttrString(wElm, "Name", "")
                    wControl.Left = AttrSingle(wElm, "Left", 0)
                    wControl.Top = AttrSingle(wElm, "Top", 0)
                    wControl.Width = AttrSingle(wElm, "Width", 0)
                    wControl.Height = AttrSingle(wElm, "Height", 0)
                    wControl.Visible = AttrBool(wElm, "Visible", True)
                    Dim wText As TextControl = TryCast(wControl, TextControl)
                    If wText IsNot Nothing Then
                        wText.DataField = AttrString(wElm, "DataField", "")
                        wText.FontName = AttrString(wElm, "FontName", strFont)
                        wText.FontSize = AttrSingle(wElm, "FontSize", sngSize)
                        wText.FontBold = AttrBool(wElm, "Bold", False)
                        wText.Alignment = CType([Enum].Parse(GetType(TextAlignment), AttrString(wElm, "Align", "Left")), TextAlignment)
                        wText.ForeColor = AttrColor(wElm, "ForeColor", Color.Black)
                        wText.BackColor = AttrColor(wElm, "BackColor", Color.Empty)
                        wText.Text = AttrString(wElm, "Text", "")
                    End If
                    wSection.Controls.Add(wControl)
                Next
                mSections.Add(wSection)
            Next
        End Sub

        Private Shared Function AttrString(ByVal objElm As System.Xml.XmlElement, ByVal strName As String, ByVal strDefault As String) As String
            If objElm.HasAttribute(strName) Then Return objElm.GetAttribute(strName)
            Return strDefault
        End Function

        Private Shared Function AttrSingle(ByVal objElm As System.Xml.XmlElement, ByVal strName As String, ByVal sngDefault As Single) As Single
            If objElm.HasAttribute(strName) Then
                Return Single.Parse(objElm.GetAttribute(strName), Globalization.CultureInfo.InvariantCulture)
            End If
            Return sngDefault
        End Function

        Private Shared Function AttrBool(ByVal objElm As System.Xml.XmlElement, ByVal strName As String, ByVal blnDefault As Boolean) As Boolean
            If objElm.HasAttribute(strName) Then Return Boolean.Parse(objElm.GetAttribute(strName))
            Return blnDefault
        End Function

        Private Shared Function AttrColor(ByVal objElm As System.Xml.XmlElement, ByVal strName As String, ByVal colDefault As Color) As Color
            If objElm.HasAttribute(strName) Then Return ColorTranslator.FromHtml(objElm.GetAttribute(strName))
            Return colDefault
        End Function
#End Region

#Region "Run"
        ' Run state.
        Private mlstHeaders As List(Of GroupHeader)
        Private mlstFooters As List(Of GroupFooter)
        Private mPageHeader As PageHeader
        Private mPageFooter As PageFooter
        Private mstrGroupKeys() As String
        Private mRepeat() As SectionImage
        Private mdicSums As Dictionary(Of TextBox, Decimal)
        Private mdicSumLevel As Dictionary(Of TextBox, Integer)
        Private mPage As Page
        Private msngY As Single
        Private msngBottom As Single
        Private mblnFresh As Boolean
        Private mdicValues As Dictionary(Of String, Object)

        ''' <summary>
        ''' Runs the report into Document: DataInitialize, then FetchData until EOF. Each row prints
        ''' the Detail; group headers start groups when their DataField value changes, and the
        ''' matching footers close them (with SubTotal boxes holding the group's sum) before that.
        ''' A section that does not fit on the rest of the page goes to a new page.
        ''' </summary>
        Public Sub Run()
            mDocument = New Document(PaperWidth, PaperHeight)
            mDocument.Name = Me.GetType().Name

            Dim wReportHeader As ReportHeader = Nothing
            Dim wReportFooter As ReportFooter = Nothing
            Dim wDetail As Detail = Nothing
            mPageHeader = Nothing
            mPageFooter = Nothing
            mlstHeaders = New List(Of GroupHeader)
            mlstFooters = New List(Of GroupFooter)
            For Each wSection As Section In mSections
                If TypeOf wSection Is ReportHeader Then wReportHeader = CType(wSection, ReportHeader)
                If TypeOf wSection Is ReportFooter Then wReportFooter = CType(wSection, ReportFooter)
                If TypeOf wSection Is PageHeader Then mPageHeader = CType(wSection, PageHeader)
                If TypeOf wSection Is PageFooter Then mPageFooter = CType(wSection, PageFooter)
                If TypeOf wSection Is Detail Then wDetail = CType(wSection, Detail)
                If TypeOf wSection Is GroupHeader Then mlstHeaders.Add(CType(wSection, GroupHeader))
                If TypeOf wSection Is GroupFooter Then mlstFooters.Add(CType(wSection, GroupFooter))
            Next
            Dim intLevels As Integer = mlstHeaders.Count
            ReDim mstrGroupKeys(intLevels)
            ReDim mRepeat(intLevels)

            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            PrepareSums()

            Dim blnEOF As Boolean = Fetch()
            mdicValues = mFields.Snapshot()

            StartPage()
            If wReportHeader IsNot Nothing Then FormatAndPlace(wReportHeader, mdicValues, False)

            If Not blnEOF Then
                For intK As Integer = 0 To intLevels - 1
                    OpenGroup(intK, mdicValues)
                Next
                Do
                    AddToSums(mdicValues)
                    If wDetail IsNot Nothing Then FormatAndPlace(wDetail, mdicValues, False)

                    blnEOF = Fetch()
                    If blnEOF Then
                        CloseGroups(0, mdicValues)
                        Exit Do
                    End If
                    Dim wNext As Dictionary(Of String, Object) = mFields.Snapshot()
                    Dim intBreak As Integer = BreakLevel(wNext)
                    If intBreak >= 0 Then
                        CloseGroups(intBreak, mdicValues)
                        For intK As Integer = intBreak To intLevels - 1
                            OpenGroup(intK, wNext)
                        Next
                    End If
                    mdicValues = wNext
                Loop
            End If

            If wReportFooter IsNot Nothing Then FormatAndPlace(wReportFooter, mdicValues, False)
            EndPage()
            mDocument.FillPageNumbers()
        End Sub

        Private Function Fetch() As Boolean
            Dim wArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, wArgs)
            Return wArgs.EOF
        End Function

        ''' <summary>The outermost group whose key changed with this row, or -1.</summary>
        Private Function BreakLevel(ByVal objValues As Dictionary(Of String, Object)) As Integer
            For intK As Integer = 0 To mlstHeaders.Count - 1
                If mlstHeaders(intK).DataField <> "" AndAlso GroupKey(intK, objValues) <> mstrGroupKeys(intK) Then
                    Return intK
                End If
            Next
            Return -1
        End Function

        Private Function GroupKey(ByVal intK As Integer, ByVal objValues As Dictionary(Of String, Object)) As String
            Dim strField As String = mlstHeaders(intK).DataField
            Dim wValue As Object = Nothing
            If strField = "" OrElse Not objValues.TryGetValue(strField, wValue) Then Return ""
            If wValue Is Nothing OrElse IsDBNull(wValue) Then Return ""
            Return CStr(wValue)
        End Function

        Private Sub OpenGroup(ByVal intK As Integer, ByVal objValues As Dictionary(Of String, Object))
            Dim wHeader As GroupHeader = mlstHeaders(intK)
            mstrGroupKeys(intK) = GroupKey(intK, objValues)
            For Each wBox As TextBox In mdicSumLevel.Keys
                If mdicSumLevel(wBox) = intK Then mdicSums(wBox) = 0D
            Next
            If wHeader.NewPage = NewPage.Before AndAlso Not mblnFresh Then
                EndPage()
                StartPage()
            End If
            Dim wImage As SectionImage = FormatAndPlace(wHeader, objValues, False)
            If wHeader.RepeatOnNewPage Then mRepeat(intK) = wImage
        End Sub

        ''' <summary>Prints the footers of groups intFrom and deeper, innermost first.</summary>
        Private Sub CloseGroups(ByVal intFrom As Integer, ByVal objValues As Dictionary(Of String, Object))
            For intK As Integer = mlstHeaders.Count - 1 To intFrom Step -1
                Dim wFooter As GroupFooter = FooterOf(intK)
                If wFooter IsNot Nothing Then FormatAndPlace(wFooter, objValues, False)
                mRepeat(intK) = Nothing
            Next
        End Sub

        ''' <summary>Footer j (in layout order) closes header n-1-j.</summary>
        Private Function FooterOf(ByVal intK As Integer) As GroupFooter
            Dim intJ As Integer = mlstHeaders.Count - 1 - intK
            If intJ >= 0 AndAlso intJ < mlstFooters.Count Then Return mlstFooters(intJ)
            Return Nothing
        End Function

        ''' <summary>Finds every summing text box and the group level it resets with (-1: never).</summary>
        Private Sub PrepareSums()
            mdicSums = New Dictionary(Of TextBox, Decimal)
            mdicSumLevel = New Dictionary(Of TextBox, Integer)
            For Each wSection As Section In mSections
                For Each wControl As ReportControl In wSection.Controls
                    Dim wBox As TextBox = TryCast(wControl, TextBox)
                    If wBox Is Nothing Then Continue For
                    If wBox.SummaryType <> SummaryType.SubTotal AndAlso wBox.SummaryType <> SummaryType.GrandTotal Then Continue For
                    Dim intLevel As Integer = -1
                    If wBox.SummaryType = SummaryType.SubTotal Then
                        If wBox.SummaryGroup <> "" Then
                            For intK As Integer = 0 To mlstHeaders.Count - 1
                                If String.Equals(mlstHeaders(intK).Name, wBox.SummaryGroup, StringComparison.OrdinalIgnoreCase) Then intLevel = intK
                            Next
                        ElseIf TypeOf wSection Is GroupFooter Then
                            intLevel = mlstHeaders.Count - 1 - mlstFooters.IndexOf(CType(wSection, GroupFooter))
                        End If
                    End If
                    mdicSums(wBox) = 0D
                    mdicSumLevel(wBox) = intLevel
                Next
            Next
        End Sub

        Private Sub AddToSums(ByVal objValues As Dictionary(Of String, Object))
            For Each wBox As TextBox In New List(Of TextBox)(mdicSums.Keys)
                Dim wValue As Object = Nothing
                If wBox.DataField = "" OrElse Not objValues.TryGetValue(wBox.DataField, wValue) Then Continue For
                If wValue Is Nothing OrElse IsDBNull(wValue) Then Continue For
                ' Every SubTotal or GrandTotal box adds up its numeric values whatever summary
                ' function it was given; ActiveReports also offers count, average, minimum and
                ' maximum through SummaryFunc.
                If IsNumeric(wValue) Then mdicSums(wBox) += CDec(wValue)
            Next
        End Sub

        ''' <summary>Puts field values (or sums) into the bound controls of a section.</summary>
        Private Sub Bind(ByVal objSection As Section, ByVal objValues As Dictionary(Of String, Object))
            For Each wControl As ReportControl In objSection.Controls
                Dim wText As TextControl = TryCast(wControl, TextControl)
                If wText Is Nothing Then Continue For
                Dim wBox As TextBox = TryCast(wControl, TextBox)
                If wBox IsNot Nothing AndAlso mdicSums.ContainsKey(wBox) Then
                    wBox.Value = mdicSums(wBox)
                ElseIf wBox IsNot Nothing AndAlso (wBox.SummaryType = SummaryType.PageNumber OrElse wBox.SummaryType = SummaryType.PageCount) Then
                    ' Filled in per page when the pages are known.
                ElseIf wText.DataField <> "" Then
                    Dim wValue As Object = Nothing
                    If objValues IsNot Nothing AndAlso objValues.TryGetValue(wText.DataField, wValue) Then
                        wText.SetBoundValue(wValue)
                    End If
                End If
            Next
        End Sub

        ''' <summary>Binds, raises Format, and prints the section when it is visible.</summary>
        Private Function FormatAndPlace(ByVal objSection As Section, ByVal objValues As Dictionary(Of String, Object), ByVal blnKeepFresh As Boolean) As SectionImage
            Bind(objSection, objValues)
            objSection.OnFormat()
            If Not objSection.Visible OrElse objSection.Height <= 0 Then Return Nothing
            Dim wImage As SectionImage = Render(objSection)
            If msngY + wImage.Height > msngBottom + 0.01! AndAlso Not mblnFresh Then
                EndPage()
                StartPage()
            End If
            PlaceImage(wImage)
            If Not blnKeepFresh Then mblnFresh = False
            Return wImage
        End Function

        Private Sub PlaceImage(ByVal objImage As SectionImage)
            For Each wItem As PageItem In objImage.Items
                mPage.Items.Add(wItem.CloneAt(MarginLeft, msngY))
            Next
            msngY += objImage.Height
        End Sub

        ''' <summary>A new page: page header, then the headers of open groups that repeat.</summary>
        Private Sub StartPage()
            mPage = mDocument.AddPage()
            msngY = MarginTop
            msngBottom = PaperHeight - MarginBottom
            If mPageFooter IsNot Nothing AndAlso mPageFooter.Visible Then msngBottom -= mPageFooter.Height
            mblnFresh = True
            If mPageHeader IsNot Nothing Then FormatAndPlace(mPageHeader, mdicValues, True)
            If mRepeat IsNot Nothing Then
                For intK As Integer = 0 To mRepeat.Length - 1
                    If mRepeat(intK) IsNot Nothing Then PlaceImage(mRepeat(intK))
                Next
            End If
            mblnFresh = True
        End Sub

        ''' <summary>Ends the page: the page footer at the bottom.</summary>
        Private Sub EndPage()
            If mPageFooter Is Nothing Then Exit Sub
            Bind(mPageFooter, mdicValues)
            mPageFooter.OnFormat()
            If Not mPageFooter.Visible OrElse mPageFooter.Height <= 0 Then Exit Sub
            msngY = PaperHeight - MarginBottom - mPageFooter.Height
            PlaceImage(Render(mPageFooter))
        End Sub

        ''' <summary>Draws a section's current state into items relative to its top left corner.</summary>
        Private Function Render(ByVal objSection As Section) As SectionImage
            Dim wImage As New SectionImage
            wImage.Height = objSection.Height
            If Not objSection.BackColor.IsEmpty AndAlso objSection.BackColor.A > 0 Then
                Dim wRect As New RectItem
                wRect.Bounds = New RectangleF(0, 0, PrintWidth, objSection.Height)
                wRect.FillColor = objSection.BackColor
                wImage.Items.Add(wRect)
            End If
            For Each wControl As ReportControl In objSection.Controls
                If Not wControl.Visible Then Continue For
                Dim wLine As Line = TryCast(wControl, Line)
                If wLine IsNot Nothing Then
                    Dim wItem As New LineItem
                    wItem.X1 = wLine.X1
                    wItem.Y1 = wLine.Y1
                    wItem.X2 = wLine.X2
                    wItem.Y2 = wLine.Y2
                    wItem.LineWeight = wLine.LineWeight
                    wItem.LineColor = wLine.LineColor
                    wImage.Items.Add(wItem)
                    Continue For
                End If
                Dim wText As TextControl = TryCast(wControl, TextControl)
                If wText Is Nothing Then Continue For
                Dim wBounds As New RectangleF(wText.Left, wText.Top, wText.Width, wText.Height)
                If Not wText.BackColor.IsEmpty AndAlso wText.BackColor.A > 0 Then
                    Dim wRect As New RectItem
                    wRect.Bounds = wBounds
                    wRect.FillColor = wText.BackColor
                    wImage.Items.Add(wRect)
                End If
                Dim wTextItem As New TextItem
                wTextItem.Bounds = wBounds
                wTextItem.Text = wText.Text
                wTextItem.FontName = wText.FontName
                wTextItem.FontSize = wText.FontSize
                wTextItem.FontBold = wText.FontBold
                wTextItem.Alignment = wText.Alignment
                wTextItem.ForeColor = wText.ForeColor
                Dim wBox As TextBox = TryCast(wText, TextBox)
                If wBox IsNot Nothing AndAlso (wBox.SummaryType = SummaryType.PageNumber OrElse wBox.SummaryType = SummaryType.PageCount) Then
                    wTextItem.Kind = wBox.SummaryType
                    wTextItem.OutputFormat = wBox.OutputFormat
                ElseIf wTextItem.Text = "" Then
                    Continue For
                End If
                wImage.Items.Add(wTextItem)
            Next
            Return wImage
        End Function

        ''' <summary>A formatted section: its items and height.</summary>
        Private Class SectionImage
            Public ReadOnly Items As New List(Of PageItem)
            Public Height As Single
        End Class
#End Region

    End Class

End Namespace
