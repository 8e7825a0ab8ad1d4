' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' Sections of a report. Each is a band of fixed Height (points) that the engine prints whole.
Namespace DataDynamics.ActiveReports

    ''' <summary>What every section has: its controls, Visible, BackColor, Height and a Format event.</summary>
    Public MustInherit Class Section
        Private ReadOnly mControls As New ControlCollection

        Public Property Name As String = ""
        Public Property Height As Single
        ''' <summary>A hidden section is formatted (Format is raised) but not printed.</summary>
        Public Property Visible As Boolean = True
        ''' <summary>Fill of the whole band; Color.Empty (Nothing) for none.</summary>
        Public Property BackColor As Color = Color.Empty

        ''' <summary>Raised after bound controls got their values, before the section is printed.</summary>
        Public Event Format As EventHandler

        Public ReadOnly Property Controls() As ControlCollection
            Get
                Return mControls
            End Get
        End Property

        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    ''' <summary>What to do with the page when a group header starts a new group.</summary>
    Public Enum NewPage
        None = 0
        ''' <summary>Start the group on a fresh page.</summary>
        Before = 1
    End Enum

    ''' <summary>
    ''' Starts a group. The group breaks when the value of DataField changes (an empty DataField
    ''' never breaks). RepeatOnNewPage prints the header again at the top of every further page of
    ''' its group.
    ''' </summary>
    Public Class GroupHeader
        Inherits Section

        Public Property DataField As String = ""
        Public Property NewPage As NewPage = DataDynamics.ActiveReports.NewPage.None
        Public Property RepeatOnNewPage As Boolean
    End Class

    ''' <summary>Printed once for each fetched row.</summary>
    Public Class Detail
        Inherits Section

        ''' <summary>The viewer of this stand-in has no bookmark pane, so a bookmark is not kept.</summary>
        Public Sub AddBookmark(ByVal strText As String)
        End Sub
    End Class

    ''' <summary>
    ''' Closes a group. Footers pair with headers from the inside out: the first footer after the
    ''' detail closes the last header before it.
    ''' </summary>
    Public Class GroupFooter
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ReportFooter
        Inherits Section
    End Class

    ''' <summary>The sections of a report in layout order: Sections.Item("name") or Sections(i).</summary>
    Public Class SectionCollection
        Implements IEnumerable(Of Section)

        Private ReadOnly mlstSections As New List(Of Section)

        Default Public ReadOnly Property Item(ByVal strName As String) As Section
            Get
                For Each wSection As Section In mlstSections
                    If String.Equals(wSection.Name, strName, StringComparison.OrdinalIgnoreCase) Then
                        Return wSection
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Section
            Get
                Return mlstSections(intIndex)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstSections.Count
            End Get
        End Property

        Friend Sub Add(ByVal objSection As Section)
            mlstSections.Add(objSection)
        End Sub

        Friend Sub Clear()
            mlstSections.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Section) Implements IEnumerable(Of Section).GetEnumerator
            Return mlstSections.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return mlstSections.GetEnumerator()
        End Function
    End Class

End Namespace
