''' <summary>The report: RptYA0210_Out on the stand-in engine, and mFrmRptPrint for F5, F6 and F7.</summary>
Public Class ReportTests
    Private ReadOnly mfrm As New OrderMonitorForm

    ''' <summary>Masters and layout as OrderMonitorForm's Load and Shown leave them; gdtbMain empty.</summary>
    Public Sub New()
        ' The size codes 1 and 2 that AddLine sets print as S and M through these SNAME rows, as
        ' the expected rows show; store names 本店 and 駅前店 and supplier 東京アパレル come from the same
        ' inserts.
        ResetDatabase("INSERT INTO TENPO VALUES (1, 1, '本店'), (1, 2, '駅前店');" &
                      "INSERT INTO SIIRE VALUES (1, 100, '東京アパレル', 1, 0);" &
                      "INSERT INTO MAKER VALUES (1, 1000, 'ブルーライン');" &
                      "INSERT INTO BUMON VALUES (1, 10, '紳士服');" &
                      "INSERT INTO SNAME (KAISYA, MAIN, SUB, NM) VALUES (1, 6, 1, 'S'), (1, 6, 2, 'M');")
        ' One connection is opened and given to every master object, so SUBMaster_NM_Table reads
        ' the masters just inserted.
        Dim cnn As New Npgsql.NpgsqlConnection(ConnectionString)
        cnn.Open()
        gobjCommDB.mcnnMate = cnn
        gobjTenpo.mcnnMate = cnn
        gobjSIIRE.mcnnMate = cnn
        gobjBumon.mcnnMate = cnn
        gobjMAKER.mcnnMate = cnn
        gobjSNAME.mcnnMate = cnn
        ' Company 1 matches the KAISYA value of every inserted row.
        gintIni会社 = 1
        gintIni処理店舗 = 99999
        ' TotalPage 0 prints a per-store page number beside the overall one; the paging test
        ' switches it to 1 and checks the difference.
        gintIniTotalPage = 0
        NewAppFolder()
        ' The layout read must come first: gudt項目Data(0) is read on the next line, and the range
        ' screen gets the same items below.
        CallPrivate(mfrm, "subXml_画面定義_Read")
        gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd
        gdtbMain = New DataTable
        gdtbBumon = New DataTable
        gdtbSiire = New DataTable
        gdtbMaker = New DataTable
        gdtbColor = New DataTable
        gdtbSize = New DataTable
        gdtbkisetu = New DataTable
        ' AddLine writes columns by name, so gdtbMain needs the columns this call sets up, after
        ' the table was replaced just above.
        CallPrivate(mfrm, "subMainDataTable_Set")
        CallPrivate(mfrm, "SUBMaster_NM_Table")
        gFrmプリント範囲.gudt項目Data = gudt項目Data
        gFrmプリント範囲.lbl年月.Visible = False
    End Sub

    ''' <summary>One slip line of supplier 100 on 2024/05/01: sizes S and M, their quantities and prices.</summary>
    Private Sub AddLine(ByVal intTenpo As Integer, ByVal intDenp As Integer, ByVal intMgyo As Integer,
                        ByVal intKosuS As Integer, ByVal intKosuM As Integer, ByVal intDkin As Integer, ByVal intUkin As Integer)
        Dim drw As DataRow = gdtbMain.NewRow()
        For Each kv In New Dictionary(Of String, Object) From {
                {"TENPO", intTenpo}, {"SDATE", 20240501}, {"NDATE", 20240508}, {"KUBN", 1}, {"SIIRE", 100},
                {"DENP", intDenp}, {"MGYO", intMgyo}, {"MAKER", 1000}, {"BUMON", 10}, {"TANTO", 42}, {"HAHOU", 2},
                {"HINBAN", "BL-" & intDenp & intMgyo}, {"SIZE01", 1}, {"KOSU01", intKosuS}, {"SIZE02", 2},
                {"KOSU02", intKosuM}, {"KOSU", intKosuS + intKosuM}, {"DKIN", intDkin}, {"UKIN", intUkin}}
            ' Each key must be a column of gdtbMain, or the DataRow indexer throws.
            drw(kv.Key) = kv.Value
        Next
        gdtbMain.Rows.Add(drw)
    End Sub

    ''' <summary>
    ''' A new report is built on each call, so it reads the globals as they stand at that moment;
    ''' the paging test relies on this after changing gintIniTotalPage.
    ''' </summary>
    Private Shared Function RunReport() As RptYA0210_Out
        Dim rpt As New RptYA0210_Out
        rpt.Run()
        Return rpt
    End Function

    ''' <summary>The texts of a page, one string per printed row, left to right.</summary>
    Private Shared Function Rows(ByVal objPage As DataDynamics.ActiveReports.Page) As List(Of String)
        ' Items with empty text are dropped, and the rest are grouped by their top edge rounded to
        ' two decimals, so one printed line forms one string. Rows come in the order their first
        ' item appears in Items.
        Return objPage.Items.Where(Function(i) i.Text <> "").GroupBy(Function(i) Math.Round(i.Rect.Top, 2)).
            Select(Function(g) String.Join(" ", g.OrderBy(Function(i) i.Rect.Left).Select(Function(i) i.Text))).ToList()
    End Function

    Private Shared Function Ctl(ByVal rpt As RptYA0210_Out, ByVal strName As String) As DataDynamics.ActiveReports.ARControl
        ' Only the GrpHead section is searched; Single throws if the name is missing or appears
        ' twice.
        Return rpt.Sections("GrpHead").Controls.Single(Function(c) c.Name = strName)
    End Function

    <Fact>
    Public Sub SlipsAreGroupedByStoreWithTheirLinesAndTotals()
        AddLine(1, 101, 1, 3, 4, 1500, 2980)
        AddLine(1, 101, 2, 5, 6, 1800, 3980)
        ' Slip 101 gets two lines and 102 one, so the total of slip 101 is 7 + 11 = 18, 10,500 +
        ' 19,800 = 30,300 and 20,860 + 43,780 = 64,640.
        AddLine(1, 102, 1, 1, 1, 2400, 4980)
        AddLine(2, 201, 1, 8, 0, 3200, 6800)
        Dim rpt As RptYA0210_Out = RunReport()

        Assert.Equal(1, rpt.Document.Pages.Count)
        Dim lstRows As List(Of String) = Rows(rpt.Document.Pages(0))
        Dim strSlip As String = "2024/05/01 2024/05/08 仕入 {0} 100 東京アパレル 1000 ブルーライン ＦＡＸ 42 総額仕入"
        Dim lstExpected As New List(Of String) From {
            "店舗 : 1 本店", String.Format(strSlip, 101),
            "BL-1011 10 紳士服 S M 7 1,500 10,500 2,980 20,860", "3 4",
            "BL-1012 10 紳士服 S M 11 1,800 19,800 3,980 43,780", "5 6",
            "伝票計 18 30,300 64,640", String.Format(strSlip, 102),
            "BL-1021 10 紳士服 S M 2 2,400 4,800 4,980 9,960", "1 1", "伝票計 2 4,800 9,960",
            "店舗 : 2 駅前店", String.Format(strSlip, 201),
            "BL-2011 10 紳士服 S M 8 3,200 25,600 6,800 54,400", "8 0", "伝票計 8 25,600 54,400"}
        ' Filtering the page rows down to the expected ones checks their order while ignoring
        ' titles and headings.
        Assert.Equal(lstExpected, lstRows.Where(Function(s) lstExpected.Contains(s)).ToList())
        ' The stripes restart with each slip; each line is bookmarked with its store and slip.
        Assert.Equal({Drawing.Color.WhiteSmoke, Drawing.Color.White, Drawing.Color.WhiteSmoke, Drawing.Color.WhiteSmoke},
                     rpt.Document.Pages(0).Items.Where(Function(i) Not i.BackColor.IsEmpty).Select(Function(i) i.BackColor).ToArray())
        Assert.Equal("(店舗：2)駅前店\(発注日付：2024/05/01)\(発注先：100)東京アパレル\(伝票番号：201)", rpt.Document.Pages(0).Bookmarks.Last())
    End Sub

    <Fact>
    Public Sub PagesRestartTheStorePageNumberAndCarryTheSlipTotal()
        For m As Integer = 1 To 60
            ' m \ 31 is 0 for m 1 to 30 and 1 for 31 to 60. So store 1 gets slip 101 with 30 lines
            ' of 1 + 2 = 3 pieces, and store 2 gets slip 201 with 30 lines of 2 + 2 = 4. That
            ' gives the totals 90, 9,000 and 18,000, and 120, 12,000 and 24,000.
            AddLine(1 + m \ 31, 101 + m \ 31 * 100, m, 1 + m \ 31, 2, 100, 200)
        Next
        Dim rpt As RptYA0210_Out = RunReport()

        Dim lstPages As List(Of List(Of String)) = rpt.Document.Pages.Select(AddressOf Rows).ToList()
        ' This is the 1-based page where store 2 starts; if it is not found, FindIndex gives -1,
        ' the result is 0, and the range check fails.
        Dim intStore2 As Integer = lstPages.FindIndex(Function(p) p.Contains("店舗 : 2 駅前店")) + 1
        Dim intLast As Integer = lstPages.Count
        Assert.InRange(intStore2, 2, intLast - 1)
        Assert.Contains("1 頁（店舗内） 1 頁", lstPages(0))
        ' The in-store number counts from the page where store 2 starts: if it starts on page 3 of
        ' 5, the last page reads 3 頁（店舗内） 5 頁.
        Assert.Contains($"{intLast - intStore2 + 1} 頁（店舗内） {intLast} 頁", lstPages(intLast - 1))
        Assert.All(lstPages, Sub(p) Assert.Contains("発 注 モ ニ タ ー", p(0)))
        ' Store 1's total may fall on any page, so it is looked for across all of them; store 2's
        ' total must be on the last page.
        Assert.Contains("伝票計 90 9,000 18,000", lstPages.SelectMany(Function(p) p))
        Assert.Contains("伝票計 120 12,000 24,000", lstPages(intLast - 1))

        ' With TotalPage 1 the pages are numbered over the whole report only.
        gintIniTotalPage = 1
        lstPages = RunReport().Document.Pages.Select(AddressOf Rows).ToList()
        ' Only the overall number remains on the row; the same data is expected to give the same
        ' page count.
        Assert.Contains($"{intLast} 頁", lstPages(intLast - 1))
    End Sub

    <Fact>
    Public Sub SearchConditionsAreListedInPosYOrder()
        ' Moving item 11 to PosY 100 changes the order that the lbl slots follow.
        gudt項目Data(11).mintPosY = 100
        ' Flag 11 on item 1 is the case checked at lbl2 below.
        gudt項目Data(1).mintFlag = 11
        gFrmプリント範囲.txt担当者From.Text = "42"
        gFrmプリント範囲.txt担当者To.Text = "43"
        gFrmプリント範囲.txt日付From.Text = "20240501"
        ' Both ends of the 担当者 range are filled, but only the start of the date range, so the
        ' asserts below check a shown To and a From alone.
        Dim rpt As RptYA0210_Out = RunReport()

        ' Only the caption labels are trimmed; the From and To texts must match exactly.
        Assert.Equal({"担当者:", "42", "43"}, {Ctl(rpt, "lbl1").Text.Trim(), Ctl(rpt, "lbl1From").Text, Ctl(rpt, "lbl1To").Text})
        Assert.True(Ctl(rpt, "lbl1To").Visible)
        ' A store item of flag 11 prints 自由選択 in place of its range.
        Assert.Equal({"店舗コード:", "自由選択"}, {Ctl(rpt, "lbl2").Text.Trim(), Ctl(rpt, "lbl2From").Text})
        Assert.False(Ctl(rpt, "lbl2To").Visible)
        Assert.Equal({"発注日付:", "20240501"}, {Ctl(rpt, "lbl3").Text.Trim(), Ctl(rpt, "lbl3From").Text})
        Assert.Equal("納品日付:", Ctl(rpt, "lbl8").Text.Trim())
        Assert.False(Ctl(rpt, "lbl9").Visible)
    End Sub

    ''' <summary>Shows mFrmRptPrint as the range screen does; runs tick on it while it is open.</summary>
    Private Shared Sub ShowRptPrint(ByVal intPrintType As Integer, Optional ByVal tick As Action(Of mFrmRptPrint) = Nothing)
        Dim frm As New mFrmRptPrint
        ' The timer ticks on the UI thread inside the modal loop of ShowDialog. It stops itself
        ' first so that tick runs once, then closes the form.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 tmr.Stop()
                                 tick(frm)
                                 frm.Close()
                             End Sub
        ' The print type is read when the form opens: 1 shows the viewer, 2 prints and 3 writes a
        ' PDF, as the F5, F6 and F7 tests use it.
        gintPrintType = intPrintType
        ' Without tick the timer is never started, so the form must close itself.
        If tick IsNot Nothing Then tmr.Start()
        frm.ShowDialog()
        tmr.Stop()
    End Sub

    <Fact>
    Public Sub F5ShowsTheReportInTheViewer()
        AddLine(1, 101, 1, 3, 4, 1500, 2980)
        Dim lstRows As List(Of String) = Nothing
        ' The pages are read inside tick, while the viewer is still open.
        ShowRptPrint(1, Sub(frm) lstRows = Rows(frm.Controls.OfType(Of DataDynamics.ActiveReports.Viewer).Single().Document.Pages(0)))
        Assert.Contains("伝票計 7 10,500 20,860", lstRows)
    End Sub

    <Fact>
    Public Sub F6PrintsOnTheLayoutsPrinterWithTheNextSequenceNumber()
        AddLine(1, 101, 1, 3, 4, 1500, 2980)
        ' A fresh printer name gives a folder under the temp path that holds only this test's
        ' PDFs.
        gstrPrinterNm = "YA0210_" & Guid.NewGuid().ToString("N")
        ' From 999 the next sequence number is expected to be 1.
        gobjCommDB.mintPrintSEQ_999 = 999
        ShowRptPrint(2)
        Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(IO.Path.GetTempPath(), gstrPrinterNm), "*.pdf"))
        Assert.Equal(1, gobjCommDB.mintPrintSEQ_999)
    End Sub

    ''' <summary>F6 twice on the range screen as the program shows it: each fetches, prints and frees the screen.</summary>
    <Fact>
    Public Sub F6PrintsAgainInTheSameRun()
        Dim scr As New RangeScreenTests
        scr.RunScreen(
            Sub(frm)
                scr.AddOrderLines()
                gstrPrinterNm = "YA0210_" & Guid.NewGuid().ToString("N")
                ' A fetch or print window still open after 10 seconds is closed, and the test fails.
                Dim lstStuck As New List(Of String)
                ' This watchdog only records and cancels windows that are still open; setting
                ' DialogResult on a modal form closes it.
                Dim tmr As New Timer With {.Interval = 10000}
                AddHandler tmr.Tick, Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is mFrmRptPrint OrElse TypeOf x Is Frmモニター明細).ToList()
                                             lstStuck.Add(f.GetType().Name) : f.DialogResult = DialogResult.Cancel
                                         Next
                                     End Sub
                tmr.Start()
                Try
                    For intTimes As Integer = 1 To 2
                        ' The message is cleared so that each pass checks its own completion text.
                        frm.CntFP.mcntFPstrMsg = ""
                        RangeScreenTests.Press(frm, Keys.F6)
                        Assert.Equal("印刷が終了しました。", frm.CntFP.mcntFPstrMsg)
                        ' The count rising to 2 shows that the second F6 printed again.
                        Assert.Equal(intTimes, IO.Directory.GetFiles(IO.Path.Combine(IO.Path.GetTempPath(), gstrPrinterNm), "*.pdf").Length)
                    Next
                Finally
                    ' The watchdog is stopped even when an assert fails, so it cannot fire in
                    ' later tests.
                    tmr.Stop()
                End Try
                Assert.Empty(lstStuck)
            End Sub)
    End Sub

    <Fact>
    Public Sub F7WritesThePdfToTheChosenFile()
        AddLine(1, 101, 1, 3, 4, 1500, 2980)
        Dim strFile As String = IO.Path.Combine(NewAppFolder(), "発注モニター.PDF")
        ' The file dialog is replaced by a function that sets the file name and answers OK, so no
        ' dialog appears.
        gobjCommDB.mfncCSV_Write_Dialog = Function(dlg)
                                              dlg.FileName = strFile
                                              Return DialogResult.OK
                                          End Function
        ' The file is chosen here, before ShowRptPrint(3) writes to it.
        Assert.Equal(0, CallPrivate(mfrm, "subPDFFile_Out"))
        ShowRptPrint(3)

        ' The "-" argument sends pdftotext's text to standard output, which ReadToEnd reads until
        ' the process closes it.
        Dim prc As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", $"""{strFile}"" -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
        Dim strText As String = prc.StandardOutput.ReadToEnd()
        Assert.Contains("東京アパレル", strText)
        Assert.Contains("20,860", strText)
    End Sub
End Class
