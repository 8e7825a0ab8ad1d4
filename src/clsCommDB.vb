Namespace clsCommDB

    ''' <summary>
    ''' The common services of the programs: the common settings file, the database connection and
    ''' clock, the message table and the CSV file dialog and writer.
    ''' </summary>
    Public Class mclsCommDB

        ''' <summary>The common settings, one String element each, as kept in the settings file.</summary>
        Public Structure XmlData
            Dim Xml会社 As String
            Dim Xml店舗 As String
            Dim Xml名称 As String
            Dim Xml端末 As String
            Dim Xml端末名称 As String
            Dim Xml担当者 As String
            Dim Xml複数起動 As String
            Dim Xmlオラクル As String
            Dim XmlCSV_READ_PATH As String
            Dim XmlCSV_READ_PATHLast As String
            Dim XmlCSV_READ_Last As String
            Dim XmlCSV_WRITE_PATH As String
            Dim XmlCSV_WRITE_PATHLast As String
            Dim XmlCSV_WRITE_Last As String
            Dim XmlEXCEL_PATH As String
            Dim XmlPDF_PATH As String
            Dim XmlLOG_PATH As String
            Dim XmlLOG As String
            Dim Xml端末Level As String
            Dim Xml担当Level As String
            Dim XmlメンテMode As String
            Dim Xml実行チェック As String
            Dim XmlSuperPassWord As String
            Dim XmlPrintNo As String
            Dim Xml検索 As String
            Dim Xml処理店舗 As String
            Dim Xmlプリンター As String
            Dim Xml週開始曜日 As String
            Dim Xml下代表示 As String
        End Structure

        ''' <summary>The common settings file, appended to mstrPATH.</summary>
        Const C_初期設定_File As String = "\INI\SK_COMMON.xml"

        Public mstrPATH As String
        Public Xml初期設定 As XmlData
        Public mcnnMate As System.Data.OracleClient.OracleConnection

        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mintPrintSEQ_999 As Integer

        Public mstrMsg_1 As String
        Public mstrMsg_2 As String

        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        Dim Shift_JIS As Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

        ''' <summary>Reads the common settings file; False when it cannot be read.</summary>
        Public Function pfc共通開始(ByVal objForm As Object) As Boolean
            Try
                Using objFile As New System.IO.StreamReader(mstrPATH & C_初期設定_File, Shift_JIS)
                    Xml初期設定 = CType(serializer.Deserialize(objFile), XmlData)
                End Using
                mintPrintSEQ_999 = CInt(Val(Xml初期設定.XmlPrintNo))
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the common settings back, so the operator and last folders persist.</summary>
        Public Sub psb共通終了()
            Using objFile As New System.IO.StreamWriter(mstrPATH & C_初期設定_File, False, Shift_JIS)
                serializer.Serialize(objFile, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Opens mcnnMate with the connection string of the settings; False when it fails.</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New System.Data.OracleClient.OracleConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Takes the date (yyyymmdd) and time (hhmmss) from the database clock.</summary>
        Public Sub pfcGetSysdate()
            Dim wcmd As New System.Data.OracleClient.OracleCommand("SELECT LOCALTIMESTAMP", mcnnMate)
            Dim wdteNow As Date = CDate(wcmd.ExecuteScalar())
            mintSYSDATE = CInt(Format(wdteNow, "yyyyMMdd"))
            mintSYSDATE_Time = CInt(Format(wdteNow, "HHmmss"))
        End Sub

        ''' <summary>Reads messages intNo1 and intNo2 into mstrMsg_1 and mstrMsg_2; False when one is missing.</summary>
        Public Function FncGET_MSG(ByVal intNo1 As Integer, ByVal intNo2 As Integer) As Boolean
            Dim wobjMsg1 As Object = fncMSG_Get(intNo1)
            Dim wobjMsg2 As Object = If(intNo2 = intNo1, wobjMsg1, fncMSG_Get(intNo2))
            If wobjMsg1 Is Nothing Or wobjMsg2 Is Nothing Then
                Return False
            End If
            mstrMsg_1 = CStr(wobjMsg1)
            mstrMsg_2 = CStr(wobjMsg2)
            Return True
        End Function

        Private Function fncMSG_Get(ByVal intNo As Integer) As Object
            Dim wcmd As New System.Data.OracleClient.OracleCommand("SELECT MSG1 FROM MSG WHERE NO = :NO", mcnnMate)
            wcmd.Parameters.AddWithValue(":NO", intNo)
            Return wcmd.ExecuteScalar()
        End Function

        ''' <summary>
        ''' Asks for the output file. mintCSV_Write_Status is 0 when a name was chosen, 1 when the
        ''' dialog was cancelled or no name given, 2 when the extension is not mstrCSV_Write_Filter_Chk
        ''' and 9 on any other error.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            mstrCSV_Write_File_Name = ""
            Try
                Using wdlg As New SaveFileDialog
                    wdlg.Title = mstrCSV_Write_Title
                    wdlg.InitialDirectory = mstrCSV_Write_Path
                    wdlg.FileName = mstrCSV_Write_Name
                    wdlg.Filter = mstrCSV_Write_Filter
                    wdlg.AddExtension = False
                    wdlg.OverwritePrompt = False

                    If wdlg.ShowDialog() <> DialogResult.OK Or wdlg.FileName = "" Then
                        mintCSV_Write_Status = 1
                    ElseIf UCase(System.IO.Path.GetExtension(wdlg.FileName)) <> UCase(mstrCSV_Write_Filter_Chk) Then
                        mintCSV_Write_Status = 2
                    Else
                        mstrCSV_Write_File_Name = wdlg.FileName
                        mstrCSV_Write_Path = System.IO.Path.GetDirectoryName(wdlg.FileName)
                        mintCSV_Write_Status = 0
                    End If
                End Using
            Catch ex As Exception
                mintCSV_Write_Status = 9
            End Try
        End Sub

        ''' <summary>Writes strText as one Shift_JIS line of the chosen file; False when it fails.</summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            Try
                Using objFile As New System.IO.StreamWriter(mstrCSV_Write_File_Name, blnAppend, Shift_JIS)
                    objFile.WriteLine(strText)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
