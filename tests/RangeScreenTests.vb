''' <summary>The range screen as OrderMonitorForm's Shown shows it.</summary>
Public Class RangeScreenTests
    ''' <summary>
    ''' The host form is kept so that AddOrderLines and act can call its private methods after the
    ''' screen is up.
    ''' </summary>
    Friend mhost As OrderMonitorForm

    ''' <summary>
    ''' Shows the range screen through OrderMonitorForm's Shown, on the test database and the default
    ''' layout (changed by setLayout), runs act once it is shown, then closes it.
    ''' </summary>
    Friend Sub RunScreen(ByVal act As Action(Of Frmプリント範囲.mFrmプリント範囲), Optional ByVal setLayout As Action = Nothing)
        ' There are two stores, which gives the free selection mintTenpo_Max 2, and two staff, of
        ' which 42 is the known code entered with Shift+F1.
        ResetDatabase("INSERT INTO TENPO VALUES (1, 1, '本店'), (1, 2, '駅前店'); INSERT INTO TANTO VALUES (1, 1, '山田'), (1, 42, '鈴木');")
        Dim cnn As New Npgsql.NpgsqlConnection(ConnectionString)
        cnn.Open()
        ' A fresh application folder means the default layout is written and read.
        gobjCommDB = New clsCommDB With {.mcnnMate = cnn, .mstrPATH = NewAppFolder()}
        ' This staff code shows in header slot 8 as "00001".
        gobjCommDB.Xml初期設定.Xml担当者 = "00001"
        gobjTenpo = New clsTenpo With {.mcnnMate = cnn}
        gobjTanto = New clsTanto With {.mcnnMate = cnn}
        gobjBumon = New clsBumon With {.mcnnMate = cnn}
        gobjSIIRE = New clsSIIRE With {.mcnnMate = cnn}
        gobjMAKER = New clsMAKER With {.mcnnMate = cnn}
        gobjSNAME = New clsSNAME With {.mcnnMate = cnn}
        ' Shown adds the columns of the name tables, which may be done once per table.
        gdtbBumon = New DataTable : gdtbSiire = New DataTable : gdtbMaker = New DataTable
        gdtbColor = New DataTable : gdtbSize = New DataTable : gdtbkisetu = New DataTable
        gintIni会社 = 1
        glngIni担当者 = 1
        gintIni処理店舗 = 99999
        ' Today as yyyyMMdd; the date boxes start at it.
        gintSTART_Date = CInt(Format(Now, "yyyyMMdd"))
        mhost = New OrderMonitorForm
        CallPrivate(mhost, "subXml_画面定義_Read")
        ' setLayout runs after the layout is read and before Shown builds the screen from it, so
        ' its changes shape the boxes shown.
        If setLayout IsNot Nothing Then setLayout()
        Dim frm As New Frmプリント範囲.mFrmプリント範囲 With {.gobjCommDB = gobjCommDB}
        gFrmプリント範囲 = frm
        gFrmモニター明細 = New Frmモニター明細

        Dim exAct As Exception = Nothing
        ' A Windows Forms timer ticks on this thread's message loop, so act runs while Shown still
        ' has the screen open.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                tmr.Stop()
                Try
                    act(frm)
                Catch ex As Exception
                    ' The exception is kept rather than thrown inside the tick, so that it reaches
                    ' the test after Shown returns.
                    exAct = ex
                End Try
                ' Closing the screen lets Shown return; if act has already closed it, nothing more
                ' is done.
                If frm.Visible Then frm.Close()
            End Sub
        tmr.Start()
        CallPrivate(mhost, "OrderMonitorForm_Shown", mhost, EventArgs.Empty)
        ' ExceptionDispatchInfo rethrows with the stack trace of the failure inside act.
        If exAct IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exAct).Throw()
    End Sub

    ''' <summary>One order line in each store on the order date of the screen, for the fetch of RunScreen's act.</summary>
    Friend Sub AddOrderLines()
        ' generate_series gives one line in each of stores 1 and 2 (slips 101 and 102), dated the
        ' screen's default date so the default range keeps both.
        Dim cmd As New Npgsql.NpgsqlCommand("INSERT INTO SNAME VALUES (1, 701, 1, 'S', 1);" &
            "INSERT INTO HACHU_M SELECT 1, t, @D, @D, 1, 100 + t, 1, 1, 100, 1000, 10, 1, 0, 0, 0, 0, 'A', '', 701, 1, 1, 2, 100, 200, 100, 200, 0 FROM generate_series(1, 2) t", gobjCommDB.mcnnMate)
        cmd.Parameters.AddWithValue("D", gintSTART_Date)
        cmd.ExecuteNonQuery()
        ' The fetch reads through the same connection as the screen, and a fresh gdtbMain takes
        ' the columns again.
        gFrmモニター明細.gcnnMate = gobjCommDB.mcnnMate
        gdtbMain = New DataTable
        CallPrivate(mhost, "subMainDataTable_Set")
    End Sub

    Friend Shared Sub Press(ByVal frm As Form, ByVal k As Keys)
        ' OnKeyDown is called directly, as though the key reached the form, whichever control has
        ' the focus.
        CallPrivate(frm, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    <Fact>
    Public Sub DefaultLayoutShowsItsBoxesHeaderAndKeys()
        RunScreen(
            Sub(frm)
                Dim strToday As String = Format(gintSTART_Date, "0000/00/00")
                Dim txtShown() As TextBox = {frm.txt店舗From, frm.txt店舗To, frm.txt日付From, frm.txt日付To, frm.txt仕入先From, frm.txt仕入先To,
                    frm.txtメーカーFrom, frm.txtメーカーTo, frm.txt担当者From, frm.txt担当者To, frm.txt委託From, frm.txt委託To,
                    frm.txtレポートFrom, frm.txtレポートTo, frm.txt年月日From, frm.txt年月日To}
                Assert.True(txtShown.All(Function(t) t.Visible))
                ' Expected values: store 0–99999, date today–today, supplier 0–999999, maker,
                ' staff, 委託, report 1–2, and 年月日 0000/00/00–9999/99/99.
                Assert.Equal("0,99999," & strToday & "," & strToday & ",0,999999,0,999999999,0,9999999999999,0,99999999,1,2,0000/00/00,9999/99/99",
                             String.Join(",", txtShown.Select(Function(t) t.Text)))
                Assert.Equal(New Drawing.Point(220, 110), frm.txt店舗From.Location)
                Assert.True(frm.txt店舗From.Focused)
                ' Items not shown keep their boxes with their starting values.
                Assert.False(frm.txt大分類From.Visible Or frm.lbl年月.Visible)
                Assert.Equal("9999", frm.txt大分類To.Text)
                Assert.Equal({"伝票", "ＪＣＡ", "ＦＡＸ"}, {frm.chk1_1.Text, frm.chk1_2.Text, frm.chk1_3.Text})
                Assert.True(frm.chk1_1.Visible And frm.chk1_1.Checked And frm.chk1_2.Checked And frm.chk1_3.Checked)
                Assert.Equal("00001", frm.CntHP.mcntHP_NAME(8))
                Assert.Equal(1L, frm.glngIni担当者)
                ' F12 starts off, which KeyThatIsOffDoesNothing relies on.
                Assert.True(frm.CntFP.mcntFPintF_FUNC(3) And frm.CntFP.mcntFPintF_FUNC(13) And Not frm.CntFP.mcntFPintF_FUNC(12))
            End Sub)
    End Sub

    <Fact>
    Public Sub OutOfRangeOrFromAboveToMarksTheBoxAndBlocksOutput()
        RunScreen(
            Sub(frm)
                ' A bad value just typed, then F5 at once: the box with the focus is checked first.
                frm.ActiveControl = frm.txt日付From
                ' Month 89 is not a date, and the box still has the focus.
                frm.txt日付From.Text = "8888/89/01"
                Press(frm, Keys.F5)
                Assert.True(frm.mblnERR_On)
                Assert.Equal(Drawing.Color.Red, frm.txt日付From.BackColor)
                Assert.Equal("エラー項目があります。内容を確認してください。", frm.CntFP.mcntFPstrMsg)

                frm.txt日付From.Text = "2026/01/01"
                frm.ActiveControl = frm.txt日付To
                ' Moving ActiveControl leaves the box, and leaving runs its check; the mended date
                ' clears the mark.
                Assert.False(frm.mblnERR_On)
                ' From above To marks the box being left and shows the item's guidance.
                frm.txt日付To.Text = "2025/12/31"
                frm.ActiveControl = frm.txt仕入先From
                Assert.True(frm.mblnERR_On)
                Assert.Equal(Drawing.Color.Red, frm.txt日付To.BackColor)
                ' Only the box being left is marked, not its partner.
                Assert.Equal(Drawing.SystemColors.Window, frm.txt日付From.BackColor)
                Assert.Equal("範囲日付を設定してください。", frm.CntFP.mcntFPstrMsg)
                ' Mending either box of the pair clears the mark.
                frm.ActiveControl = frm.txt日付From
                frm.txt日付From.Text = "2025/12/01"
                frm.ActiveControl = frm.txt仕入先From
                Assert.False(frm.mblnERR_On)
                Assert.Equal(Drawing.SystemColors.Window, frm.txt日付To.BackColor)
                ' Not a number, and below InitFrom.
                frm.txt仕入先From.Text = "1a"
                frm.ActiveControl = frm.txtレポートFrom
                ' The layout's report range starts at 1 (see the defaults above), so 0 is below
                ' it.
                frm.txtレポートFrom.Text = "0"
                frm.ActiveControl = frm.txtレポートTo
                ' The check of 仕入先From ran when the focus moved to レポートFrom, and the check of
                ' レポートFrom ran on the move to レポートTo.
                Assert.Equal(Drawing.Color.Red, frm.txt仕入先From.BackColor)
                Assert.Equal(Drawing.Color.Red, frm.txtレポートFrom.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub F3PutsEveryBoxBack()
        RunScreen(
            Sub(frm)
                frm.ActiveControl = frm.txt仕入先From
                frm.txt仕入先From.Text = "300"
                frm.txt日付From.Text = "2000/01/01"
                frm.txt仕入先To.Text = "100"
                frm.ActiveControl = frm.txt仕入先To
                frm.ActiveControl = frm.txtメーカーFrom
                ' 300 above 100 marks the To box once it is left. The date box was changed without
                ' being left, so it is not checked, yet F3 still restores it.
                Assert.True(frm.mblnERR_On)
                Press(frm, Keys.F3)
                Assert.Equal({"0", "999999", Format(gintSTART_Date, "0000/00/00")}, {frm.txt仕入先From.Text, frm.txt仕入先To.Text, frm.txt日付From.Text})
                Assert.False(frm.mblnERR_On)
                Assert.Equal(Drawing.SystemColors.Window, frm.txt仕入先To.BackColor)
                ' F3 also clears the error state and puts the focus back on the first box.
                Assert.True(frm.txt店舗From.Focused)
            End Sub)
    End Sub

    <Fact>
    Public Sub ShiftF1TakesAKnownStaffCodeAndF1KeepsIt()
        RunScreen(
            Sub(frm)
                ' The staff input prompt is replaced by a function that returns the code typed.
                frm.mfnc担当者_Input = Function() "42"
                Press(frm, Keys.F1 Or Keys.Shift)
                Assert.Equal(42L, frm.glngIni担当者)
                ' The header shows the staff code padded to five digits.
                Assert.Equal("00042", frm.CntHP.mcntHP_NAME(8))
                frm.mfnc担当者_Input = Function() "77"
                ' 77 is not in TANTO, so there is one message and the staff stays 42.
                Assert.Single(CaptureMessages(Sub() Press(frm, Keys.F1 Or Keys.Shift)))
                Assert.Equal("00042", frm.CntHP.mcntHP_NAME(8))
                frm.mfnc担当者_Input = Function() ""
                ' An empty answer is treated as cancelled: no message and no change.
                Assert.Empty(CaptureMessages(Sub() Press(frm, Keys.F1 Or Keys.Shift)))
                Press(frm, Keys.F1)
            End Sub)
        ' After F1 and the close, the global staff holds the code taken with Shift+F1.
        Assert.Equal(42L, glngIni担当者)
    End Sub

    <Fact>
    Public Sub KeyThatIsOffDoesNothing()
        RunScreen(
            Sub(frm)
                Dim intOut As Integer = 0
                AddHandler frm.Frmプリント範囲_Out, Sub(n) intOut = n
                frm.txt仕入先From.Text = "100"
                ' With F3 switched off, the key leaves the boxes as they are.
                frm.Fkey(3) = False
                Press(frm, Keys.F3)
                ' F12 starts off, so it raises no Frmプリント範囲_Out.
                Press(frm, Keys.F12)
                Assert.Equal("100", frm.txt仕入先From.Text)
                Assert.Equal(0, intOut)
                frm.Fkey(12) = True
                Press(frm, Keys.F12)
                ' Once switched on, F12 raises Frmプリント範囲_Out with its key number.
                Assert.Equal(12, intOut)
            End Sub)
    End Sub

    ''' <summary>The fetch is not written yet: the ticked codes are followed into gFrmモニター明細.</summary>
    <Fact>
    Public Sub StoreTickedInTheSelectionIsTheOnlyStoreFetched()
        RunScreen(
            Sub(frm)
                ' Flag 10 replaces the store boxes with the free-selection button.
                Assert.False(frm.txt店舗From.Visible)
                Assert.Equal("自由選択", frm.Controls.OfType(Of Button)().Single().Text)
                Assert.Equal(2, frm.gFrm店舗選択.mintTenpo_Max)
                ' Index 1 is the second of the two stores in the list.
                frm.gFrm店舗選択.Controls.OfType(Of CheckedListBox)().Single().SetItemChecked(1, True)
                AddOrderLines()
                Assert.True(CallPrivate(mhost, "Fncデータ取得実行"))
                Assert.Equal({2}, gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("TENPO"))).ToArray())
            End Sub,
            Sub() gudt項目Data(1).mintFlag = 10)
    End Sub

    <Fact>
    Public Sub BoxTakesAtMostItsShiftJisBytes()
        ' MaxByte counts Shift_JIS bytes, where "あ" takes 2 bytes and ASCII letters take 1.
        Dim txt As New NnsTextBox.NnsTextBox With {.MaxByte = 4, .Text = "ab"}
        Dim fncTaken = Function(c As Char) As Boolean
                           Dim e As New KeyPressEventArgs(c)
                           CallPrivate(txt, "OnKeyPress", e)
                           Return Not e.Handled
                       End Function
        txt.SelectionStart = 2
        ' 2 + 2 = 4 bytes, which fits.
        Assert.True(fncTaken("あ"c))
        txt.Text = "abc"
        txt.SelectionStart = 3
        ' 3 + 2 = 5 bytes, which is over 4, so the key is refused.
        Assert.False(fncTaken("あ"c))
        Assert.True(fncTaken("d"c))
        ' Backspace is let through even when the box is full.
        Assert.True(fncTaken(ChrW(8)))
        txt.SelectAll()
        ' The selection is replaced by the key, so 0 + 2 = 2 bytes.
        Assert.True(fncTaken("あ"c))
    End Sub
End Class
