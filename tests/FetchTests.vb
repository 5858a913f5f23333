''' <summary>
''' The order fetch (gFrmモニター明細) through Fncデータ取得実行, the way F5 to F8 run it, on order lines
''' that each test makes: slip line = DENP, one row per size with MPOS = GYO = m, SIZENO 100 + m.
''' </summary>
Public Class FetchTests
    Implements IDisposable

    Private ReadOnly frm As New OrderMonitorForm
    Private cnn As Npgsql.NpgsqlConnection

    ' KAISYA, TENPO, S_DATE, KUBN, DENP, m, SIIRE, MAKER, TANTO, HAHOU, TAXKUBN
    Private Const LINES As String =
        "(1, 1, 20261201, 1, 1, 1, 100, 1000, 1, 0, 0), (1, 1, 20261201, 1, 1, 2, 100, 1000, 1, 0, 0)," &
        "(1, 2, 20261202, 2, 2, 1, 200, 2000, 42, 1, 1), (1, 1, 20261203, 1, 3, 1, 100, 1000, 1, 2, 0)," &
        "(1, 1, 20261201, 1, 4, 1, 300, 3000, 1, 0, 0), (2, 1, 20261201, 1, 5, 1, 100, 1000, 1, 0, 0)," &
        "(1, 1, 20261130, 1, 6, 1, 100, 1000, 1, 0, 0), (1, 1, 20261201, 1, 7, 1, 100, 1000, 1, 9, 0)"

    ''' <summary>A fresh database with LINES (and strSQL after them), the default layout and open boxes.</summary>
    Private Sub Prepare(Optional ByVal strSQL As String = "")
        ' Each LINES tuple becomes one HACHU_M row, with NDATE = S_DATE + 7, GYO = MPOS = m,
        ' SIZENO = 100 + m, KOSU = m + 1 and HINBAN 'H' plus the slip. For example, slip 1 has m 1
        ' and 2, so it gives two rows of sizes 101 and 102 with 2 and 3 pieces. strSQL runs after
        ' the inserts.
        ResetDatabase("INSERT INTO SNAME (KAISYA, MAIN, SUB, NM, VALUE1) VALUES (1, 701, 1, 'S', 1), (1, 701, 2, 'M', 2), (1, 701, 3, 'L', 3);" &
            "INSERT INTO HACHU_M (KAISYA, TENPO, S_DATE, NDATE, KUBN, DENP, MGYO, GYO, SIIRE, MAKER, BUMON, TANTO, HAHOU, TAXKUBN," &
            " HINBAN, SIZEPAT, MPOS, SIZENO, KOSU, DKIN, UKIN, DKINS, UKINS) SELECT k, t, d, d + 7, ku, dp, 1, m, si, mk, 10, ta, h, tx," &
            " 'H' || dp, 701, m, 100 + m, m + 1, 1100, 2200, 1000, 2000 FROM (VALUES " & LINES & ") v (k, t, d, ku, dp, m, si, mk, ta, h, tx);" & strSQL)
        ' Prepare can run many times in one test, so the previous connection is closed before a
        ' new one is opened.
        Dispose()
        cnn = New Npgsql.NpgsqlConnection(ConnectionString)
        cnn.Open()
        gobjCommDB.mcnnMate = cnn
        gobjSNAME.mcnnMate = cnn
        gFrmモニター明細.gcnnMate = cnn
        gintIni会社 = 1
        gintIni処理店舗 = 99999
        NewAppFolder()
        CallPrivate(frm, "subXml_画面定義_Read")
        ' subMainDataTable_Set adds its columns, so it needs a fresh table each time.
        gdtbMain = New DataTable
        CallPrivate(frm, "subMainDataTable_Set")
        With gFrmプリント範囲
            .txt日付From.Text = "2026/12/01" : .txt日付To.Text = "2026/12/31"
            .txt店舗From.Text = "0" : .txt店舗To.Text = "99999"
            .txt仕入先From.Text = "0" : .txt仕入先To.Text = "999999"
            .txtメーカーFrom.Text = "0" : .txtメーカーTo.Text = "2999"
            .txt担当者From.Text = "0" : .txt担当者To.Text = "9999999999999"
            .txtレポートFrom.Text = "0" : .txtレポートTo.Text = "99"
            .txt委託From.Text = "0" : .txt委託To.Text = "99999999"
            .txt年月日From.Text = "0" : .txt年月日To.Text = "99999999"
            .chk1_1.Checked = True : .chk1_2.Checked = True : .chk1_3.Checked = True
        End With
    End Sub

    ''' <summary>Runs the fetch; the slip numbers in gdtbMain, in order, and the messages shown.</summary>
    Private Function Fetch(Optional ByRef lstMsg As List(Of String) = Nothing) As String
        Dim blnOK As Boolean
        lstMsg = CaptureMessages(Sub() blnOK = CBool(CallPrivate(frm, "Fncデータ取得実行")))
        ' A fetch reports success exactly when it left rows in gdtbMain.
        Assert.Equal(gdtbMain.Rows.Count > 0, blnOK)
        Return String.Join(",", gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DENP"))))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If cnn IsNot Nothing Then cnn.Dispose()
    End Sub

    <Fact>
    Public Sub F5FoldsTheSlipLinesOfTheConditions()
        Prepare()
        ' The defaults drop slip 4 (maker 3000 > 2999), slip 5 (company 2), slip 6 (20261130,
        ' before the range) and slip 7 (method 9, not among the three ticked). The kept slips come
        ' out by store and then date: 1 and 3 in store 1, then 2 in store 2.
        Assert.Equal("1,3,2", Fetch())
        Dim row As DataRow = gdtbMain.Rows(0)
        ' The two size rows of slip 1 fold into one line: 2 + 3 = 5 pieces.
        Assert.Equal(5D, row("KOSU"))
        Assert.Equal(New Object() {101, 102, 3, 0}, New Object() {row("SIZE01"), row("SIZE02"), row("SIZE03"), row("SIZE04")})
        Assert.Equal(New Object() {2D, 3D, 1100D, 2200D}, New Object() {row("KOSU01"), row("KOSU02"), row("DKIN"), row("UKIN")})
        ' TAXKUBN 1 takes the prices DKINS and UKINS.
        Assert.Equal(New Object() {1000D, 2000D}, New Object() {gdtbMain.Rows(2)("DKIN"), gdtbMain.Rows(2)("UKIN")})
        Assert.False(gFrmモニター明細.gdtbOutTableM.Columns.Contains("KAISYA"))
    End Sub

    <Fact>
    Public Sub EachConditionKeepsOnlyItsOrderLines()
        Prepare()
        ' Unticking the third method drops slip 3, the only kept slip with HAHOU 2.
        gFrmプリント範囲.chk1_3.Checked = False
        Assert.Equal("1,2", Fetch())
        ' Each entry maps a box name to "From,To|expected slips". For 年月日, NDATE = S_DATE + 7 puts
        ' slips 2 and 3 on 20261209 and 20261210, and slip 3 (store 1) comes before slip 2 (store
        ' 2).
        Dim cases As New Dictionary(Of String, String) From {
            {"txt店舗", "2,2|2"}, {"txt仕入先", "100,100|1,3"}, {"txtメーカー", "2000,2999|2"},
            {"txt担当者", "42,42|2"}, {"txtレポート", "2,2|2"}, {"txt委託", "3,3|3"},
            {"txt年月日", "20261209,20261210|3,2"}, {"txt日付", "2026/12/02,2026/12/02|2"}}
        For Each kvp In cases
            ' Preparing again for each case resets every box, so only the one condition under test
            ' narrows the fetch.
            Prepare()
            Dim strBox() As String = kvp.Value.Split("|"c)(0).Split(","c)
            CallByName(gFrmプリント範囲, kvp.Key & "From", CallType.Get).Text = strBox(0)
            CallByName(gFrmプリント範囲, kvp.Key & "To", CallType.Get).Text = strBox(1)
            Assert.Equal(kvp.Value.Split("|"c)(1), Fetch())
        Next
        ' Flag 10 takes the stores ticked in the free selection; none ticked keeps nothing.
        For Each blnTick As Boolean In {True, False}
            Prepare()
            ' Item 1 is the store item, and flag 10 swaps its range for the free selection.
            gudt項目Data(1).mintFlag = 10
            ' Store 1 stays unticked, since blnSEL defaults to False; store 2 is ticked only in
            ' the first pass.
            gFrmプリント範囲.gFrm店舗選択.mudtSEL = {New Frmプリント範囲.Frmコード選択.udtSEL With {.intCd = 1},
                New Frmプリント範囲.Frmコード選択.udtSEL With {.intCd = 2, .blnSEL = blnTick}}
            Assert.Equal(If(blnTick, "2", ""), Fetch())
        Next
    End Sub

    <Fact>
    Public Sub NothingFoundGivesMessage15()
        Prepare()
        ' No LINES row falls in January 2027.
        gFrmプリント範囲.txt日付From.Text = "2027/01/01"
        gFrmプリント範囲.txt日付To.Text = "2027/01/31"
        Dim lstMsg As List(Of String) = Nothing
        Assert.Equal("", Fetch(lstMsg))
        Assert.Equal({"該当するデータがありません。"}, lstMsg)
    End Sub

    <Fact>
    Public Sub StopOrADatabaseErrorOutputsNothing()
        Prepare()
        Dim lstMsg As List(Of String) = Nothing
        ' The handler clicks the progress window's only button as soon as the window shows, which
        ' stops the fetch.
        Dim hdl As EventHandler = Sub() gFrmモニター明細.Controls.OfType(Of Button)().Single().PerformClick()
        AddHandler gFrmモニター明細.Shown, hdl
        Try
            Assert.Equal("", Fetch(lstMsg))
        Finally
            RemoveHandler gFrmモニター明細.Shown, hdl
        End Try
        ' Stopping gives no message at all.
        Assert.Empty(lstMsg)
        ' The next fetch after 中止 runs as usual.
        Assert.Equal("1,3,2", Fetch())
        ' With the table gone, the fetch fails and shows one message. PostgreSQL reports the
        ' unquoted table name in lower case.
        Prepare("DROP TABLE HACHU_M;")
        Assert.Equal("", Fetch(lstMsg))
        Assert.Contains("hachu_m", Assert.Single(lstMsg))
    End Sub
End Class
