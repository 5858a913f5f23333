Namespace Frmプリント範囲
    ''' <summary>
    ''' The range screen: the condition boxes of the layout, the header panel CntHP and the
    ''' function-key panel CntFP. It raises its events to OrderMonitorForm.
    ''' </summary>
    Public Class mFrmプリント範囲
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The Integer argument is the item number (a box's Tag) for the text-box events and the
        ''' box number 1 to 8 for the check and radio events.
        ''' </summary>
        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public mcnnMate As Npgsql.NpgsqlConnection
        Public gobjCommDB As clsCommDB
        Public mstr画面定義_File As String = ""
        Public gudtCommandData() As udtCommandData
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        Public gudt項目Data() As udt項目Data
        Public gblnSNAME_Home_get As Boolean
        Public glngIni担当者 As Long
        ''' <summary>
        ''' Keys 1 to 24 that may act; index 0 is never read.
        ''' </summary>
        Public Fkey(24) As Boolean
        ''' <summary>
        ''' True while subFkey_Go runs a key, so that boxes left meanwhile are not checked.
        ''' </summary>
        Public mblnChk_Cancel As Boolean
        ''' <summary>
        ''' Kept equal to whether mlstErr holds any box; txt_Enter reads it.
        ''' </summary>
        Public mblnERR_On As Boolean

        Public CntHP As New CntHP
        Public CntFP As New CntFP
        ''' <summary>
        ''' Each selection form is created once and kept, so its ticks stay between openings of the
        ''' dialog.
        ''' </summary>
        Public gFrm店舗選択 As New Frmコード選択
        Public gFrm部門選択 As New Frmコード選択
        Public gFrm仕入選択 As New Frmコード選択
        Public gFrmメーカー選択 As New Frmコード選択
        Public gFrm季節選択 As New Frmコード選択

        ''' <summary>
        ''' Public so that code outside this form can reach item 2's label; Load uses it in place of
        ''' a new one.
        ''' </summary>
        Public lbl年月 As New System.Windows.Forms.Label
        ''' <summary>
        ''' Load makes these the first three boxes of check-box group 1, so outside code can reach
        ''' them.
        ''' </summary>
        Public chk1_1 As New System.Windows.Forms.CheckBox
        Public chk1_2 As New System.Windows.Forms.CheckBox
        Public chk1_3 As New System.Windows.Forms.CheckBox

        Public txt店舗From As New NnsTextBox.NnsTextBox, txt店舗To As New NnsTextBox.NnsTextBox
        Public txt年月From As New NnsTextBox.NnsTextBox, txt年月To As New NnsTextBox.NnsTextBox
        Public txt日付From As New NnsTextBox.NnsTextBox, txt日付To As New NnsTextBox.NnsTextBox
        Public txt大分類From As New NnsTextBox.NnsTextBox, txt大分類To As New NnsTextBox.NnsTextBox
        Public txt分類From As New NnsTextBox.NnsTextBox, txt分類To As New NnsTextBox.NnsTextBox
        Public txt部門From As New NnsTextBox.NnsTextBox, txt部門To As New NnsTextBox.NnsTextBox
        Public txt仕入先From As New NnsTextBox.NnsTextBox, txt仕入先To As New NnsTextBox.NnsTextBox
        Public txtメーカーFrom As New NnsTextBox.NnsTextBox, txtメーカーTo As New NnsTextBox.NnsTextBox
        Public txt商品From As New NnsTextBox.NnsTextBox, txt商品To As New NnsTextBox.NnsTextBox
        Public txt得意先From As New NnsTextBox.NnsTextBox, txt得意先To As New NnsTextBox.NnsTextBox
        Public txt担当者From As New NnsTextBox.NnsTextBox, txt担当者To As New NnsTextBox.NnsTextBox
        Public txtクラスFrom As New NnsTextBox.NnsTextBox, txtクラスTo As New NnsTextBox.NnsTextBox
        Public txt委託From As New NnsTextBox.NnsTextBox, txt委託To As New NnsTextBox.NnsTextBox
        Public txtレポートFrom As New NnsTextBox.NnsTextBox, txtレポートTo As New NnsTextBox.NnsTextBox
        Public txtレジFrom As New NnsTextBox.NnsTextBox, txtレジTo As New NnsTextBox.NnsTextBox
        Public txt品番From As New NnsTextBox.NnsTextBox, txt品番To As New NnsTextBox.NnsTextBox
        Public txtカラーFrom As New NnsTextBox.NnsTextBox, txtカラーTo As New NnsTextBox.NnsTextBox
        Public txtサイズFrom As New NnsTextBox.NnsTextBox, txtサイズTo As New NnsTextBox.NnsTextBox
        Public txt季節From As New NnsTextBox.NnsTextBox, txt季節To As New NnsTextBox.NnsTextBox
        Public txt年月日From As New NnsTextBox.NnsTextBox, txt年月日To As New NnsTextBox.NnsTextBox
        Public txt年月日２From As New NnsTextBox.NnsTextBox, txt年月日２To As New NnsTextBox.NnsTextBox
        Public txt年月日３From As New NnsTextBox.NnsTextBox, txt年月日３To As New NnsTextBox.NnsTextBox
        Public txt年月日４From As New NnsTextBox.NnsTextBox, txt年月日４To As New NnsTextBox.NnsTextBox

        ''' <summary>The From and To boxes of items 1 to 23 and their starting texts.</summary>
        Private mtxtFrom() As NnsTextBox.NnsTextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From,
            txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom, txtレジFrom,
            txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From, txt年月日２From, txt年月日３From, txt年月日４From}
        ''' <summary>
        ''' Index 0 is Nothing in both arrays, so an item number from 1 to 23 indexes them directly.
        ''' </summary>
        Private mtxtTo() As NnsTextBox.NnsTextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To,
            txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo, txtレジTo,
            txt品番To, txtカラーTo, txtサイズTo, txt季節To, txt年月日To, txt年月日２To, txt年月日３To, txt年月日４To}
        ''' <summary>
        ''' Starting texts of each item, index 1 to 23; they are both the bounds of the range check
        ''' and the values that key 3 puts back.
        ''' </summary>
        Private mstrInitFrom(23) As String
        Private mstrInitTo(23) As String
        ''' <summary>The boxes that fail the range check, in the order they failed.</summary>
        Private mlstErr As New List(Of NnsTextBox.NnsTextBox)

        ''' <summary>Asks for the staff code of key 13 ("" when cancelled); a test may answer in its place.</summary>
        Public mfnc担当者_Input As Func(Of String) = Function() InputBox("担当者コードを入力してください。", Text, Format(glngIni担当者, "00000"))

        Public Sub New()
            Size = New Size(1024, 768)
            StartPosition = FormStartPosition.CenterScreen
            KeyPreview = True
            CntHP.Dock = DockStyle.Top
            CntFP.Dock = DockStyle.Bottom
            Controls.AddRange({CntHP, CntFP})
            ' Clicks on the panel go through the same key routine as F1 to F12 from the keyboard.
            AddHandler CntFP.cntFP_Click, AddressOf subFkey_Go
        End Sub

        ''' <summary>
        ''' Builds the screen from gudt項目Data 1 to 23 and the check-box and radio groups. Every item keeps
        ''' its boxes with their starting values; only the items with Flag 1 show them. Items 1, 6, 7, 8
        ''' and 19 with Flag 10 or 11 show a button to their selection form instead.
        ''' </summary>
        Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ' Ordered as the item list {1, 6, 7, 8, 19} in the loop below, so one index picks both
            ' the form and its table.
            Dim frmSEL() As Frmコード選択 = {gFrm店舗選択, gFrm部門選択, gFrm仕入選択, gFrmメーカー選択, gFrm季節選択}
            ' Slot 0 is Nothing because the store list is built by Sub店舗自由選択 instead of from a
            ' table.
            Dim dtbSEL() As DataTable = {Nothing, gdtbBumon, gdtbSiire, gdtbMaker, gdtbkisetu}

            glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
            For i As Integer = 1 To 23
                Dim udt As udt項目Data = gudt項目Data(i)
                ' Position of the item in the list, for example item 8 gives 3 (gFrmメーカー選択,
                ' gdtbMaker); any other item gives -1.
                Dim intSEL As Integer = Array.IndexOf({1, 6, 7, 8, 19}, i)
                Dim blnSEL As Boolean = intSEL >= 0 And (udt.mintFlag = 10 Or udt.mintFlag = 11)
                ' Item 16 keeps its starting texts as text, From trimmed and To as it stands, and
                ' is later compared by characters.
                If i = 16 Then
                    mstrInitFrom(i) = Trim(udt.mstrInitFrom)
                    mstrInitTo(i) = udt.mstrInitTo
                ElseIf udt.mintKey = 1 Then
                    ' Items with mintKey 1 get slashes, for example 12345678 becomes "1234/56/78";
                    ' fncCompare strips them again.
                    mstrInitFrom(i) = Format(udt.mlngInitFrom, "0000/00/00")
                    mstrInitTo(i) = Format(udt.mlngInitTo, "0000/00/00")
                Else
                    ' Other items take the Long's digits as they are.
                    mstrInitFrom(i) = udt.mlngInitFrom
                    mstrInitTo(i) = udt.mlngInitTo
                End If

                ' Every item gets a label, even a hidden one.
                Dim lbl As Label = If(i = 2, lbl年月, New Label)
                lbl.Text = Trim(udt.mstrName)
                ' The label ends 5 px left of the box, right-aligned in 160 px, and 3 px lower to
                ' line up with the box's text.
                lbl.Bounds = New Rectangle(udt.mintPosX - 165, udt.mintPosY + 3, 160, 20)
                lbl.TextAlign = ContentAlignment.TopRight
                lbl.Visible = udt.mintFlag = 1 Or blnSEL
                ' Width is 9 px for each byte of the larger of MaxByte and the To text's length,
                ' plus 12; MaxByte 8 with "1234/56/78" (10 characters) gives 102.
                mtxtFrom(i).Bounds = New Rectangle(udt.mintPosX, udt.mintPosY, Math.Max(udt.mintNnsMaxByte, Len(mstrInitTo(i))) * 9 + 12, 22)
                ' The 24 px gap leaves room for the "～" label placed at From.Right + 4; To has the
                ' same width as From.
                mtxtTo(i).Bounds = New Rectangle(mtxtFrom(i).Right + 24, udt.mintPosY, mtxtFrom(i).Width, 22)
                ' Item index 3 gives From 6 and To 7, so the tab order runs From then To, item by
                ' item.
                mtxtFrom(i).TabIndex = udt.mintIndex * 2
                mtxtTo(i).TabIndex = udt.mintIndex * 2 + 1
                mtxtFrom(i).Visible = udt.mintFlag = 1
                ' The To box shows only when the item shows and its ToTxtFlag is 1; hidden boxes
                ' are still added and keep their starting texts.
                mtxtTo(i).Visible = udt.mintFlag = 1 And udt.mintToTxtFlag = 1
                Dim lblKara As New Label With {.Text = "～", .Location = New Point(mtxtFrom(i).Right + 4, udt.mintPosY + 3), .AutoSize = True, .Visible = mtxtTo(i).Visible}
                Controls.AddRange({lbl, lblKara})
                For Each txt As NnsTextBox.NnsTextBox In {mtxtFrom(i), mtxtTo(i)}
                    ' The item number in Tag is what every handler reads and passes in its event.
                    txt.Tag = i
                    txt.MaxByte = udt.mintNnsMaxByte
                    ' The text is set before the handlers below are attached, so building the
                    ' screen raises no Txtchg.
                    txt.Text = If(txt Is mtxtFrom(i), mstrInitFrom(i), mstrInitTo(i))
                    AddHandler txt.Enter, AddressOf txt_Enter
                    AddHandler txt.Leave, AddressOf txt_Leave
                    AddHandler txt.KeyDown, AddressOf txt_KeyDown
                    AddHandler txt.TextChanged, AddressOf txt_TextChanged
                    Controls.Add(txt)
                Next

                ' With Flag 10 or 11 the From box stays hidden, and the button takes its place and
                ' TabIndex.
                If blnSEL Then
                    Dim frm As Frmコード選択 = frmSEL(intSEL)
                    Dim btn As New Button With {.Text = "自由選択", .Bounds = New Rectangle(udt.mintPosX, udt.mintPosY - 2, 100, 26), .TabIndex = udt.mintIndex * 2}
                    frm.Text = lbl.Text
                    ' frm is declared inside the loop, so each button's lambda opens its own
                    ' selection form.
                    AddHandler btn.Click, Sub() frm.ShowDialog(Me)
                    Controls.Add(btn)
                    ' Position 0 is the store item, listed from the store master rather than from
                    ' dtbSEL.
                    If intSEL = 0 Then
                        Sub店舗自由選択()
                    Else
                        frm.subSEL_Set(dtbSEL(intSEL))
                    End If
                End If
            Next

            ' Check-box groups 1 and 2, then radio groups 1 to 3; a box's Tag is its group (1 to 5)
            ' times 10 plus its number.
            For g As Integer = 1 To 5
                ' g 1 and 2 read check-box data 1 and 2; g 3 to 5 read radio data 1 to 3.
                Dim udt As udtボックス項目Data = If(g <= 2, gudtチェックボックス項目Data(g), gudtラジオボックス項目Data(g - 2))
                Dim gbx As New GroupBox With {.Text = Trim(udt.mstrGbxNm), .Bounds = New Rectangle(udt.mintLocationX, udt.mintLocationY, udt.mintSizeWidth, udt.mintSizeHeight),
                    .Visible = udt.mintFlag = 1, .TabIndex = 100 + g}
                Controls.Add(gbx)
                For n As Integer = 1 To 8
                    Dim box As ButtonBase
                    If g <= 2 Then
                        ' Boxes 1 to 3 of group 1 are the public chk1_1 to chk1_3; every other box
                        ' is new.
                        Dim chk As CheckBox = If(g = 1 And n <= 3, {chk1_1, chk1_2, chk1_3}(n - 1), New CheckBox)
                        ' CallByName reads members by built names, for example n 2 gives
                        ' "mblnchkNm2_Chk", so the data type must have them for n 1 to 8; Checked
                        ' is set before the handler is added, so no event fires.
                        chk.Checked = CallByName(udt, "mblnchkNm" & n & "_Chk", CallType.Get)
                        AddHandler chk.CheckedChanged, AddressOf box_CheckedChanged
                        box = chk
                    Else
                        ' Checked is given in the initializer, before the handler is added, so
                        ' loading raises no Rbn event.
                        Dim rbn As New RadioButton With {.Checked = CallByName(udt, "mblnchkNm" & n & "_Chk", CallType.Get)}
                        AddHandler rbn.CheckedChanged, AddressOf box_CheckedChanged
                        box = rbn
                    End If
                    box.Text = CallByName(udt, "mstrchkNm" & n, CallType.Get)
                    box.Location = New Point(CallByName(udt, "mintchkNm" & n & "_X", CallType.Get), CallByName(udt, "mintchkNm" & n & "_Y", CallType.Get))
                    box.AutoSize = True
                    box.Visible = CallByName(udt, "mblnchkNm" & n & "Flag", CallType.Get)
                    box.TabIndex = n
                    ' Radio group 2 (g 4) box 3 gets Tag 43; box_CheckedChanged splits it back
                    ' with \ 10 and Mod 10.
                    box.Tag = g * 10 + n
                    gbx.Controls.Add(box)
                Next
            Next
        End Sub

        ''' <summary>
        ''' The two events are raised in this order after Load has built every box, and ShownGo
        ''' comes first.
        ''' </summary>
        Private Sub mFrmプリント範囲_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            RaiseEvent Frmプリント範囲_ShownGo()
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        ''' <summary>The message line shows the item's Memo1, or while a box fails, the Memo1 of the first failing one.</summary>
        Private Sub txt_Enter(ByVal sender As Object, ByVal e As EventArgs)
            ' While any box is marked, the hint stays that of the first box that failed, whichever
            ' box gains focus.
            CntFP.mcntFPstrMsg = Trim(gudt項目Data(If(mblnERR_On, mlstErr(0), sender).Tag).mstrMemo1)
            CntFP.cntsubFP_Disp(5)
            sender.SelectAll()
            RaiseEvent Frmプリント範囲_Got(sender.Tag)
        End Sub

        Private Sub txt_Leave(ByVal sender As Object, ByVal e As EventArgs)
            ' Lost is raised whether or not the check ran.
            If Not mblnChk_Cancel Then
                subChk(sender)
            End If
            RaiseEvent Frmプリント範囲_Lost(sender.Tag)
        End Sub

        ''' <summary>Enter raises TxtIn and moves to the next box.</summary>
        Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                ' The Enter key goes no further into the box.
                e.SuppressKeyPress = True
                RaiseEvent Frmプリント範囲_TxtIn(sender.Tag)
                ' Moves forward in tab order among tab stops and nested controls, wrapping from
                ' the last to the first.
                SelectNextControl(sender, True, True, True, True)
            End If
        End Sub

        Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Frmプリント範囲_Txtchg(sender.Tag)
        End Sub

        ''' <summary>A radio button raises its event only when it becomes checked.</summary>
        Private Sub box_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Tag 43 gives box 3.
            Dim n As Integer = sender.Tag Mod 10
            ' Unchecking a radio button also fires CheckedChanged; skipping it leaves one event
            ' for each choice.
            If TypeOf sender Is RadioButton AndAlso Not sender.Checked Then
                Exit Sub
            End If
            ' Tens 1 and 2 are the check-box groups; 3 to 5 are the radio groups.
            Select Case sender.Tag \ 10
                Case 1
                    RaiseEvent Frmプリント範囲_Chk1Chg(n)
                Case 2
                    RaiseEvent Frmプリント範囲_Chk2chg(n)
                Case 3
                    RaiseEvent Frmプリント範囲_Rbn1Chg(n)
                Case 4
                    RaiseEvent Frmプリント範囲_Rbn2Chg(n)
                Case 5
                    RaiseEvent Frmプリント範囲_Rbn3Chg(n)
            End Select
        End Sub

        ''' <summary>
        ''' The range check of the item of a box being left: From and To each a number between InitFrom
        ''' and InitTo (dates without their slashes, item 16 as text), and From not above To, else the box
        ''' being left fails. Failing boxes are marked and the item's Memo1 is shown.
        ''' </summary>
        Private Sub subChk(ByVal txt As NnsTextBox.NnsTextBox)
            Dim i As Integer = txt.Tag
            ' Both boxes of the item are checked, so leaving one can also clear or set the other's
            ' mark.
            Dim blnFrom As Boolean = fncIn範囲(i, mtxtFrom(i).Text)
            Dim blnTo As Boolean = fncIn範囲(i, mtxtTo(i).Text)
            ' And and AndAlso share a precedence level and run left to right, so the compare runs
            ' only when both texts passed fncIn範囲 and are numeric.
            If blnFrom And blnTo AndAlso fncCompare(i, mtxtFrom(i).Text, mtxtTo(i).Text) > 0 Then
                ' Only the box being left is blamed: From 50 and To 20, left from To, marks To and
                ' clears From.
                blnFrom = txt IsNot mtxtFrom(i)
                blnTo = txt IsNot mtxtTo(i)
            End If
            subMark(mtxtFrom(i), blnFrom)
            subMark(mtxtTo(i), blnTo)
            ' When both boxes pass, the message line keeps what it showed.
            If Not (blnFrom And blnTo) Then
                CntFP.mcntFPstrMsg = Trim(gudt項目Data(i).mstrMemo1)
                CntFP.cntsubFP_Disp(5)
            End If
        End Sub

        Private Sub subMark(ByVal txt As NnsTextBox.NnsTextBox, ByVal blnOK As Boolean)
            ' Removing first keeps a box in the list at most once; a box that fails again moves to
            ' the end.
            mlstErr.Remove(txt)
            If Not blnOK Then
                mlstErr.Add(txt)
            End If
            txt.BackColor = If(blnOK, SystemColors.Window, Color.Red)
            ' Recomputed on every mark, so it turns False as soon as the last failing box passes.
            mblnERR_On = mlstErr.Count > 0
        End Sub

        Private Function fncIn範囲(ByVal i As Integer, ByVal strValue As String) As Boolean
            Dim lng As Long
            ' Slashes are removed before parsing, so "12/34" reads as 1234, while "" or "ab"
            ' fails; item 16 skips this test.
            If i <> 16 AndAlso Not Long.TryParse(Replace(strValue, "/", ""), lng) Then
                Return False
            End If
            ' The range includes both ends: with starting texts 1 and 999, 999 passes and 0 or
            ' 1000 fails.
            Return fncCompare(i, strValue, mstrInitFrom(i)) >= 0 And fncCompare(i, strValue, mstrInitTo(i)) <= 0
        End Function

        Private Function fncCompare(ByVal i As Integer, ByVal strA As String, ByVal strB As String) As Integer
            If i = 16 Then
                ' Item 16 compares by character codes, so "9" sorts above "10".
                Return String.CompareOrdinal(strA, strB)
            End If
            ' Numbers compare by value after removing slashes, so "0100" equals "100".
            Return CLng(Replace(strA, "/", "")).CompareTo(CLng(Replace(strB, "/", "")))
        End Function

        Private Sub mFrmプリント範囲_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            ' KeyPreview lets the form see F1 to F12 first, whichever box has focus; Handled stops
            ' the key there.
            If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
                e.Handled = True
                ' Shift+F5 gives 5 + 12 = 17.
                subFkey_Go(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
            End If
        End Sub

        ''' <summary>
        ''' Key n (1 to 24, 13 to 24 being Shift+F1 to F12), from the keyboard or the panel, acts only
        ''' when Fkey(n) is True: 3 puts every box back, 13 changes the staff, any other is raised as
        ''' Frmプリント範囲_Out. For keys 5 to 8 the box with the focus is checked first, so that a bad value
        ''' just typed blocks them; boxes left while the key works are not checked.
        ''' </summary>
        Private Sub subFkey_Go(ByVal n As Integer)
            ' A key whose Fkey is False does nothing, from the keyboard or from the panel.
            If Not Fkey(n) Then
                Exit Sub
            End If
            ' This check runs before mblnChk_Cancel is set, so it is the one check a key makes.
            If n >= 5 And n <= 8 And TypeOf ActiveControl Is NnsTextBox.NnsTextBox Then
                subChk(ActiveControl)
            End If
            ' Focus moves that the key causes, such as opening a dialog, do not run subChk until
            ' this is reset below.
            mblnChk_Cancel = True
            Select Case n
                Case 3
                    ' Every item, shown or hidden, gets its starting texts back and loses its
                    ' mark, so mlstErr ends empty and mblnERR_On False.
                    For i As Integer = 1 To 23
                        mtxtFrom(i).Text = mstrInitFrom(i)
                        mtxtTo(i).Text = mstrInitTo(i)
                        subMark(mtxtFrom(i), True)
                        subMark(mtxtTo(i), True)
                    Next
                    ' Raised after the reset so listeners redraw the screen as they do after
                    ' Shown.
                    RaiseEvent Frmプリント範囲_Disp_New_Go()
                Case 13
                    sub担当者_Chg()
                Case Else
                    RaiseEvent Frmプリント範囲_Out(n)
            End Select
            mblnChk_Cancel = False
        End Sub

        ''' <summary>Key 13: takes the staff code asked for when the staff master has it.</summary>
        Private Sub sub担当者_Chg()
            ' InputBox returns "" when cancelled, which leaves the staff as it was.
            Dim str担当者 As String = mfnc担当者_Input()
            Dim lng担当者 As Long
            If str担当者 = "" Then
                Exit Sub
            End If
            ' A code that is not a number, or that fncTanto_Check does not accept, only shows the
            ' message; glngIni担当者 is unchanged.
            If Long.TryParse(str担当者, lng担当者) AndAlso gobjTanto.fncTanto_Check(lng担当者) Then
                glngIni担当者 = lng担当者
                ' Header slot 8 shows the code in five digits, so 42 becomes "00042".
                CntHP.mcntHP_NAME(8) = Format(lng担当者, "00000")
                CntHP.mcntHP_Disp()
            Else
                MsgBox("担当者コード " & str担当者 & " は登録されていません。")
            End If
        End Sub

        ''' <summary>Shows Fkey(1 to 24) on the key panel.</summary>
        Public Sub subFkey_Function()
            ' Copying Fkey disables on the panel the keys that subFkey_Go would ignore.
            For i As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        ''' <summary>Lists the company's stores, none ticked, in gFrm店舗選択.</summary>
        Public Sub Sub店舗自由選択()
            Dim dtb As New DataTable
            ' The columns are named CD and NM, as subSEL_Set reads them.
            dtb.Columns.Add("CD", GetType(Integer))
            dtb.Columns.Add("NM", GetType(String))
            ' The company is set on gobjTenpo before it fills dtb.
            gobjTenpo.mintKaisya = gintIni会社
            gobjTenpo.fncSQL_DataTable_Index_Get(dtb)
            gFrm店舗選択.subSEL_Set(dtb)
        End Sub
    End Class
End Namespace
