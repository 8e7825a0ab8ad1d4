''' <summary>
''' The report output form. It builds RptSK3003_Out from gdtbMain when it opens and, by
''' gintPrintType, 1 shows the pages in its viewer (the user closes the form), 2 prints them on
''' gstrPrinterNm (the system default printer when empty) and closes, 3 writes them as a PDF to
''' gobjCommDB.mstrCSV_Write_File_Name and closes.
''' </summary>
Public Class mFrmRptPrint

#Region "定数"
    Const C_プレビュー As Integer = 1
    Const C_即印刷 As Integer = 2
    Const C_ＰＤＦ As Integer = 3

    'その他のエラー'
    Const C_MSG_ERR As Integer = 20
#End Region

#Region "変数"
    ''' <summary>The report run by this form (Nothing until the form is shown).</summary>
    Private mRpt As RptSK3003_Out
    ''' <summary>The error that stopped the output, if any (the form then closes without output).</summary>
    Private mexError As Exception
#End Region

    ''' <summary>The report that was run (for the caller, after ShowDialog).</summary>
    Public ReadOnly Property mRptReport() As RptSK3003_Out
        Get
            Return mRpt
        End Get
    End Property

    ''' <summary>The error that stopped the output, or Nothing when it went through.</summary>
    Public ReadOnly Property mexLastError() As Exception
        Get
            Return mexError
        End Get
    End Property

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If gHeaderTitle IsNot Nothing AndAlso gHeaderTitle <> "" Then
            Me.Text = gHeaderTitle
        End If

        ' Printing and PDF only show the form while they run.
        If gintPrintType <> C_プレビュー Then
            Me.Text = Me.Text & "　出力中"
            Me.Viewer1.Visible = False
            Me.ClientSize = New System.Drawing.Size(320, 40)
        Else
            ' The preview takes the whole working area of the screen.
            Me.StartPosition = FormStartPosition.Manual
            Me.Bounds = Screen.PrimaryScreen.WorkingArea
        End If

    End Sub

    ''' <summary>
    ''' The report is built here, after the form is on screen, from the data the caller left in
    ''' gdtbMain, gdtbTenpoTotal and gdtbSname.
    ''' </summary>
    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim blnClose As Boolean = (gintPrintType <> C_プレビュー)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try
            mexError = Nothing
            mRpt = New RptSK3003_Out
            mRpt.Run()

            Select Case gintPrintType
                Case C_プレビュー
                    Me.Viewer1.Document = mRpt.Document
                    Me.Viewer1.Focus()

                Case C_即印刷
                    mRpt.Document.Print(gstrPrinterNm)

                Case C_ＰＤＦ
                    Dim wPdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
                    wPdf.Export(mRpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
                    wPdf = Nothing

                Case Else
                    blnClose = True
            End Select

        Catch ex As Exception
            mexError = ex
            blnClose = True
            subエラー表示(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        If blnClose Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows message 20 (other error) in the range dialog's footer, and the details on standard
    ''' error, without a message box so that an unattended run does not stop.
    ''' </summary>
    Private Sub subエラー表示(ByVal ex As Exception)

        Console.Error.WriteLine("mFrmRptPrint: " & ex.ToString())

        Try
            If gcntFP IsNot Nothing Then
                gcntFP.mcntFPstrMsg = ex.Message
                If gobjCommDB IsNot Nothing AndAlso gobjCommDB.FncGET_MSG(C_MSG_ERR, C_MSG_ERR) Then
                    gcntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                End If
                gcntFP.cntsubFP_Disp(5)
            End If
        Catch
            ' The footer is only a courtesy; the error is on standard error already.
        End Try

    End Sub

    ''' <summary>Esc closes the preview.</summary>
    Private Sub mFrmRptPrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub mFrmRptPrint_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Viewer1.Document = Nothing

    End Sub

End Class
