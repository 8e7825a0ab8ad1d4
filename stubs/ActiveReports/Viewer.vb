' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' The preview control: shows the pages of a run report one at a time, as pictures, with
' buttons to page and to zoom, and a scrolling area for the page.
Namespace DataDynamics.ActiveReports

    ''' <summary>A control that shows a Document page by page. Set Document to show page 1.</summary>
    Public Class Viewer
        Inherits System.Windows.Forms.UserControl

        Private mDocument As Document
        Private mintPageIndex As Integer
        Private msngZoom As Single = 1.0!

        ''' <summary>
        ''' This stub's toolbar has only paging and zoom buttons and a page label. The ActiveReports
        ''' viewer also has a table-of-contents pane that lists the report's bookmarks, and this
        ''' stub has none.
        ''' </summary>
        Private ReadOnly mpnlBar As New System.Windows.Forms.Panel
        Private ReadOnly mbtnFirst As New System.Windows.Forms.Button
        Private ReadOnly mbtnPrev As New System.Windows.Forms.Button
        Private ReadOnly mbtnNext As New System.Windows.Forms.Button
        Private ReadOnly mbtnLast As New System.Windows.Forms.Button
        Private ReadOnly mbtnZoomOut As New System.Windows.Forms.Button
        Private ReadOnly mbtnZoomIn As New System.Windows.Forms.Button
        Private ReadOnly mlblPage As New System.Windows.Forms.Label
        Private ReadOnly mpnlPage As New System.Windows.Forms.Panel
        Private ReadOnly mpicPage As New System.Windows.Forms.PictureBox

        Public Sub New()
            Me.SuspendLayout()
            mpnlBar.Dock = System.Windows.Forms.DockStyle.Top
            mpnlBar.Height = 30
            Dim intX As Integer = 4
            For Each wItem In New Object() {New Object() {mbtnFirst, "<<"}, New Object() {mbtnPrev, "<"},
                                            New Object() {mbtnNext, ">"}, New Object() {mbtnLast, ">>"},
                                            New Object() {mbtnZoomOut, "-"}, New Object() {mbtnZoomIn, "+"}}
                Dim wButton As System.Windows.Forms.Button = CType(wItem(0), System.Windows.Forms.Button)
                wButton.Text = CStr(wItem(1))
                wButton.SetBounds(intX, 3, 36, 24)
                wButton.TabStop = False
                mpnlBar.Controls.Add(wButton)
                intX += 38
                If wButton Is mbtnLast Then
                    mlblPage.SetBounds(intX, 7, 90, 18)
                    mlblPage.TextAlign = ContentAlignment.MiddleCenter
                    mpnlBar.Controls.Add(mlblPage)
                    intX += 96
                End If
            Next
            mpnlPage.Dock = System.Windows.Forms.DockStyle.Fill
            mpnlPage.AutoScroll = True
            mpnlPage.BackColor = Color.DimGray
            mpicPage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            mpicPage.Location = New Point(8, 8)
            mpnlPage.Controls.Add(mpicPage)
            Me.Controls.Add(mpnlPage)
            Me.Controls.Add(mpnlBar)
            AddHandler mbtnFirst.Click, Sub() ShowPage(0)
            AddHandler mbtnPrev.Click, Sub() ShowPage(mintPageIndex - 1)
            AddHandler mbtnNext.Click, Sub() ShowPage(mintPageIndex + 1)
            AddHandler mbtnLast.Click, Sub() ShowPage(PageCount - 1)
            AddHandler mbtnZoomOut.Click, Sub() Zoom = msngZoom / 1.25!
            AddHandler mbtnZoomIn.Click, Sub() Zoom = msngZoom * 1.25!
            Me.ResumeLayout(False)
            UpdatePageLabel()
        End Sub

        ''' <summary>The report pages shown; setting it shows the first page.</summary>
        Public Property Document() As Document
            Get
                Return mDocument
            End Get
            Set(ByVal value As Document)
                mDocument = value
                mintPageIndex = 0
                ShowPage(0)
            End Set
        End Property

        Public ReadOnly Property PageCount() As Integer
            Get
                If mDocument Is Nothing Then Return 0
                Return mDocument.Pages.Count
            End Get
        End Property

        ''' <summary>1 shows the page at 96 dots per inch.</summary>
        Public Property Zoom() As Single
            Get
                Return msngZoom
            End Get
            Set(ByVal value As Single)
                msngZoom = Math.Max(0.25!, Math.Min(4.0!, value))
                ShowPage(mintPageIndex)
            End Set
        End Property

        ''' <summary>Shows page intIndex (from 0; kept within the pages there are).</summary>
        Public Sub ShowPage(ByVal intIndex As Integer)
            If PageCount = 0 Then
                mintPageIndex = 0
                SetPicture(Nothing)
            Else
                mintPageIndex = Math.Max(0, Math.Min(PageCount - 1, intIndex))
                SetPicture(mDocument.Pages(mintPageIndex).ToBitmap(96.0! * msngZoom))
            End If
            UpdatePageLabel()
        End Sub

        Private Sub SetPicture(ByVal objImage As Image)
            Dim wOld As Image = mpicPage.Image
            mpicPage.Image = objImage
            If wOld IsNot Nothing Then wOld.Dispose()
            mpnlPage.AutoScrollPosition = New Point(0, 0)
        End Sub

        Private Sub UpdatePageLabel()
            If PageCount = 0 Then
                mlblPage.Text = "0 / 0"
            Else
                mlblPage.Text = (mintPageIndex + 1).ToString() & " / " & PageCount.ToString()
            End If
            mbtnFirst.Enabled = mintPageIndex > 0
            mbtnPrev.Enabled = mintPageIndex > 0
            mbtnNext.Enabled = mintPageIndex < PageCount - 1
            mbtnLast.Enabled = mintPageIndex < PageCount - 1
        End Sub

        ''' <summary>Page Up / Page Down / Home / End page through the report.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
            Select Case keyData
                Case System.Windows.Forms.Keys.PageDown
                    ShowPage(mintPageIndex + 1)
                    Return True
                Case System.Windows.Forms.Keys.PageUp
                    ShowPage(mintPageIndex - 1)
                    Return True
                Case System.Windows.Forms.Keys.Home
                    ShowPage(0)
                    Return True
                Case System.Windows.Forms.Keys.End
                    ShowPage(PageCount - 1)
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then SetPicture(Nothing)
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
