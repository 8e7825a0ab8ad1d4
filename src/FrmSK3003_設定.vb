''' <summary>
''' The per-report settings (Shift+F5): the printer. OK stores the chosen printer in Xmlプリンター of
''' the screen definition file, in gstrPrinterNm and in header slot 11; cancel changes nothing.
''' </summary>
Public Class FrmSK3003_設定

    ''' <summary>The screen definition file is read and written in Shift_JIS, as mFrmSK3003 does.</summary>
    Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>Lists the installed printers with the current one selected.</summary>
    Private Sub FrmSK3003_設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim wstrNow As String = If(gstrPrinterNm, "").Trim()

        lstPrinter.Items.Clear()
        Try
            For Each wstrNm As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                lstPrinter.Items.Add(wstrNm)
            Next
            ' No printer chosen yet means the system default printer.
            If wstrNow = "" Then
                wstrNow = New System.Drawing.Printing.PrinterSettings().PrinterName
            End If
        Catch ex As Exception
        End Try

        lstPrinter.SelectedIndex = lstPrinter.Items.IndexOf(wstrNow)

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If lstPrinter.SelectedIndex < 0 Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        Dim wstrNm As String = CStr(lstPrinter.SelectedItem)

        If fncXmlプリンター_Write(wstrNm) = False Then
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Exit Sub
        End If

        gstrPrinterNm = wstrNm
        gFrmプリント範囲.CntHP.mcntHP_NAME(11) = wstrNm
        gFrmプリント範囲.CntHP.mcntHP_Disp()

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reads the screen definition file with the serializer of mFrmSK3003.XmlData, changes only
    ''' Xmlプリンター and writes it back the same way. False when the file cannot be read or written.
    ''' </summary>
    Private Function fncXmlプリンター_Write(ByVal strPrinter As String) As Boolean

        Dim wstrFile As String = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        Dim wserializer As New System.Xml.Serialization.XmlSerializer(GetType(mFrmSK3003.XmlData))
        Dim wXml As mFrmSK3003.XmlData

        Try
            Using wobjRead As New System.IO.StreamReader(wstrFile, Shift_JIS)
                wXml = CType(wserializer.Deserialize(wobjRead), mFrmSK3003.XmlData)
            End Using

            wXml.Xmlプリンター = strPrinter

            Using wobjWrite As New System.IO.StreamWriter(wstrFile, False, Shift_JIS)
                wserializer.Serialize(wobjWrite, wXml)
            End Using
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Class
