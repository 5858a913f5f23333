''' <summary>F8 ＣＳＶ: the choice of the file and the lines written.</summary>
Public Class CsvTests
    Private ReadOnly mstrDir As String

    ''' <summary>The default layout, the masters of a small test database and two slip lines in gdtbMain.</summary>
    Public Sub New()
        ResetDatabase("INSERT INTO TENPO VALUES (1, 1, '本店');" &
                      "INSERT INTO SIIRE VALUES (1, 100, '東京アパレル', 0, 0), (1, 200, '大阪繊維', 1, 0);" &
                      "INSERT INTO BUMON VALUES (1, 10, '紳士服'); INSERT INTO MAKER VALUES (1, 1000, 'ブルーライン');" &
                      "INSERT INTO SNAME VALUES (1, 6, 1, 'S', 0), (1, 6, 2, 'M', 0);")
        NewGlobals()
        ' A new, empty application folder holds no layout file, so the read below writes and uses
        ' the default layout.
        mstrDir = NewAppFolder()
        gintIni会社 = 1
        Dim cnn As New Npgsql.NpgsqlConnection(ConnectionString)
        cnn.Open()
        ' All the master objects share one open connection, so the store, supplier, department,
        ' maker and size names in the expected lines come from the rows seeded above.
        gobjCommDB.mcnnMate = cnn : gobjTenpo.mcnnMate = cnn : gobjBumon.mcnnMate = cnn
        gobjSIIRE.mcnnMate = cnn : gobjMAKER.mcnnMate = cnn : gobjSNAME.mcnnMate = cnn
        Dim frm As New OrderMonitorForm
        CallPrivate(frm, "subXml_画面定義_Read")
        CallPrivate(frm, "subMainDataTable_Set")
        CallPrivate(frm, "SUBMaster_NM_Table")
        ' This is the layout title that the first CSV line is expected to carry.
        gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd
        gintIniCSV_WRITE_Last = 1
        gdtbMain.Rows.Add(New Object() {1, 20261216, 1, 200, 10001, 1, 20261223, 1000, 42})
        With gdtbMain.Rows(0)
            ' These values feed the first expected line: KOSU 5 is 2 + 3 pieces of sizes 1 (S) and
            ' 2 (M), and the written amounts 7500 = 5 × 1500 and 14900 = 5 × 2980 are quantity
            ' times DKIN and UKIN.
            .Item("HAHOU") = 1 : .Item("HINBAN") = "BL-1" : .Item("BUMON") = 10 : .Item("COLOR") = "白"
            .Item("SIZE01") = 1 : .Item("KOSU01") = 2 : .Item("SIZE02") = 2 : .Item("KOSU02") = 3
            .Item("KOSU") = 5 : .Item("DKIN") = 1500 : .Item("UKIN") = 2980 : .Item("KISETU") = 1
        End With
        gdtbMain.Rows.Add(New Object() {1, 20261216, 2, 100, 10002, 1, 20261223, 1000, 1})
        ' Only the method is set on the second line, so only the start of its CSV line is checked.
        gdtbMain.Rows(1).Item("HAHOU") = 2
    End Sub

    Private Function WriteCsv(ByVal answer As Func(Of SaveFileDialog, DialogResult)) As List(Of String)
        ' The save dialog is replaced by answer, which fills in the file name and gives the result
        ' the user would have chosen.
        gobjCommDB.mfncCSV_Write_Dialog = answer
        Return CaptureMessages(Sub() CallPrivate(New OrderMonitorForm, "subＣＳＶ書出処理"))
    End Function

    <Fact>
    Public Sub CsvHoldsTitleHeaderAndOneLinePerSlipLine()
        Dim strFile As String = System.IO.Path.Combine(mstrDir, "out.csv")
        WriteCsv(Function(dlg)
                     dlg.FileName = strFile
                     Return DialogResult.OK
                 End Function)

        Dim strLines() As String = System.IO.File.ReadAllLines(strFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal("発注モニター(YA0210)", strLines(0))
        Assert.StartsWith("店舗 :,店舗名称,発注日付,納品日付,区分,伝票番号,発注先,発注先名称,ブランド,ブランド名称,発注方法,特売,担当者番号,税区分,品番,部門,部門名称,カラー,委託,明細1ｻｲｽﾞ,明細1数量,明細2ｻｲｽﾞ,", strLines(1))
        ' The third value of a row gives the kind (1 仕入, 2 返品), and HAHOU gives the method (1 ＪＣＡ,
        ' 2 ＦＡＸ). Supplier 200 has 1 as its fourth value and gets 総額仕入, while supplier 100 has 0
        ' and gets 外税仕入. Empty size slots are written as an empty name and 0.
        Assert.Equal("1,本店,20261216,20261223,仕入,10001,200,大阪繊維,1000,ブルーライン,ＪＣＡ,,42,総額仕入,BL-1,10,紳士服,白,,S,2,M,3,,0,,0,,0,,0,,0,,0,,0,,0,5,1500,7500,2980,14900,1,", strLines(2))
        Assert.StartsWith("1,本店,20261216,20261223,返品,10002,100,東京アパレル,1000,ブルーライン,ＦＡＸ,,1,外税仕入,", strLines(3))
        ' The file holds only the title, the header and the two slip lines, with no total line.
        Assert.Equal(4, strLines.Length)
        ' After a good write, the folder of the chosen file is kept as the last CSV folder.
        Assert.Equal(mstrDir, gstrIniCSV_WRITE_PATHLast)
    End Sub

    <Fact>
    Public Sub CancelOrAFileThatCantBeWrittenWritesNothing()
        Dim strFile As String = System.IO.Path.Combine(mstrDir, "out.csv")
        ' A known value here shows, at the end, that a failed write leaves the remembered folder
        ' alone.
        gstrIniCSV_WRITE_PATHLast = "/tmp"
        Assert.Empty(WriteCsv(Function(dlg) DialogResult.Cancel))
        ' Cancelling opens no message box; the notice goes only to the function-key panel's
        ' message line.
        Assert.Equal("ファイルの書出しを中止しました。", gFrmプリント範囲.CntFP.mcntFPstrMsg)
        Assert.False(System.IO.File.Exists(strFile))

        Dim lstMsg As List(Of String) = WriteCsv(Function(dlg)
                                                    ' The folder "none" does not exist, so the write
                                                    ' fails and gives one message.
                                                    dlg.FileName = System.IO.Path.Combine(mstrDir, "none", "out.csv")
                                                    Return DialogResult.OK
                                                End Function)
        Assert.Equal({"ファイルの書出しに失敗しました。"}, lstMsg.ToArray())
        Assert.Equal("/tmp", gstrIniCSV_WRITE_PATHLast)
    End Sub
End Class
