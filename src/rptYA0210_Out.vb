''' <summary>
''' Unbound report. DataInitialize adds the Fields, FetchData copies one row of gdtbMain into them
''' per call, and the section events add bookmarks and stripes. The row count is read from gdtbMain
''' when the instance is created, so gdtbMain must be filled before New.
''' </summary>
Public Class RptYA0210_Out
    Inherits DataDynamics.ActiveReports.ActiveReport
    '明細行カウンタ
    Dim mintI As Integer = 0
    'ZEBRA印字用カウンタ
    Dim mintZebra As Integer = 1

    '行番号（ダミーの行番号）
    Dim mintGyo As Integer
    '明細行数
    Dim mintDataMax As Integer
    '初期データMAX
    Dim mintDetailMax As Integer = gdtbMain.Rows.Count
    '最大行数
    Dim mintMaxPage As Integer

    Private mintPage As Integer
    Private mbln1LinePrint As Boolean
    '検索条件出力行数
    Private mintSeq As Integer
    '店舗
    Private mintTenpo As Integer
    '初期表示フラグ
    Private mintInitFlag As Integer

    '店舗マスタにアクセスする為の行クラス 
    Private Row_M As DataRow

    ''' <summary>
    ''' InitializeReport must run before anything touches the controls, because every control field
    ''' is Nothing until it fills them.
    ''' </summary>
    Public Sub New()
        ' MyBase.New runs first, and VB then runs the field initializers, before the rest of this
        ' constructor. That is when mintDetailMax reads gdtbMain.Rows.Count, so a gdtbMain that is
        ' Nothing throws NullReferenceException here, before any layout is loaded. Rows added to
        ' gdtbMain after this point are never fetched, because FetchData stops at the count taken
        ' now.
        MyBase.New()
        ' Loads the .rpx and binds every section and control field. The handlers on GrpHDENP and
        ' Detail are attached inside this call, when those WithEvents fields are assigned, so no
        ' report event may fire before it returns.
        InitializeReport()
        ' DataInitialize sets mintGyo to 0 again at the start of each run, together with the
        ' stripe counter.
        mintGyo = 0
    End Sub

    ''' <summary>
    ''' レポートの初期化処理を行います
    ''' </summary>
    Public Sub InitializeReport()
        ' The resource name must match the name the .rpx is embedded under. A mismatch fails here,
        ' before any section exists.
        Me.LoadLayout(Me.GetType, "YA0210.RptYA0210_Out.rpx")
        'セクションへの参照を取得
        Me.PageHeader = DirectCast(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        ' Sections are looked up by name, so each name must match a section in the .rpx exactly.
        Me.GrpHead = DirectCast(Me.Sections("GrpHead"), DataDynamics.ActiveReports.GroupHeader)
        ' Assigning the WithEvents field GrpHDENP is what attaches GrpHDENP_BeforePrint. If this
        ' name does not match a section in the layout, DirectCast receives Nothing and the stripe
        ' reset never runs.
        Me.GrpHDENP = DirectCast(Me.Sections("GrpHDENP"), DataDynamics.ActiveReports.GroupHeader)
        ' Assigning Detail attaches Detail_Format. That handler adds the bookmark and picks the
        ' stripe colour for every detail line, so the detail section must be named exactly Detail
        ' in the layout.
        Me.Detail = DirectCast(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        ' GrpFDENP is the slip footer. Its line, caption label and the three text boxes txtKOSU,
        ' txtDKEI and txtUKEI are bound from it at the end of this method.
        Me.GrpFDENP = DirectCast(Me.Sections("GrpFDENP"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = DirectCast(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = DirectCast(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        '項目名称をコントロールに関連づけます
        'コントロールをフィールドに結び付けます
        Me.Label1 = DirectCast(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        ' Controls are taken by position within their section, so each index must follow the
        ' control order stored in the .rpx. Reordering or adding a control in the designer shifts
        ' every later index. The DirectCast then either throws InvalidCastException or binds the
        ' name to a different control of the same type.
        Me.Label3 = DirectCast(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = DirectCast(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        ' txtPGMID to txtHead are TextBox controls, not Labels. If the designer swaps one of these
        ' for a Label, the cast type here and the field type below must change together.
        Me.txtPGMID = DirectCast(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = DirectCast(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = DirectCast(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtHead = DirectCast(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = DirectCast(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        ' txtPage, txtTotalPage, Label5 and Label6 are the controls DataInitialize rearranges when
        ' gintIniTotalPage is 1. Their indexes must stay in step with the layout, or that code
        ' moves or hides the wrong control.
        Me.txtPage = DirectCast(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = DirectCast(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = DirectCast(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = DirectCast(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' GrpHead controls run from 0 to 80. The search-condition labels are not stored in name
        ' order: lbl4Kara sits at 12 before lbl3Kara at 13, and lbl3From at 18 before lbl4From at
        ' 19. So an index cannot be inferred from a name, only from the layout.
        Me.Line1 = DirectCast(Me.GrpHead.Controls(0), DataDynamics.ActiveReports.Line)
        Me.lblTenpo = DirectCast(Me.GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblTENPOCD = DirectCast(Me.GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = DirectCast(Me.GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lbl1 = DirectCast(Me.GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lbl2 = DirectCast(Me.GrpHead.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lbl3 = DirectCast(Me.GrpHead.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lbl4 = DirectCast(Me.GrpHead.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lbl5 = DirectCast(Me.GrpHead.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lbl6 = DirectCast(Me.GrpHead.Controls(9), DataDynamics.ActiveReports.Label)
        ' The ten condition slots each use four labels: a name label, a From label, a Kara
        ' separator and a To label. Sub検索条件設定 fills them by slot number.
        Me.lbl1Kara = DirectCast(Me.GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = DirectCast(Me.GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = DirectCast(Me.GrpHead.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = DirectCast(Me.GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lbl1From = DirectCast(Me.GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lbl1To = DirectCast(Me.GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lbl2From = DirectCast(Me.GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lbl2To = DirectCast(Me.GrpHead.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lbl3From = DirectCast(Me.GrpHead.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl4From = DirectCast(Me.GrpHead.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl3To = DirectCast(Me.GrpHead.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl4To = DirectCast(Me.GrpHead.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = DirectCast(Me.GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = DirectCast(Me.GrpHead.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl5From = DirectCast(Me.GrpHead.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl6From = DirectCast(Me.GrpHead.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl5To = DirectCast(Me.GrpHead.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl6To = DirectCast(Me.GrpHead.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl7 = DirectCast(Me.GrpHead.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl8 = DirectCast(Me.GrpHead.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = DirectCast(Me.GrpHead.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = DirectCast(Me.GrpHead.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl7From = DirectCast(Me.GrpHead.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl8From = DirectCast(Me.GrpHead.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl7To = DirectCast(Me.GrpHead.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl8To = DirectCast(Me.GrpHead.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl9 = DirectCast(Me.GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl10 = DirectCast(Me.GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = DirectCast(Me.GrpHead.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl9From = DirectCast(Me.GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl10From = DirectCast(Me.GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl9To = DirectCast(Me.GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl10To = DirectCast(Me.GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = DirectCast(Me.GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        ' LineHead sits at 44, between the condition labels and the radio labels. Those radio
        ' labels are again out of numeric order: lbl12 at 45, lbl11 at 46 and lbl13 at 47.
        Me.LineHead = DirectCast(Me.GrpHead.Controls(44), DataDynamics.ActiveReports.Line)
        Me.lbl12 = DirectCast(Me.GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl11 = DirectCast(Me.GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl13 = DirectCast(Me.GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        ' lblH01 to lblH13 take indexes 48 to 60, with lblH13 at 59 ahead of lblH12 at 60. The
        ' texts are assigned by name in sub検索条件設定処理, so only the index here has to follow the
        ' layout.
        Me.lblH01 = DirectCast(Me.GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lblH02 = DirectCast(Me.GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lblH03 = DirectCast(Me.GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lblH04 = DirectCast(Me.GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lblH05 = DirectCast(Me.GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lblH06 = DirectCast(Me.GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lblH07 = DirectCast(Me.GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lblH08 = DirectCast(Me.GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lblH09 = DirectCast(Me.GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lblH10 = DirectCast(Me.GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lblH11 = DirectCast(Me.GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lblH13 = DirectCast(Me.GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lblH12 = DirectCast(Me.GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        ' lblM01 to lblM20 take indexes 61 to 80 in a scattered order. Each line has to be checked
        ' against the layout one by one, not by counting from 61.
        Me.lblM01 = DirectCast(Me.GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lblM02 = DirectCast(Me.GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lblM04 = DirectCast(Me.GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lblM19 = DirectCast(Me.GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lblM17 = DirectCast(Me.GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lblM15 = DirectCast(Me.GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lblM14 = DirectCast(Me.GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lblM13 = DirectCast(Me.GrpHead.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lblM12 = DirectCast(Me.GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lblM11 = DirectCast(Me.GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lblM10 = DirectCast(Me.GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblM09 = DirectCast(Me.GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblM08 = DirectCast(Me.GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblM07 = DirectCast(Me.GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lblM06 = DirectCast(Me.GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lblM05 = DirectCast(Me.GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblM03 = DirectCast(Me.GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblM20 = DirectCast(Me.GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblM18 = DirectCast(Me.GrpHead.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lblM16 = DirectCast(Me.GrpHead.Controls(80), DataDynamics.ActiveReports.Label)
        ' The slip header holds twelve controls, 0 to 11. Detail_Format reads lblSDATE, lblDENP,
        ' lblSIIRE and lblSIIRENm from this section to build the bookmark, so these four must bind
        ' to the intended labels.
        Me.lblSDATE = DirectCast(Me.GrpHDENP.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblDDATE = DirectCast(Me.GrpHDENP.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblKUBNNm = DirectCast(Me.GrpHDENP.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblDENP = DirectCast(Me.GrpHDENP.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE = DirectCast(Me.GrpHDENP.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblSIIRENm = DirectCast(Me.GrpHDENP.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblMAKER = DirectCast(Me.GrpHDENP.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblMAKERNm = DirectCast(Me.GrpHDENP.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblTANTO = DirectCast(Me.GrpHDENP.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblTAXNM = DirectCast(Me.GrpHDENP.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblHAHOU = DirectCast(Me.GrpHDENP.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblTOKUBAI = DirectCast(Me.GrpHDENP.Controls(11), DataDynamics.ActiveReports.Label)
        ' Detail indexes list the size pairs in reverse, from SIZE10/KOSU10 at 8 down to
        ' SIZE01/KOSU01 at 26, following the layout's control order.
        Me.lblHINBAN = DirectCast(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        ' After HINBAN at 0 come BUMON, COLOR, the two prices with their totals, and the total
        ' quantity, at indexes 1 to 7. The twenty size labels come next, then JAN, JANNM, ITAK and
        ' BUMONNM at 28 to 31.
        Me.lblBUMON = DirectCast(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblCOLOR = DirectCast(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblUkin = DirectCast(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblUKEI = DirectCast(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblDKIN = DirectCast(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblDKEI = DirectCast(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblKOSU = DirectCast(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblSIZE10 = DirectCast(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblKOSU10 = DirectCast(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblSIZE09 = DirectCast(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblKOSU09 = DirectCast(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblSIZE08 = DirectCast(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblKOSU08 = DirectCast(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblSIZE07 = DirectCast(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblKOSU07 = DirectCast(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblSIZE06 = DirectCast(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblKOSU06 = DirectCast(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblSIZE05 = DirectCast(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblKOSU05 = DirectCast(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblSIZE04 = DirectCast(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblKOSU04 = DirectCast(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblSIZE03 = DirectCast(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblKOSU03 = DirectCast(Me.Detail.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblSIZE02 = DirectCast(Me.Detail.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblKOSU02 = DirectCast(Me.Detail.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblSIZE01 = DirectCast(Me.Detail.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblKOSU01 = DirectCast(Me.Detail.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblJAN = DirectCast(Me.Detail.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblJANNM = DirectCast(Me.Detail.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblITAK = DirectCast(Me.Detail.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblBUMONNM = DirectCast(Me.Detail.Controls(31), DataDynamics.ActiveReports.Label)
        ' The slip footer holds five controls, 0 to 4. The footer line and its caption come first,
        ' then the three total text boxes.
        Me.Line = DirectCast(Me.GrpFDENP.Controls(0), DataDynamics.ActiveReports.Line)
        Me.Label = DirectCast(Me.GrpFDENP.Controls(1), DataDynamics.ActiveReports.Label)
        Me.txtKOSU = DirectCast(Me.GrpFDENP.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI = DirectCast(Me.GrpFDENP.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtUKEI = DirectCast(Me.GrpFDENP.Controls(4), DataDynamics.ActiveReports.TextBox)
    End Sub
    'セクションへの参照を保持するオブジェクトにアクセスするプロパティを定義します
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    ''' <summary>
    ''' WithEvents lets the Handles clauses for Detail.Format and GrpHDENP.BeforePrint attach. The
    ''' handlers are hooked when InitializeReport assigns these fields, so skipping that assignment
    ''' leaves them unhooked.
    ''' </summary>
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHDENP As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFDENP As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    'レイアウトデザイン上のコントロールを定義します
    Private Label1 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Each declared type must match the control at its index in InitializeReport, or the
    ''' DirectCast there throws.
    ''' </summary>
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' DataInitialize sets this box's SummaryRunning to All when the report has one total page.
    ''' </summary>
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private lblTenpo As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format reads this label's Text, together with lblTENPONM, as the store level of the
    ''' bookmark.
    ''' </summary>
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblM01 As DataDynamics.ActiveReports.Label
    Private lblM02 As DataDynamics.ActiveReports.Label
    Private lblM04 As DataDynamics.ActiveReports.Label
    Private lblM19 As DataDynamics.ActiveReports.Label
    Private lblM17 As DataDynamics.ActiveReports.Label
    Private lblM15 As DataDynamics.ActiveReports.Label
    Private lblM14 As DataDynamics.ActiveReports.Label
    Private lblM13 As DataDynamics.ActiveReports.Label
    Private lblM12 As DataDynamics.ActiveReports.Label
    Private lblM11 As DataDynamics.ActiveReports.Label
    Private lblM10 As DataDynamics.ActiveReports.Label
    Private lblM09 As DataDynamics.ActiveReports.Label
    Private lblM08 As DataDynamics.ActiveReports.Label
    Private lblM07 As DataDynamics.ActiveReports.Label
    Private lblM06 As DataDynamics.ActiveReports.Label
    Private lblM05 As DataDynamics.ActiveReports.Label
    Private lblM03 As DataDynamics.ActiveReports.Label
    Private lblM20 As DataDynamics.ActiveReports.Label
    Private lblM18 As DataDynamics.ActiveReports.Label
    Private lblM16 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format reads this as the order-date level of the bookmark.
    ''' </summary>
    Private lblSDATE As DataDynamics.ActiveReports.Label
    Private lblDDATE As DataDynamics.ActiveReports.Label
    Private lblKUBNNm As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format reads this as the last bookmark level, the slip number.
    ''' </summary>
    Private lblDENP As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format reads this with lblSIIRENm as the supplier level of the bookmark.
    ''' </summary>
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblSIIRENm As DataDynamics.ActiveReports.Label
    Private lblMAKER As DataDynamics.ActiveReports.Label
    Private lblMAKERNm As DataDynamics.ActiveReports.Label
    Private lblTANTO As DataDynamics.ActiveReports.Label
    Private lblTAXNM As DataDynamics.ActiveReports.Label
    Private lblHAHOU As DataDynamics.ActiveReports.Label
    Private lblTOKUBAI As DataDynamics.ActiveReports.Label
    Private lblHINBAN As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblCOLOR As DataDynamics.ActiveReports.Label
    Private lblUkin As DataDynamics.ActiveReports.Label
    Private lblUKEI As DataDynamics.ActiveReports.Label
    Private lblDKIN As DataDynamics.ActiveReports.Label
    Private lblDKEI As DataDynamics.ActiveReports.Label
    Private lblKOSU As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' FetchData resets and sets the Visible property of every SIZE and KOSU label on each call.
    ''' Its rule depends on all twenty of these fields being bound.
    ''' </summary>
    Private lblSIZE10 As DataDynamics.ActiveReports.Label
    Private lblKOSU10 As DataDynamics.ActiveReports.Label
    Private lblSIZE09 As DataDynamics.ActiveReports.Label
    Private lblKOSU09 As DataDynamics.ActiveReports.Label
    Private lblSIZE08 As DataDynamics.ActiveReports.Label
    Private lblKOSU08 As DataDynamics.ActiveReports.Label
    Private lblSIZE07 As DataDynamics.ActiveReports.Label
    Private lblKOSU07 As DataDynamics.ActiveReports.Label
    Private lblSIZE06 As DataDynamics.ActiveReports.Label
    Private lblKOSU06 As DataDynamics.ActiveReports.Label
    Private lblSIZE05 As DataDynamics.ActiveReports.Label
    Private lblKOSU05 As DataDynamics.ActiveReports.Label
    Private lblSIZE04 As DataDynamics.ActiveReports.Label
    Private lblKOSU04 As DataDynamics.ActiveReports.Label
    Private lblSIZE03 As DataDynamics.ActiveReports.Label
    Private lblKOSU03 As DataDynamics.ActiveReports.Label
    Private lblSIZE02 As DataDynamics.ActiveReports.Label
    Private lblKOSU02 As DataDynamics.ActiveReports.Label
    Private lblSIZE01 As DataDynamics.ActiveReports.Label
    Private lblKOSU01 As DataDynamics.ActiveReports.Label
    Private lblJAN As DataDynamics.ActiveReports.Label
    Private lblJANNM As DataDynamics.ActiveReports.Label
    Private lblITAK As DataDynamics.ActiveReports.Label
    Private lblBUMONNM As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private Label As DataDynamics.ActiveReports.Label
    Private txtKOSU As DataDynamics.ActiveReports.TextBox
    Private txtDKEI As DataDynamics.ActiveReports.TextBox
    Private txtUKEI As DataDynamics.ActiveReports.TextBox

    ''' <summary>
    ''' Runs once, before the first FetchData. Every field name FetchData writes is added here
    ''' first.
    ''' </summary>
    Private Sub RptYA0210_Out_DataInitialize _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Me.DataInitialize
        '総頁数が１頁しかない場合
        If gintIniTotalPage = 1 Then
            '移動した総数を表示
            Me.Label6.Left = 9.66
            ' Makes the total-page box run its summary over the whole report instead of resetting.
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            ' The page number and its caption are hidden, so a one-page report shows only the
            ' total. For the same case Label6 is moved to a Left of 9.66 in the layout's units.
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        '検索条件出力設定
        sub検索条件設定処理()

        'フィールドの追加
        Me.Fields.Add("PGMID")
        ' Fields are looked up by string name. Each name FetchData or DataInitialize writes must
        ' be spelled exactly as it is added here.
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")
        ' FetchData fills this as a fixed-width key: store in 5 digits, then SDATE, SIIRE and DENP
        ' in 8 digits each. Example: 12, 1234, 56 and 789 give "00012" & "00001234" & "00000056" &
        ' "00000789", 29 characters. Format pads but never truncates, so the fixed width holds
        ' only while each value fits its digits.
        Me.Fields.Add("DENP_KEY")


        ' TENPO and TENPOCD both receive the same formatted store number, and TENPONM receives the
        ' name looked up from the raw value.
        Me.Fields.Add("TENPO")
        Me.Fields.Add("TENPOCD")
        Me.Fields.Add("TENPONM")
        ' SDATE and NDATE receive text built from integer dates with literal slashes, not Date
        ' values, so any sort or comparison on them is textual.
        Me.Fields.Add("SDATE")
        ' KUBNNM, HAHOU and TOKUBAI receive display text chosen by the row's numeric code in
        ' FetchData, not the code itself.
        Me.Fields.Add("KUBNNM")
        Me.Fields.Add("NDATE")
        Me.Fields.Add("DENP")
        Me.Fields.Add("SIIRE")
        Me.Fields.Add("SIIRENM")
        Me.Fields.Add("MAKER")
        Me.Fields.Add("MAKERNM")
        Me.Fields.Add("HAHOU")
        Me.Fields.Add("TOKUBAI")
        Me.Fields.Add("TANTO")
        Me.Fields.Add("TAXNM")

        Me.Fields.Add("JAN")
        Me.Fields.Add("JANNM")
        ' HINBAN and COLOR are copied from the row as strings. BUMON is formatted with #0, and
        ' BUMONNM is looked up from the raw code.
        Me.Fields.Add("HINBAN")
        Me.Fields.Add("BUMON")
        Me.Fields.Add("BUMONNM")
        Me.Fields.Add("COLOR")
        Me.Fields.Add("ITAK")

        ' The ten size and quantity pairs, numbered 01 to 10, are each filled by one block in
        ' FetchData. A KOSU field is only written when its pair passes the zero check.
        Me.Fields.Add("SIZE01")
        Me.Fields.Add("KOSU01")
        Me.Fields.Add("SIZE02")
        Me.Fields.Add("KOSU02")
        Me.Fields.Add("SIZE03")
        Me.Fields.Add("KOSU03")
        Me.Fields.Add("SIZE04")
        Me.Fields.Add("KOSU04")
        Me.Fields.Add("SIZE05")
        Me.Fields.Add("KOSU05")
        Me.Fields.Add("SIZE06")
        Me.Fields.Add("KOSU06")
        Me.Fields.Add("SIZE07")
        Me.Fields.Add("KOSU07")
        Me.Fields.Add("SIZE08")
        Me.Fields.Add("KOSU08")
        Me.Fields.Add("SIZE09")
        Me.Fields.Add("KOSU09")
        Me.Fields.Add("SIZE10")
        Me.Fields.Add("KOSU10")

        ' KOSU comes from the row's KOSU column. It is also the multiplier for the DKEI and UKEI
        ' line totals.
        Me.Fields.Add("KOSU")

        ' DKIN and UKIN are prints of the row prices after CInt rounding. DKEI and UKEI are
        ' products of KOSU with the unrounded prices, so a total can differ from KOSU times the
        ' printed price.
        Me.Fields.Add("DKIN")
        Me.Fields.Add("DKEI")
        Me.Fields.Add("UKIN")
        Me.Fields.Add("UKEI")

        Me.Fields.Add("TKOSU")
        Me.Fields.Add("TDKEI")
        Me.Fields.Add("TUKEI")


        ' Restarts the stripe counter and the page and line counters for this run.
        mintZebra = 0
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        ' The header fields are set once here. FetchData never writes them, so every detail record
        ' carries the same program id, version, sequence, print time and title.
        Me.Fields("PGMID").Value = gstrPGMID
        ' gstrVER is copied as it is, with no formatting.
        Me.Fields("VER").Value = gstrVER
        ' "#######0" prints the number with no padding or separators and at least one digit.
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The kanji and the colon in the pattern pass through as literal text around the date and
        ' time parts.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' TITLE takes gHeaderTitle as it stands at the moment the run starts.
        Me.Fields("TITLE").Value = gHeaderTitle

        ' The store heading takes mstrHeaderNm1 of header entry 1; the column headings further on
        ' take Nm3 onward from the same entry.
        lblTenpo.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm1

        'プログレスバー用
        gcntFP.mcntFPintPbar(0) = mintDetailMax

    End Sub

    ''' <summary>
    ''' Each call reads gdtbMain.Rows(mintI), writes every per-row field, advances mintI and returns
    ''' EOF = False. With 3 rows, the calls see mintI at 0, 1 and 2 and each returns a record; the
    ''' fourth call sets EOF. The end is set by mintDetailMax, taken at construction, not by the
    ''' live row count.
    ''' </summary>
    Private Sub RptYA0210_Out_FetchData(ByVal sender As System.Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        '最後の行まで来たら処理は終了
        If mintI > mintDetailMax - 1 Then
            ' Leaving here skips Rows(mintI), which would be past the last row.
            eArgs.EOF = True
            ' Returning here leaves mintI unchanged, so any later call reports EOF again rather
            ' than reading further.
            Exit Sub
        End If

        '店舗マスタの行クラス
        Row_M = gdtbMain.Rows(mintI)

        '※店舗コードは左詰ではいってる
        Me.Fields("TENPO").Value = Format(CInt(Row_M("TENPO")), "####0")
        ' The same store number goes into a second field for the second control that shows it.
        Me.Fields("TENPOCD").Value = Format(CInt(Row_M("TENPO")), "####0") '２行に分ける（店舗CD）

        ' The lookup receives the raw TENPO value, while the printed code above is the
        ' CInt-converted number formatted with ####0.
        Me.Fields("TENPONM").Value = FncTenpo_Nm_Get(Row_M("TENPO"))
        'データを設定します

        'テンプレートデータキーのセット
        Me.Fields("DENP_KEY").Value = Format( _
                    CInt(Row_M("TENPO")), "00000") _
                    & Format(CInt(Row_M("SDATE")), "00000000" _
                    ) & Format(CInt(Row_M("SIIRE")), "00000000" _
                    ) & Format(CInt(Row_M("DENP")), "00000000" _
                    )

        ' "0000/00/00" lays out the integer's digits with literal slashes: 12345678 gives
        ' "1234/56/78". A 7-digit value gets a leading zero.
        Me.Fields("SDATE").Value = Format(CInt(Row_M("SDATE")), "0000/00/00")
        ' NDATE follows the SDATE rule, so it too must hold a value CInt can convert. DBNull or
        ' non-numeric text throws InvalidCastException and stops the fetch.
        Me.Fields("NDATE").Value = Format(CInt(Row_M("NDATE")), "0000/00/00")

        ' Only codes 1 and 2 set KUBNNM. Field values persist between fetches, so any other code
        ' leaves the previous row's text in place. HAHOU (0 to 2) and TOKUBAI (0 to 1) below
        ' behave the same way.
        Select Case CInt(Row_M("KUBN"))
            Case 1
                Me.Fields("KUBNNM").Value = "仕入"
            Case 2
                Me.Fields("KUBNNM").Value = "返品"
        End Select

        ' "#0" shows at least one digit and no separators: 0 gives "0" and 12345 gives "12345".
        Me.Fields("DENP").Value = Format(CInt(Row_M("DENP")), "#0")
        ' SIIRE prints with no padding here, while DENP_KEY above holds the same value padded to 8
        ' digits.
        Me.Fields("SIIRE").Value = Format(CInt(Row_M("SIIRE")), "#0")
        ' fncSiire_Nm_Get receives the untouched row value, not the formatted text.
        Me.Fields("SIIRENM").Value = fncSiire_Nm_Get(Row_M("SIIRE"))
        Me.Fields("MAKER").Value = Format(CInt(Row_M("MAKER")), "#0")
        ' The maker name, like the supplier name, is looked up from the raw row value.
        Me.Fields("MAKERNM").Value = fncMaker_Nm_Get(Row_M("MAKER"))


        ' CInt also converts numeric text, so a column holding digits as strings works here.
        ' Non-numeric text throws.
        Select Case CInt(Row_M("HAHOU"))
            Case 0
                Me.Fields("HAHOU").Value = "伝票"
            Case 1
                Me.Fields("HAHOU").Value = "ＪＣＡ"
            Case 2
                Me.Fields("HAHOU").Value = "ＦＡＸ"
        End Select

        ' Code 0 writes an empty string explicitly. A row without 特売 that follows a 特売 row
        ' therefore prints blank.
        Select Case CInt(Row_M("TOKUBAI"))
            Case 0
                Me.Fields("TOKUBAI").Value = ""
            Case 1
                Me.Fields("TOKUBAI").Value = "特売"
        End Select

        ' TANTO prints as a plain integer with no padding or separators.
        Me.Fields("TANTO").Value = Format(CInt(Row_M("TANTO")), "#0")

        ' Cleared first so that a supplier fnc仕入先_get does not find prints blank instead of the
        ' previous row's tax type.
        Me.Fields("TAXNM").Value = ""
        'SOUGAKUの取得
        With gobjSIIRE
            ' gobjSIIRE is shared, and clearing it first keeps values from the previous lookup out
            ' of this one. The lookup runs once per detail line, not once per slip.
            .sub_Clear_All()
            ' The company code and the row's supplier code form the lookup key and go into entry 0
            ' before fnc仕入先_get runs.
            .mudtSIIRE(0).mintKAISYA = gintIni会社
            ' The row value is assigned through implicit conversion, so a code that cannot convert
            ' throws here.
            .mudtSIIRE(0).mintCD = Row_M("SIIRE")
            ' If the lookup returns False, TAXNM keeps the empty string set above, and no tax
            ' wording prints for that line.
            If .fnc仕入先_get Then
                '総額
                If .mudtSIIRE(0).mintSOUGAKU = 1 Then
                    ' Only mintSOUGAKU = 1 selects 総額仕入. Any other value, 0 included, takes the
                    ' Else branch and prints 外税仕入.
                    Me.Fields("TAXNM").Value = "総額仕入"
                Else
                    Me.Fields("TAXNM").Value = "外税仕入"
                End If
            End If
        End With
        ' CStr on DBNull throws, so HINBAN and COLOR must not be null.
        Me.Fields("HINBAN").Value = CStr(Row_M("HINBAN"))
        ' BUMON prints formatted with #0, while fncBumon_Nm_Get on the next line receives the raw
        ' value.
        Me.Fields("BUMON").Value = Format(CInt(Row_M("BUMON")), "#0")
        Me.Fields("BUMONNM").Value = fncBumon_Nm_Get(Row_M("BUMON"))
        ' Like HINBAN, COLOR is printed exactly as stored, with no trimming or padding.
        Me.Fields("COLOR").Value = CStr(Row_M("COLOR"))

        ' Only ITAK = 1 prints 委託; any other number prints blank.
        If CInt(Row_M("ITAK")) = 1 Then
            ' Any ITAK value other than 1 takes the Else branch below, which writes an empty
            ' string so no earlier 委託 carries over.
            Me.Fields("ITAK").Value = "委託"
        Else
            Me.Fields("ITAK").Value = ""
        End If

        'フィールドの読み込み元設定
        lblSIZE01.Visible = False
        ' All twenty size and quantity labels are hidden first, because a control keeps the
        ' Visible state the previous row left it in. The blocks below then show only what this row
        ' needs.
        lblKOSU01.Visible = False
        lblSIZE02.Visible = False
        lblKOSU02.Visible = False
        lblSIZE03.Visible = False
        lblKOSU03.Visible = False
        lblSIZE04.Visible = False
        lblKOSU04.Visible = False
        lblSIZE05.Visible = False
        lblKOSU05.Visible = False
        lblSIZE06.Visible = False
        lblKOSU06.Visible = False
        lblSIZE07.Visible = False
        lblKOSU07.Visible = False
        lblSIZE08.Visible = False
        lblKOSU08.Visible = False
        lblSIZE09.Visible = False
        lblKOSU09.Visible = False
        lblSIZE10.Visible = False
        lblKOSU10.Visible = False


        ' Every size label is made visible again right after the reset, so the hide-all step only
        ' affects the quantity labels.
        lblSIZE01.Visible = True
        Me.Fields("SIZE01").Value = fncSize_Nm_Get(Row_M("SIZE01"))
        ' VB And evaluates both sides, so KOSU01 must convert with CInt even when the size code is
        ' 0. The quantity label stays hidden only when the size code and the quantity are both 0.
        ' A size with quantity 0 prints "0", and a quantity under size code 0 still prints.
        If CInt(Row_M("SIZE01")) = 0 And CInt(Row_M("KOSU01")) = 0 Then
            'そのまま
        Else
            ' When the label stays hidden, the KOSU01 field keeps a value written for an earlier
            ' row, but that value does not print.
            lblKOSU01.Visible = True
            ' Per-size quantities use thousands separators, so 1500 prints as "1,500". A negative
            ' quantity keeps its minus sign.
            Me.Fields("KOSU01").Value = Format(CInt(Row_M("KOSU01")), "#,##0")
        End If
        ' Pairs 02 to 10 repeat the pair 01 rule exactly. A change to that rule has to be made in
        ' all ten blocks.
        lblSIZE02.Visible = True
        Me.Fields("SIZE02").Value = fncSize_Nm_Get(Row_M("SIZE02"))
        If CInt(Row_M("SIZE02")) = 0 And CInt(Row_M("KOSU02")) = 0 Then
            'そのまま
        Else
            lblKOSU02.Visible = True
            Me.Fields("KOSU02").Value = Format(CInt(Row_M("KOSU02")), "#,##0")
        End If
        lblSIZE03.Visible = True
        Me.Fields("SIZE03").Value = fncSize_Nm_Get(Row_M("SIZE03"))
        If CInt(Row_M("SIZE03")) = 0 And CInt(Row_M("KOSU03")) = 0 Then
            'そのまま
        Else
            lblKOSU03.Visible = True
            Me.Fields("KOSU03").Value = Format(CInt(Row_M("KOSU03")), "#,##0")
        End If
        lblSIZE04.Visible = True
        Me.Fields("SIZE04").Value = fncSize_Nm_Get(Row_M("SIZE04"))
        If CInt(Row_M("SIZE04")) = 0 And CInt(Row_M("KOSU04")) = 0 Then
            'そのまま
        Else
            lblKOSU04.Visible = True
            Me.Fields("KOSU04").Value = Format(CInt(Row_M("KOSU04")), "#,##0")
        End If
        lblSIZE05.Visible = True
        Me.Fields("SIZE05").Value = fncSize_Nm_Get(Row_M("SIZE05"))
        If CInt(Row_M("SIZE05")) = 0 And CInt(Row_M("KOSU05")) = 0 Then
            'そのまま
        Else
            lblKOSU05.Visible = True
            Me.Fields("KOSU05").Value = Format(CInt(Row_M("KOSU05")), "#,##0")
        End If
        lblSIZE06.Visible = True
        Me.Fields("SIZE06").Value = fncSize_Nm_Get(Row_M("SIZE06"))
        If CInt(Row_M("SIZE06")) = 0 And CInt(Row_M("KOSU06")) = 0 Then
            'そのまま
        Else
            lblKOSU06.Visible = True
            Me.Fields("KOSU06").Value = Format(CInt(Row_M("KOSU06")), "#,##0")
        End If
        lblSIZE07.Visible = True
        Me.Fields("SIZE07").Value = fncSize_Nm_Get(Row_M("SIZE07"))
        If CInt(Row_M("SIZE07")) = 0 And CInt(Row_M("KOSU07")) = 0 Then
            'そのまま
        Else
            lblKOSU07.Visible = True
            Me.Fields("KOSU07").Value = Format(CInt(Row_M("KOSU07")), "#,##0")
        End If
        lblSIZE08.Visible = True
        Me.Fields("SIZE08").Value = fncSize_Nm_Get(Row_M("SIZE08"))
        If CInt(Row_M("SIZE08")) = 0 And CInt(Row_M("KOSU08")) = 0 Then
            'そのまま
        Else
            lblKOSU08.Visible = True
            Me.Fields("KOSU08").Value = Format(CInt(Row_M("KOSU08")), "#,##0")
        End If
        lblSIZE09.Visible = True
        Me.Fields("SIZE09").Value = fncSize_Nm_Get(Row_M("SIZE09"))
        If CInt(Row_M("SIZE09")) = 0 And CInt(Row_M("KOSU09")) = 0 Then
            'そのまま
        Else
            lblKOSU09.Visible = True
            Me.Fields("KOSU09").Value = Format(CInt(Row_M("KOSU09")), "#,##0")
        End If
        lblSIZE10.Visible = True
        Me.Fields("SIZE10").Value = fncSize_Nm_Get(Row_M("SIZE10"))
        ' Example for pair 10: SIZE10 = 0 with KOSU10 = 0 leaves lblKOSU10 hidden. SIZE10 = 0 with
        ' KOSU10 = 3 shows "3", and SIZE10 = 5 with KOSU10 = 0 shows "0".
        If CInt(Row_M("SIZE10")) = 0 And CInt(Row_M("KOSU10")) = 0 Then
            'そのまま
        Else
            lblKOSU10.Visible = True
            Me.Fields("KOSU10").Value = Format(CInt(Row_M("KOSU10")), "#,##0")
        End If

        ' "#,##0" adds thousands separators and always shows at least one digit: 1234 gives
        ' "1,234" and 0 gives "0".
        Me.Fields("KOSU").Value = Format(CInt(Row_M("KOSU")), "#,##0")

        ' CInt rounds halves to the nearest even number, so a price of 1,500.5 prints as "1,500"
        ' and 1,501.5 as "1,502". DKEI below multiplies the unrounded value.
        Me.Fields("DKIN").Value = Format(CInt(Row_M("DKIN")), "#,##0")
        ' Line totals are computed here as KOSU × DKIN, not read from the row, as an exact Decimal
        ' rounded only when printed. Example: 12 × 1,500.4 = 18,004.8 prints as "18,005".
        Me.Fields("DKEI").Value = Format(CDec(Row_M("KOSU")) * CDec(Row_M("DKIN")), "#,##0")
        ' UKIN is rounded by CInt in the same way as DKIN, while UKEI uses the unrounded price.
        Me.Fields("UKIN").Value = Format(CInt(Row_M("UKIN")), "#,##0")
        ' Same rule as DKEI, using the selling price UKIN: 12 × 2,000 = 24,000 prints as "24,000".
        Me.Fields("UKEI").Value = Format(CDec(Row_M("KOSU")) * CDec(Row_M("UKIN")), "#,##0")

        'データの移動
        mintI += 1

        'プログレスバー用
        gcntFP.mcntFPintPbar(1) = mintI
        ' mcntFPintPbar(1) holds the rows done and mcntFPintPbar(0) the total set in
        ' DataInitialize. This call redraws the progress after each row, so it runs once per
        ' fetched record.
        gcntFP.cntsubFP_Disp(6)

        '継続処理
        eArgs.EOF = False

    End Sub


    ''' <summary>
    ''' The bookmark text is read from the header labels, which hold the current store and slip when
    ''' the detail formats. The backslashes split it into nested levels: store, order date,
    ''' supplier, slip number.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        'ブックマーク設定
        Me.Detail.AddBookmark("(店舗：" & Me.lblTENPOCD.Text & ")" & Me.lblTENPONM.Text & "\(発注日付：" & Me.lblSDATE.Text & ")\(発注先：" & Me.lblSIIRE.Text & ")" & Me.lblSIIRENm.Text & "\(伝票番号：" & Me.lblDENP.Text & ")")

        '背景色
        If mintZebra Mod 2 = 0 Then
            ' When GrpHDENP_BeforePrint has just set the counter to 1, the next detail is odd and
            ' gets WhiteSmoke, and the one after gets White, alternating from there.
            Detail.BackColor = System.Drawing.Color.White
        Else
            Detail.BackColor = System.Drawing.Color.WhiteSmoke
        End If
        ' The increment comes after the colour choice, so consecutive detail lines alternate
        ' between the two colours.
        mintZebra += 1
    End Sub

    ''' <summary>
    ''' Runs once per slip header, ahead of that slip's detail lines, and restarts the stripe
    ''' pattern. Without it the stripes would carry on across slips.
    ''' </summary>
    Private Sub GrpHDENP_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpHDENP.BeforePrint
        'ZEBRA印字用カウンタの初期
        mintZebra = 1

    End Sub


    ''' <summary>
    '''     検索条件情報を設定します。
    ''' </summary>
    Private Sub sub検索条件設定処理()
        ' Collects the chosen search conditions into a table, sorts them by POSY, and fills up to
        ' ten header slots. It then sets the three radio-choice labels and the column headings.
        Dim dtbTitle As New System.Data.DataTable
        ' intMax is passed ByRef so that Sub検索条件格納 can raise it by one for each row it adds.
        Dim intMax As Integer
        ' The text uses DataView sort syntax. With no ASC or DESC it sorts ascending, and the
        ' surrounding spaces do not affect the column match.
        Dim strSort As String = " POSY "
        Dim drwData As DataRowView
        ' This table receives the POSY-ordered copy that later replaces dtbTitle.
        Dim dtbtitle_New As DataTable

        'タイトル行テーブル初期設定
        Call subdtbTitle_New_Set(dtbTitle)

        ' Starts at -1 so that after n rows have been added intMax equals n - 1, the index of the
        ' last row and the upper bound Sub検索条件設定 loops to. Example: three conditions leave intMax
        ' = 2.
        intMax = -1

        'タイトル行テーブル追加
        Call Sub検索条件格納(dtbTitle, intMax)

        '表示順に並び替え
        With dtbTitle.DefaultView
            ' Clone copies only the columns. Rows are imported in DefaultView order because
            ' Sub検索条件設定 reads dtbTitle.Rows(i), and Rows keeps insertion order whatever the view's
            ' Sort says. Without this copy the conditions would print in the order of the item
            ' loop, not by POSY.
            dtbtitle_New = dtbTitle.Clone

            .Sort = strSort

            ' Enumerating DefaultView yields rows in the sorted order. ImportRow copies each row's
            ' values into dtbtitle_New, which has the same columns because of Clone.
            For Each drwData In dtbTitle.DefaultView
                dtbtitle_New.ImportRow(drwData.Row)
            Next

            ' The old table's rows are cleared before the local variable is pointed at the sorted
            ' copy, so only the sorted rows remain in use.
            dtbTitle.Clear()

        End With
        dtbTitle = dtbtitle_New

        'タイトル行へデータ出力
        Call Sub検索条件設定(dtbTitle, intMax)

        ' This drops only the local reference. The header labels already hold their text.
        dtbTitle = Nothing

        ' Radio group 2 goes to lbl11, group 1 to lbl12 and group 3 to lbl13. The text is the
        ' group name, two spaces, then the chosen option's name. A type outside 1 to 8 leaves the
        ' label visible with its layout text.
        If gudtラジオボックス項目Data(2).mintFlag = 1 Then
            '帳票出力
            Me.lbl11.Visible = True

            ' gintRbn2_Type chooses which of the eight option names follows the group name.
            Select Case gintRbn2_Type
                Case 1
                    ' Example: if the group name is A and option 1's name is B, lbl11 reads "A
                    ' B", with exactly two spaces from Space(2).
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm1
                Case 2
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm2
                Case 3
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm3
                Case 4
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm4
                Case 5
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm5
                Case 6
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm6
                Case 7
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm7
                Case 8
                    Me.lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm8
            End Select
        End If


        ' When group 1's flag is not 1, nothing here touches lbl12, so it keeps the text and
        ' visibility it has in the layout.
        If gudtラジオボックス項目Data(1).mintFlag = 1 Then
            '帳票出力
            Me.lbl12.Visible = True
            Select Case gintRbn1_Type
                Case 1
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm1
                Case 2
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm2
                Case 3
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm3
                Case 4
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm4
                Case 5
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm5
                Case 6
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm6
                Case 7
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm7
                Case 8
                    Me.lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm8
            End Select
        End If


        ' Group 3 follows the same rule for lbl13: it is updated only when its flag is 1 and
        ' gintRbn3_Type is between 1 and 8.
        If gudtラジオボックス項目Data(3).mintFlag = 1 Then
            '帳票出力
            Me.lbl13.Visible = True
            Select Case gintRbn3_Type
                Case 1
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm1
                Case 2
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm2
                Case 3
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm3
                Case 4
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm4
                Case 5
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm5
                Case 6
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm6
                Case 7
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm7
                Case 8
                    Me.lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm8
            End Select
        End If


        ' Headings are offset by two: lblH01 takes mstrHeaderNm3 and lblH13 takes mstrHeaderNm15.
        ' lblM01 to lblM20 take mstrHeaderNm1 to mstrHeaderNm20 of entry 2.
        lblH01.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm3
        ' Header entry 1's Nm1 is used for lblTenpo in DataInitialize, and Nm2 is not read by any
        ' of these labels.
        lblH02.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm4
        lblH03.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm5
        lblH04.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm6
        lblH05.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm7
        lblH06.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm8
        lblH07.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm9
        lblH08.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm10
        lblH09.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm11
        lblH10.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm12
        lblH11.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm13
        lblH12.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm14
        lblH13.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm15

        ' Entry 2 maps straight across, NmN to lblMN, unlike the offset of two used for the lblH
        ' labels.
        lblM01.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm1
        lblM02.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm2
        lblM03.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm3
        lblM04.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm4
        lblM05.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm5
        lblM06.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm6
        lblM07.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm7
        lblM08.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm8
        lblM09.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm9
        lblM10.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm10
        lblM11.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm11
        lblM12.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm12
        lblM13.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm13
        lblM14.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm14
        lblM15.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm15
        lblM16.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm16
        lblM17.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm17
        lblM18.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm18
        lblM19.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm19
        lblM20.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm20


    End Sub

    ''' <summary>
    '''     タイトル行テーブル初期設定処理
    ''' </summary>
    ''' <param name="dtbTitle">[intMax]タイトル行が格納されるテーブル(ByRef)</param>
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)
        ' Meant for a new table. Clear removes rows only, so calling this twice on one table
        ' throws on the duplicate column names.
        With dtbtitle

            'データテーブル初期化
            Call .Clear()

            '各テーブルカラムに型を作成
            Call .Columns.Add("NAME", System.Type.GetType("System.String"))
            ' Int32 makes the POSY sort numeric, so 2, 9 and 10 come out in that order. As text
            ' they would sort as 10, 2, 9.
            Call .Columns.Add("POSY", System.Type.GetType("System.Int32"))
            Call .Columns.Add("FROM", System.Type.GetType("System.String"))
            ' The column is named "To" but the rows write drw("TO"). DataRow falls back to a
            ' case-insensitive match when no exact name exists, so both spellings reach this one
            ' column.
            Call .Columns.Add("To", System.Type.GetType("System.String"))
            ' TOFLAG decides in Sub検索条件設定 whether the separator and To label are shown. Only the
            ' value 1 shows them.
            Call .Columns.Add("TOFLAG", System.Type.GetType("System.Int32"))

            'データテーブル初期設定
            .Columns("NAME").DefaultValue = ""
            ' NewRow applies these defaults to any column a row never writes. The store row added
            ' because gintIni処理店舗 is not 99999, and a date row whose To box is hidden, both end
            ' with TO "" and TOFLAG 0. CInt(drw("TOFLAG")) therefore reads 0 and never DBNull.
            .Columns("POSY").DefaultValue = 0
            .Columns("FROM").DefaultValue = ""
            .Columns("To").DefaultValue = ""
            .Columns("TOFLAG").DefaultValue = 0
        End With

    End Sub

    ''' <summary>
    '''     検索条件格納設定処理
    ''' </summary>
    ''' <param name="dtbTItle">[IN]    </param>
    ''' <param name="intMax">  [OUT]条件数(ref)</param>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intMax As Integer)

        Dim drw As DataRow
        Dim i As Integer

        ' Items 1 to 23 are fixed slots in gFrmプリント範囲.gudt項目Data. Each adds a row only when its
        ' flag is 1, and some also on flag 10 or 11. intMax grows by one per added row, so it always
        ' holds the last row index.
        For i = 1 To 23
            ' gFrmプリント範囲 is the shared print-range form. Its text boxes are read as they stand
            ' when the report is built, so the form must still hold the chosen values at that
            ' point.
            With gFrmプリント範囲
                Select Case i
                    Case 1 '店舗
                        ' The store row is added when its flag is 1 or when gintIni処理店舗 is not
                        ' 99999. In the second case only From is stored. A flag of 10 or 11 together
                        ' with a value other than 99999 adds both this row and the one below.
                        If .gudt項目Data(i).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            ' intMax rises just before each NewRow, so it always names the index
                            ' the new row will take once it is added.
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            ' Asterisks are removed from the item name before it is printed.
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            ' From is the store From box text, even when only gintIni処理店舗 caused
                            ' the row to be added.
                            drw("FROM") = gFrmプリント範囲.txt店舗From.Text
                            ' With 99999 both store boxes are recorded with the item's TOFLAG. Any
                            ' other value records no To, so the column defaults leave TO "" and
                            ' TOFLAG 0 and only the From part prints.
                            If gintIni処理店舗 = 99999 Then
                                drw("TO") = gFrmプリント範囲.txt店舗To.Text
                                drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            End If

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                        ' This check is separate from the one above, so a flag of 10 or 11
                        ' combined with a gintIni処理店舗 other than 99999 adds two store rows, both
                        ' with the same POSY.
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            ' 自由選択 takes the place of the range text, and TOFLAG 0 keeps the
                            ' separator and To label from showing.
                            drw("FROM") = "自由選択"
                            drw("TO") = ""
                            drw("TOFLAG") = 0
                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    ' Case 2 takes From and To from the year-month boxes and uses the item's own
                    ' TOFLAG. Its flag value is never tested.
                    Case 2 '年月
                        ' This item is keyed on the year-month label's visibility on the form, not
                        ' on the item flag.
                        If gFrmプリント範囲.lbl年月.Visible Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = gFrmプリント範囲.txt年月From.Text
                            drw("TO") = gFrmプリント範囲.txt年月To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If


                    ' Case 3 adds a row only on flag 1. Flags 10 and 11 add nothing for this item.
                    Case 3
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' To is recorded only while the To box is visible on the form;
                            ' otherwise only From prints.
                            If gFrmプリント範囲.txt日付To.Visible Then
                                drw("TO") = gFrmプリント範囲.txt日付To.Text
                                drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            End If

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    ' Cases 4 and 5 read the two classification range boxes and, like case 3,
                    ' respond only to flag 1.
                    Case 4 '大分類
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt大分類From.Text
                            drw("TO") = gFrmプリント範囲.txt大分類To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 5 '中分類
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt分類From.Text
                            drw("TO") = gFrmプリント範囲.txt分類To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    ' Case 6 reads the 部門 boxes. Like cases 1, 7, 8 and 19, it also reacts to
                    ' flags 10 and 11.
                    Case 6
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt部門From.Text
                            drw("TO") = gFrmプリント範囲.txt部門To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                        ' Flags 10 and 11 print the fixed text 自由選択 with no range, in place of
                        ' From and To.
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = "自由選択"
                            drw("TO") = ""
                            drw("TOFLAG") = 0
                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    ' A flag of 1 and a flag of 10 or 11 cannot both hold, so case 7 adds at most
                    ' one of its two rows.
                    Case 7
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            drw("TO") = gFrmプリント範囲.txt仕入先To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = "自由選択"
                            drw("TO") = ""
                            drw("TOFLAG") = 0
                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    ' Case 8 works like case 7 but takes its range from the メーカー boxes.
                    Case 8
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            drw("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = "自由選択"
                            drw("TO") = ""
                            drw("TOFLAG") = 0
                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If
                    ' Cases 9 to 18 each copy one pair of range boxes when their flag is 1, and
                    ' ignore every other flag value.
                    Case 9
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt商品From.Text
                            drw("TO") = gFrmプリント範囲.txt商品To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 10
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt得意先From.Text
                            drw("TO") = gFrmプリント範囲.txt得意先To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 11
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt担当者From.Text
                            drw("TO") = gFrmプリント範囲.txt担当者To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 12
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            drw("TO") = gFrmプリント範囲.txtクラスTo.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 13
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = gFrmプリント範囲.txt委託From.Text
                            drw("TO") = gFrmプリント範囲.txt委託To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If
                    Case 14
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            drw("TO") = gFrmプリント範囲.txtレポートTo.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 15
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            drw("TO") = gFrmプリント範囲.txtレジTo.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 16
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txt品番From.Text
                            drw("TO") = gFrmプリント範囲.txt品番to.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If
                    Case 17
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            drw("TO") = gFrmプリント範囲.txtカラーTo.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If
                    Case 18
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")


                            drw("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            drw("TO") = gFrmプリント範囲.txtサイズTo.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If
                    ' Case 19 is the last item that also reacts to flags 10 and 11 with a 自由選択
                    ' row.
                    Case 19 '季節
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            drw("FROM") = gFrmプリント範囲.txt季節From.Text
                            drw("TO") = gFrmプリント範囲.txt季節To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            drw("FROM") = "自由選択"
                            drw("TO") = ""
                            drw("TOFLAG") = 0
                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If
                    ' Cases 20 to 23 read the four day-range box pairs and respond only to flag 1.
                    Case 20
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            drw("FROM") = gFrmプリント範囲.txt年月日From.Text
                            drw("TO") = gFrmプリント範囲.txt年月日To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 21
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            drw("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            drw("TO") = gFrmプリント範囲.txt年月日２To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                    Case 22
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            drw("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            drw("TO") = gFrmプリント範囲.txt年月日３To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If


                    ' Item 23 is the last one. Any gudt項目Data entry above 23 is never read by this
                    ' loop.
                    Case 23
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intMax = intMax + 1
                            drw = dtbTitle.NewRow

                            'タイトル行取り込み
                            drw("POSY") = .gudt項目Data(i).mintPosY
                            drw("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            drw("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            drw("TO") = gFrmプリント範囲.txt年月日４To.Text
                            drw("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            'ﾃｰﾌﾞﾙへ追加
                            dtbTitle.Rows.Add(drw)
                        End If

                End Select
            End With
        Next i

    End Sub

    ''' <summary>
    '''     タイトル行設定処理
    ''' </summary>
    ''' <param name="dtbTItle">[IN]タイトル行が格納されているテーブル</param>
    ''' <param name="intmax">[IN]タイトル行数</param>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        Dim drw As DataRow
        Dim i As Integer

        ' i runs from 0 to intmax, the last row index. With no conditions intmax stays -1 and the
        ' loop does not run. Only indexes 0 to 9 have label slots, so an eleventh or later
        ' condition is read but never shown.
        For i = 0 To intmax
            ' Rows are in ascending POSY order because of the import in sub検索条件設定処理.
            drw = dtbTitle.Rows(i)

            ' Index i fills slot i + 1: row 0 goes to lbl1, lbl1From and lbl1To, and row 9 goes to
            ' lbl10 and its partners.
            Select Case i
                Case 0
                    ' TOFLAG 1 shows the separator and the To label. These slots are only ever
                    ' made visible here, never hidden, so any slot not reached keeps its layout
                    ' visibility.
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl1Kara.Visible = True
                        Me.lbl1To.Visible = True
                        ' drw("TO") is an Object assigned to Text through implicit conversion. TO
                        ' defaults to "", so a row that never set it still converts.
                        Me.lbl1To.Text = drw("TO")
                    End If
                    ' Name and From are written whatever TOFLAG holds, so every listed condition
                    ' shows at least its name and From value.
                    Me.lbl1.Visible = True
                    Me.lbl1From.Visible = True
                    Me.lbl1.Text = drw("NAME")
                    Me.lbl1From.Text = drw("FROM")

                ' Slots 2 to 10 repeat the slot 1 logic, each with its own four labels.
                Case 1
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl2Kara.Visible = True
                        Me.lbl2To.Visible = True
                        Me.lbl2To.Text = drw("TO")
                    End If
                    Me.lbl2.Visible = True
                    Me.lbl2From.Visible = True
                    Me.lbl2.Text = drw("NAME")
                    Me.lbl2From.Text = drw("FROM")

                Case 2
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl3Kara.Visible = True
                        Me.lbl3To.Visible = True
                        Me.lbl3To.Text = drw("TO")
                    End If
                    Me.lbl3.Visible = True
                    Me.lbl3From.Visible = True
                    Me.lbl3.Text = drw("NAME")
                    Me.lbl3From.Text = drw("FROM")

                Case 3
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl4Kara.Visible = True
                        Me.lbl4To.Visible = True
                        Me.lbl4To.Text = drw("TO")
                    End If
                    Me.lbl4.Visible = True
                    Me.lbl4From.Visible = True
                    Me.lbl4.Text = drw("NAME")
                    Me.lbl4From.Text = drw("FROM")

                Case 4
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl5Kara.Visible = True
                        Me.lbl5To.Visible = True
                        Me.lbl5To.Text = drw("TO")
                    End If
                    Me.lbl5.Visible = True
                    Me.lbl5From.Visible = True
                    Me.lbl5.Text = drw("NAME")
                    Me.lbl5From.Text = drw("FROM")

                Case 5
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl6Kara.Visible = True
                        Me.lbl6To.Visible = True
                        Me.lbl6To.Text = drw("TO")
                    End If
                    Me.lbl6.Visible = True
                    Me.lbl6From.Visible = True
                    Me.lbl6.Text = drw("NAME")
                    Me.lbl6From.Text = drw("FROM")

                Case 6
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl7Kara.Visible = True
                        Me.lbl7To.Visible = True
                        Me.lbl7To.Text = drw("TO")
                    End If
                    Me.lbl7.Visible = True
                    Me.lbl7From.Visible = True
                    Me.lbl7.Text = drw("NAME")
                    Me.lbl7From.Text = drw("FROM")

                Case 7
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl8Kara.Visible = True
                        Me.lbl8To.Visible = True
                        Me.lbl8To.Text = drw("TO")
                    End If
                    Me.lbl8.Visible = True
                    Me.lbl8From.Visible = True
                    Me.lbl8.Text = drw("NAME")
                    Me.lbl8From.Text = drw("FROM")

                Case 8
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl9Kara.Visible = True
                        Me.lbl9To.Visible = True
                        Me.lbl9To.Text = drw("TO")
                    End If
                    Me.lbl9.Visible = True
                    Me.lbl9From.Visible = True
                    Me.lbl9.Text = drw("NAME")
                    Me.lbl9From.Text = drw("FROM")

                ' Example: twelve conditions give intmax = 11. Rows 0 to 9 fill the ten slots, and
                ' rows 10 and 11 fall through this Select without effect.
                Case 9
                    If CInt(drw("TOFLAG")) = 1 Then
                        Me.lbl10Kara.Visible = True
                        Me.lbl10To.Visible = True
                        Me.lbl10To.Text = drw("TO")
                    End If
                    Me.lbl10.Visible = True
                    Me.lbl10From.Visible = True
                    Me.lbl10.Text = drw("NAME")
                    Me.lbl10From.Text = drw("FROM")

            End Select

        Next i

    End Sub

End Class
