''' <summary>
''' Common class: the terminal settings file (INI\YA0210_初期設定.xml), the database connection,
''' the message texts, the system date and the choice and writing of an output file.
''' </summary>
Public Class clsCommDB

    ''' <summary>The terminal settings, saved with XmlSerializer. Every value is held as text.</summary>
    Public Structure XmlData初期設定
        Public Xml会社 As String
        Public Xml店舗 As String
        Public Xml名称 As String
        Public Xml端末 As String
        Public Xml端末名称 As String
        Public Xml担当者 As String
        Public Xml複数起動 As String
        Public Xmlオラクル As String
        Public XmlCSV_READ_PATH As String
        Public XmlCSV_READ_PATHLast As String
        Public XmlCSV_READ_Last As String
        Public XmlCSV_WRITE_PATH As String
        Public XmlCSV_WRITE_PATHLast As String
        Public XmlCSV_WRITE_Last As String
        Public XmlEXCEL_PATH As String
        Public XmlPDF_PATH As String
        Public XmlLOG_PATH As String
        Public XmlLOG As String
        Public Xml端末Level As String
        Public Xml担当Level As String
        Public XmlメンテMode As String
        Public Xml実行チェック As String
        Public XmlSuperPassWord As String
        Public XmlPrintNo As String
        Public Xml検索 As String
        Public Xml処理店舗 As String
        Public Xmlプリンター As String
        Public Xml週開始曜日 As String
        Public Xml下代表示 As String
        Public XmlTotalPage As String
    End Structure

    Public Xml初期設定 As XmlData初期設定
    Public mstrPATH As String = ""
    Public mcnnMate As Npgsql.NpgsqlConnection
    Public mintSYSDATE As Integer
    Public mintSYSDATE_Time As Integer
    Public mstrMsg_1 As String = ""
    Public mintPrintSEQ_999 As Integer

    Private Const mstr初期設定_File As String = "\INI\YA0210_初期設定.xml"
    Private ReadOnly serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData初期設定))

    ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
    Public Function pfc共通開始(ByVal objForm As Object) As Boolean
        Try
            Using srd As New System.IO.StreamReader(mstrPATH & mstr初期設定_File)
                Xml初期設定 = CType(serializer.Deserialize(srd), XmlData初期設定)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Opens mcnnMate with the connection string of the settings file; False when it can't.</summary>
    Public Function pfcDBOpen() As Boolean
        Try
            mcnnMate = New Npgsql.NpgsqlConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Sets mintSYSDATE (yyyyMMdd) and mintSYSDATE_Time (HHmmss) from the database server.</summary>
    Public Sub pfcGetSysdate()
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT to_char(now(), 'YYYYMMDD'), to_char(now(), 'HH24MISS')", mcnnMate)
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            rdr.Read()
            mintSYSDATE = CInt(rdr.GetString(0))
            mintSYSDATE_Time = CInt(rdr.GetString(1))
        End Using
    End Sub

    ''' <summary>The first message text numbered intFrom to intTo into mstrMsg_1; False when none.</summary>
    Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
        Try
            Dim cmd As New Npgsql.NpgsqlCommand("SELECT MSG1 FROM MESSAGE WHERE MSGNO BETWEEN @FROM AND @TO ORDER BY MSGNO LIMIT 1", mcnnMate)
            cmd.Parameters.AddWithValue("FROM", intFrom)
            cmd.Parameters.AddWithValue("TO", intTo)
            Dim objMsg As Object = cmd.ExecuteScalar()
            If objMsg Is Nothing Then
                Return False
            End If
            mstrMsg_1 = CStr(objMsg)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Writes Xml初期設定 back to the settings file.</summary>
    Public Sub psb共通終了()
        Using stw As New System.IO.StreamWriter(mstrPATH & mstr初期設定_File, False)
            serializer.Serialize(stw, Xml初期設定)
        End Using
    End Sub

#Region "出力ファイル"
    Public mstrCSV_Write_Title As String = ""
    Public mstrCSV_Write_Path As String = ""
    Public mstrCSV_Write_Name As String = ""
    Public mstrCSV_Write_Filter As String = ""
    Public mstrCSV_Write_Filter_Chk As String = ""
    Public mstrCSV_Write_File_Name As String = ""
    Public mintCSV_Write_Status As Integer

    ''' <summary>Shows the save dialog and returns its answer; a test may answer in its place.</summary>
    Public mfncCSV_Write_Dialog As Func(Of SaveFileDialog, DialogResult) = Function(dlg) dlg.ShowDialog()

    ''' <summary>
    ''' Asks for the output file. mintCSV_Write_Status: 0 a name was chosen (mstrCSV_Write_File_Name,
    ''' and its folder in mstrCSV_Write_Path), 1 cancelled, 2 the name does not end in
    ''' mstrCSV_Write_Filter_Chk, 9 an error.
    ''' </summary>
    Public Sub pfcCSV_Write_Main()
        Try
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If mfncCSV_Write_Dialog(dlg) <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf Not dlg.FileName.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                    mintCSV_Write_Status = 2
                Else
                    mstrCSV_Write_File_Name = dlg.FileName
                    mstrCSV_Write_Path = System.IO.Path.GetDirectoryName(dlg.FileName)
                    mintCSV_Write_Status = 0
                End If
            End Using
        Catch ex As Exception
            mintCSV_Write_Status = 9
        End Try
    End Sub

    ''' <summary>Writes strData as one Shift_JIS line to mstrCSV_Write_File_Name; False on an I/O error.</summary>
    Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
        Try
            Using stw As New System.IO.StreamWriter(mstrCSV_Write_File_Name, blnAppend, System.Text.Encoding.GetEncoding("Shift_JIS"))
                stw.WriteLine(strData)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
End Class
