''' <summary>
''' Runs the order monitor screen. Load opens or reuses the shared database connection, copies
''' settings into globals, reads the screen layout XML (writing a default file when none exists) and
''' creates the working DataTables. Shown sets up the shared print-range form, wires its events to
''' the handlers here and shows it modally, then closes this form when that dialog returns. Function
''' keys 5 to 8 go through Fncデータ取得実行, which has the monitor-detail form fetch rows, folds one row
''' per size into one gdtbMain row per slip line, sorts and filters them, and then hands them to
''' preview, print, PDF or CSV output. State passes through module-level globals (gobjCommDB,
''' gdtbMain, gudt項目Data and the sub-forms), so Load must finish before Shown, and the tables must
''' be defined before any fetch.
''' </summary>
Public Class OrderMonitorForm

#Region "メンバー変数定義"
    ''' <summary>
    ''' True only when Load opened the connection itself. FormClosed closes the connection only in
    ''' that case, so a connection that was already open when Load ran is left open.
    ''' </summary>
    Private mblnDBOpen As Boolean
    'UPで初期化せず、Xmlでの自由定義を受ける為
    Private mstr画面定義_File As String = "\INI\YA0210_発注モニター.xml"       '** 画面定義ファイル
    Private mstrXml画面定義_File As String                                        '** 画面定義ファイル
    ''' <summary>
    ''' One encoding for both the StreamReader that loads the layout and the StreamWriter that saves
    ''' the default layout, so the Japanese labels are read with the same encoding they were written
    ''' in.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
                                                                            '** 画面定義ファイル
    Public mXml画面定義 As XmlData = New XmlData()                            '** 画面定義Xmlデータ
    ''' <summary>
    ''' A single serializer for XmlData, used both to deserialize an existing layout file and to
    ''' serialize the default one. Each public field of the structure becomes one XML element with
    ''' the field's name.
    ''' </summary>
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData)) '** シリアライズ/デシリアライズするためのオブジェクトを作成する
    ''' <summary>
    ''' Each field holds one comma-separated definition row, and element 0 of every row is a
    ''' placeholder that the parsers never read. Text-item rows have 19 columns, in the order given
    ''' by the Xml名称 header row. Check and radio rows have 39 values. Report header rows are read up
    ''' to element 30. Xmlプリンター is a plain printer name and is not split.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xml品番 As String
        Public Xmlカラー As String
        Public Xmlサイズ As String
        Public Xml季節 As String
        Public Xml年月日 As String
        Public Xml年月日２ As String
        Public Xml年月日３ As String
        Public Xml年月日４ As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String
        Public Xmlプリンター As String

    End Structure

    ''' <summary>
    ''' Set in Fncデータ取得実行 to the number of rows left in gdtbMain after sorting and filtering. A
    ''' value of zero shows the no-data message and stops the output.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0              '処理件数カウンター
    Private mdecRec_Cnt_M As Decimal = 0                  'M処理件数カウンター   ADD 2012/03/21
    Private mdecRec_Cnt_T As Decimal = 0                  'T処理件数カウンター   ADD 2012/03/28

    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer                   'Fnc_Tag_Name_Get_Tag_Chg_Data_Set用　ADD 2011/09/15
    ''' <summary>
    ''' Raw command-line text, captured in Load before the layout is read, because subXml_to_項目Data
    ''' splits it into gudtCommandData. subCommand_処理 later reads the processing type from that
    ''' array.
    ''' </summary>
    Private mstrCommand As String                  'Fnc_Tag_Name_Get_Tag_Chg_Data_Set用　ADD 2011/09/15
    ''' <summary>
    ''' Index of the last item reported by the Got event. A repeated Got for the same item is
    ''' ignored until focus has moved to a different one.
    ''' </summary>
    Private mintBakGot_e As Integer                     'Got用   ADD 2012/07/28

    Private mblnBumonFree_Get As Boolean = False         '設定部門自由起動時処理済かのチェック用
    Private mblnMakerFree_Get As Boolean = False         '設定メーカー自由起動時処理済かのチェック用
    Private mblnkisetFree_Get As Boolean = False         '設定季節自由起動時処理済かのチェック用
#End Region

#Region "<<発注モニター終了処理>>"
    ''' <summary>
    ''' Writes the current staff number and level back into the shared initial settings as text
    ''' (staff 42 becomes "00042", level 3 becomes "3"), together with the last CSV folder, which a
    ''' successful CSV export may have changed. All of this happens before psb共通終了 runs, while
    ''' gobjCommDB still exists.
    ''' </summary>
    Private Sub OrderMonitorForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'appINIﾌｧｲﾙにLAST值追記
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        ' Must run before gobjCommDB is set to Nothing below. After that line, every later use of
        ' the common object would meet Nothing.
        gobjCommDB.psb共通終了()
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If
        ' From here on, each helper object and sub-form that Load wired to the connection is
        ' released. Any code that runs after the form has closed and uses these globals will find
        ' Nothing.
        gobjCommDB = Nothing

        gobjTenpo = Nothing             'ADD 2012/02/21
        gobjBumon = Nothing             'ADD 2012/02/21
        gobjTanto = Nothing             'ADD 2012/02/21
        gobjSystm = Nothing             'ADD 2012/02/21

        gobjSyohn = Nothing             'ADD 2012/02/21
        gobjKyaku = Nothing             'ADD 2012/02/21
        gobjSNAME = Nothing             'ADD 2012/02/21
        gobjSIIRE = Nothing             'ADD 2012/02/21
        gobjMAKER = Nothing             'ADD 2012/02/21

        gFrmMs_Get = Nothing            'ADD 2012/02/21
        gFrmモニター明細 = Nothing      'ADD 2012/02/21

        gFrmプリント範囲 = Nothing      'ADD 2012/02/21

    End Sub
#End Region

#Region "<<発注モニターLOAD処理>>"
    ''' <summary>
    ''' Runs in a fixed order, and later steps depend on earlier ones. First common start and the
    ''' connection, then handing the connection and common object to every helper, then reading
    ''' settings and two other-name master values, capturing the command line, reading the layout,
    ''' reading the system master, and finally defining the work tables. A failure in common start
    ''' or in the database open ends the whole process with End, and no FormClosed handling runs.
    ''' </summary>
    Private Sub OrderMonitorForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ｺﾝﾊﾟﾙ時書き換え
        gstrVER = "Ver " & ProductVersion
        gstrAPL_PATH = Application.StartupPath

        '共通クラス・初期処理
        gobjCommDB.mstrPATH = gstrAPL_PATH                                  '追加2011/02/01
        ' If common start fails, End stops the program at once. Nothing below runs, and the Closed
        ' event is not raised.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        Else
            ' If the module-level connection is closed, the common object opens its own and that
            ' connection is adopted (mblnDBOpen True). If the connection is already open, it is
            ' handed to the common object and mblnDBOpen stays False, so FormClosed will not close
            ' it.
            If (mcnnMate.State = ConnectionState.Closed) Then
                If gobjCommDB.pfcDBOpen = False Then
                    MsgBox("データベースに接続できませんでした。強制終了いたします。")
                    End
                Else
                    mcnnMate = gobjCommDB.mcnnMate    'ADD 2012/02/13
                    mblnDBOpen = True
                End If
            Else
                gobjCommDB.mcnnMate = mcnnMate        'ADD 2012/02/13
                mblnDBOpen = False
            End If
        End If
        '共通クラス・設定
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjKyaku.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjSIIRE.mcnnMate = gobjCommDB.mcnnMate      '追加
        gobjMAKER.mcnnMate = gobjCommDB.mcnnMate      '追加
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate     '追加 ADD 2012/01/14
        gFrmモニター明細.gcnnMate = gobjCommDB.mcnnMate      'FrmコントロールのtableAdapter用の設定   ADD 2012/01/11
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate   'FrmコントロールのtableAdapter用の設定      ADD 2012/01/11

        '共通クラス・設定
        gobjTenpo.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjBumon.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjTanto.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjSyohn.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjKyaku.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjSNAME.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjSIIRE.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gobjMAKER.mobjcommDB = gobjCommDB             'ADD 2012/02/13
        gFrmプリント範囲.gobjCommDB = gobjCommDB            'ADD 2012/02/13

        'システム日付の取得
        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' Copies the initial settings into globals. Everything after Load reads these globals, and
        ' only FormClosed writes back to Xml初期設定.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH        '★ 2012/06/06
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level

        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日      '★ 2012/03/26
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage      '★ 2018/01/09

        '**　調整金額参照基準　ADD 2012/04/02
        gintCYOUAI = 0
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 28
            If .fncその他名_get Then
                gintCYOUAI = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        '　店舗自由選択時、全社マスターを参照指定
        gobjSyohn.mintSyohnTenpoLock = 0
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            If .fncその他名_get Then
                gobjSyohn.mintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        '　Fnc_Tag_Name_Get_Tag_Chg_Data_Set用　ADD 2011/09/15
        mstrCommand = Command()

        '画面定義の読込
        subXml_画面定義_Read()

        'システムマスターの取得
        gobjSystm.subシステム_Clear_All()
        ' By this point the command line and the layout have been read. The system record was
        ' cleared before the company number is set, so fncシステム_get fills a fresh record. Its
        ' period start and closing day go to the date manager below.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
        With gobjSystm.mudtSYSTM(0)
            ' The two address parts are trimmed and joined with no separator, for example "A " and
            ' " B" become "AB".
            gstrSysADDR = .mstrADDR1.Trim() & .mstrADDR2.Trim()
            gstrSysNM = .mstrNM
            gstrSysTel = .mstrTEL
        End With

        '日付管理の設定
        gobj日付管理.mint週開始 = gintIni週開始曜日
        gobj日付管理.mint期首 = gint期首
        gobj日付管理.mint締日 = gint締日

        ' Integers in the forms yyyyMMdd and HHmmss from the local clock. They replace the values
        ' taken from pfcGetSysdate. Disp_New_Go formats this date with "0000/00/00" for the
        ' default date range.
        gintSTART_Date = CInt(Format(Now, "yyyyMMdd"))
        gintSTART_Time = CInt(Format(Now, "HHmmss"))

        'ワークテーブルの定義
        subMainDataTable_Set()
        ' Both table setup routines add columns without checking for existing ones, and adding a
        ' duplicate column name throws. So they must run once, before any fetch fills gdtbMain or
        ' any product lookup uses gdtbSyohn_H.
        subSyohn_HDataTable_Set()
        gdtbSyohn_H.Clear()
        gdtbKyaku_H.Clear()
    End Sub
#End Region

#Region "<<発注モニター表示処理>>"
    ''' <summary>
    ''' Everything the user does happens inside the print-range form shown here. This handler wires
    ''' its events, copies the layout definitions into it, sets up the header and function-key
    ''' panels, builds the master name tables, and then blocks in ShowDialog. When that dialog
    ''' returns, this form closes.
    ''' </summary>
    Private Sub OrderMonitorForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim i As Integer
        ' Load closed the form when the layout file could not be read (message 90).
        If Me.IsDisposed Then Exit Sub

        'イベント定義
        With gFrmプリント範囲
            ' Each event of the print-range form is routed to a public handler in this class.
            ' Function-key presses arrive through Frmプリント範囲_Out, and focus changes arrive through
            ' Got and Lost.
            AddHandler .Frmプリント範囲_ShownGo, AddressOf Me.gFrmプリント範囲_ShownGo
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf Me.gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf Me.gFrmプリント範囲_Out                    'ファンクションキー押されたを渡す
            AddHandler .Frmプリント範囲_TxtIn, AddressOf Me.gFrmプリント範囲_TxtIn                    'テキストin
            AddHandler .Frmプリント範囲_Lost, AddressOf Me.gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf Me.gFrmプリント範囲_Got                    'ADD 2012/07/28
            AddHandler .Frmプリント範囲_Txtchg, AddressOf Me.gFrmプリント範囲_TxtChg      'テキストチェンジ
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf Me.gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf Me.gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf Me.gFrmプリント範囲_Rbn3Chg
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf Me.gFrmプリント範囲_Chk1Chg
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf Me.gFrmプリント範囲_Chk2Chg
            ' The print-range form gets the layout file path and the command, check-box, radio and
            ' item definitions parsed in Load. It lays out its controls from these arrays, so they
            ' must already be filled.
            .mstr画面定義_File = Me.mstr画面定義_File
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData
            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data
            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data
            'タイトル名設定
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd       'ADD 2014/09/25
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "") 'CHG 2015/03/04

            'Header項目設定
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrName                    'プログラム名称
            .CntHP.mcntHP_NAME(2) = gstrVER
            '***************************************************************************
            '**********************         店舗情報(３)-9999      *********************
            '***************************************************************************
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            ' "####0" shows the number without leading zeros, so store 7 appears as "7". The staff
            ' slot is shown again further down with "00000".
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
            '***************************************************************************
            '**********************         専用情報末尾(10)-12    *********************
            '***************************************************************************
            '*  情報の初期化のみお願いします。
            '*  値はイベントで任意に設定する。
            '***************************************************************************
            If Len(mXml画面定義.Xmlプリンター.Trim()) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If

            .CntHP.mcntHP_Disp()
            'ファンクションキー項目設定
            .CntFP.mcntFP_Init()

            ' For each key index the panel takes an enabled flag, a label, a caption and
            ' background and text colours. The indexes set here are the ones that gFrmプリント範囲_Out
            ' handles: 1 to close, 5, 6, 7 and 8 for the outputs, and 17 for the settings dialog.
            .CntFP.mcntFPintF_FUNC(0) = True

            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1"
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = System.Drawing.Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = System.Drawing.Color.Black

            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = System.Drawing.Color.LightPink
            .CntFP.mcntFPcolFColor(3) = System.Drawing.Color.Red

            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5"
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示

            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6"
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7"
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8"
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(9) = False
            .CntFP.mcntFPstrL_NAME(9) = "F9"
            .CntFP.mcntFPstrB_NAME(9) = "再分析"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(12) = False
            .CntFP.mcntFPstrL_NAME(12) = "F12"
            .CntFP.mcntFPstrB_NAME(12) = "実行"
            .CntFP.mcntFPcolBColor(12) = System.Drawing.Color.White
            .CntFP.mcntFPcolFColor(12) = System.Drawing.Color.Black

            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 "
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = System.Drawing.Color.LightGray
            .CntFP.mcntFPcolFColor(13) = System.Drawing.Color.Black

            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = System.Drawing.Color.LightGray
            .CntFP.mcntFPcolFColor(17) = System.Drawing.Color.Black

            ' Copies the panel flags for keys 1 to 24 into the form's Fkey array, then shows the
            ' panel. The assignments below then override selected keys.
            For i = 1 To 24
                .Fkey(i) = .CntFP.mcntFPintF_FUNC(i)
            Next
            .CntFP.cntsubFP_Disp(1)
            .mblnChk_Cancel = False
            ' The staff number is shown again zero-padded to five digits, so 42 appears as
            ' "00042".
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()
            'ファンクションキー初期設定
            '  背景色初期設定
            .Fkey(1) = True
            ' Keys 3, 13 and 17 are turned on here even though their panel flags were False, and
            ' key 12 stays off. subFkey_Function then applies this final set.
            .Fkey(3) = True
            .Fkey(5) = True
            .Fkey(6) = True
            .Fkey(7) = True
            .Fkey(8) = True
            .Fkey(12) = False
            .Fkey(13) = True
            .Fkey(17) = True

            ' subCommand_処理 needs the command data parsed in Load. SUBMaster_NM_Table needs the
            ' Home values from the layout. Both have to be done before the dialog opens.
            .subFkey_Function()
            subCommand_処理()
            SUBMaster_NM_Table()                      'マスターテーブルの定義
            ' All three boxes of check group 1 start checked. Fncデータ取得実行 reads chk1_1 to chk1_3
            ' into the filter flags, so by default order methods 0, 1 and 2 are all kept.
            .gudtチェックボックス項目Data(1).mblnchkNm1_Chk = True
            .gudtチェックボックス項目Data(1).mblnchkNm2_Chk = True
            .gudtチェックボックス項目Data(1).mblnchkNm3_Chk = True
            .gblnSNAME_Home_get = True          'ADD 2012/02/20

            ' Modal. Control stays here until the print-range form closes, either through key 1 or
            ' through its own close, and only then is this host form closed.
            .ShowDialog()
            Me.Enabled = True                   ' Mono ignores Close on a disabled form
            Me.Close()
        End With
    End Sub
#End Region

#Region "<<メニュー呼出し元処理 :初期起動(01)，信頼チェック(02) , 精度測定(03)>>"
    ''' <summary>
    ''' The first command-line value becomes the processing type. No arguments leave an empty
    ''' string, which gives 0. A first value of "3" gives 3. Val returns 0 for text that does not
    ''' start with a number.
    ''' </summary>
    Private Sub subCommand_処理()
        'gint処理タイプ：初期起動(01)，信頼チェック(02) , 精度測定(03)、ADDマスター更新(04)
        '20111129 参考追記　ここで処理を呼び分けれます。
        If gudtCommandData(1).mstrCommand = "" Then
            gint処理タイプ = 0
        Else
            gint処理タイプ = Val(gudtCommandData(1).mstrCommand)
        End If
        '******************************************************************************

    End Sub
#End Region
#Region "<INI Constructor>"
    ''' <summary>
    ''' The designer initialization must run before Load or Shown touch any controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region "起動時Xml定義読込処理 : subXml_画面定義_Read"
    ''' <summary>
    ''' Builds the full path from the startup folder. If the file exists it is deserialized and
    ''' split into the item arrays. If it does not exist, a default layout is written and then
    ''' split. A read or parse failure shows message 90 and closes the form, and Shown notices this
    ''' through IsDisposed.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim srdXML画面定義 As System.IO.StreamReader

        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
        '定義ファイルの存在チェック
        If System.IO.File.Exists(mstrXml画面定義_File) Then
            'ファイルが存在する場合の処理
            srdXML画面定義 = New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            'シリアライズされたデータは復元されたオブジェクト（デシリアライズ）として受け取り、得られたオブジェクトをObject型となる。必要に応じてダウンキャストを行う。
            Try
                ' Deserialize returns Object, so the result is cast to XmlData. The reader is
                ' closed before the definitions are split, so an error while splitting still
                ' reaches the catch below with the file already closed.
                mXml画面定義 = CType(serializer.Deserialize(srdXML画面定義), XmlData)
                'ファイルクローズする
                srdXML画面定義.Close()
                '項目定義値設定
                subXml_to_項目Data()

            Catch ex As Exception
                ' Also reached when a row in the file has too few fields for subXml_to_項目Data, for
                ' example a check row with fewer than 39 values. Message 90 is shown only when its
                ' text can be found.
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                srdXML画面定義.Close()
                Me.Enabled = True               ' Mono ignores Close on a disabled form
                Me.Close()
            End Try
        Else
            'ファイルが存在しない場合の処理
            '強制的に初期データの作成
            subXML_NoFile()

            '項目定義値設定
            subXml_to_項目Data()
        End If
    End Sub
    ''' <summary>
    ''' Fills every field with the built-in definitions and saves them as the layout file (the False
    ''' argument replaces any existing content). Later starts read this file instead, so changes to
    ''' the defaults below take effect only where no layout file exists yet.
    ''' </summary>
    Private Sub subXML_NoFile()
        ' Column header row. Its order (Name, Flag, Key, PosX, PosY, Index, TabStop, Home, Order,
        ' Note, NoteContents, ToTxtFlag, InitFrom, InitTo, NnsMaxByte, CopyFlag, Memo1, Memo2) is
        ' the order in which sub各項目定義変換処理 reads elements 1 to 18.
        mXml画面定義.Xml名称 _
            = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"

        mXml画面定義.Xmlタイトル _
            = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,発 注 モ ニ タ ー                                             ,                  ,"

        ' Traced example: Flag "0001" gives 1 (the item is used), Key 3, position (220, 110), Home
        ' 3, InitFrom 0, InitTo 99999, maximum of 5 bytes, and Memo1 the input prompt.
        ' subモニター明細_共通項目作成 treats 0 to 99999 as "all stores".
        mXml画面定義.Xml店舗 _
            = "Dummy,店舗コード*:   ,0001,003,0220,0110,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"

        mXml画面定義.Xml年月 _
            = "Dummy,基準年月*:     ,0000,000,0220,0160,0000,0000,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 _
            = "Dummy,発注日付*:     ,0001,001,0220,0160,0002,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000088888888,0000000010,00000000,範囲日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 _
            = "Dummy,大分類*:     ,0000,004,0220,0215,0000,0000,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"

        mXml画面定義.Xml分類 _
            = "Dummy,分類*:         ,0000,005,0220,0200,0000,0000,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"

        mXml画面定義.Xml部門 _
            = "Dummy,部門*:      　 ,0000,006,0220,0250,0000,0000,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 _
           = "Dummy,発注先*:     ,0001,007,0220,0210,0003,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,発注先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー _
           = "Dummy,ブランド*: ,0001,008,0220,0260,0004,0001,0009,00001,0000,ブランド              ,000000001,0000000000000,0000999999999,0000000009,00000001,ブランドを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 _
            = "Dummy,商品*:         ,0000,010,0220,0415,0000,0000,0101,00001,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 _
            = "Dummy,顧客*:       ,0000,012,0220,0210,0000,0000,0022,00001,0000,得意先　              ,000000001,0000000000001,9999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 _
            = "Dummy,担当者*:   　,0001,011,0220,0360,0006,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,9999999999999,0000000013,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス _
            = "Dummy,クラス*:   　,0000,009,0220,0498,0000,0000,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"

        mXml画面定義.Xml委託 _
            = "Dummy,伝票番号 : 　  ,0001,019,0220,0410,0007,0001,0999,00001,0002,伝票番号              ,000000001,0000000000000,0000099999999,0000000008,00000000,伝票番号を設定してください。０－９９９９９９９９     　　　,                  ,"
        ' The order type takes values 1 to 2, the note "1:仕入 2:返品" names them, and the CSV writer
        ' prints KUBN 1 and 2 with these same words.
        mXml画面定義.Xmlレポート _
            = "Dummy,発注区分 : ,0001,015,0220,0310,0005,0001,0999,00001,0001,1:仕入 2:返品 　　　  ,000000001,0000000000001,0000000000002,0000000005,00000000,発注区分を設定してください。　０－９９  　　       ,                  ,"

        mXml画面定義.Xmlレジ _
            = "Dummy,レジ番号 :     ,0000,020,0220,0430,0000,0000,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' The item-code row has a blank InitFrom and a run of "z" as InitTo. These are kept as
        ' text because index 16 is read into the string fields.
        mXml画面定義.Xml品番 _
            = "Dummy,品番*: 　　　　,0000,021,0220,0436,0000,0000,0030,00001,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"
        ' Rows 17 to 19 have Home 1391, 1392 and 1393. The master name loaders use Home Mod 100,
        ' so 91, 92 and 93 become the other-name main keys when gblnSNAME_Home_get is set.
        mXml画面定義.Xmlカラー _
            = "Dummy,会社*:   　　,0000,021,0220,0220,0000,0000,1391,00001,0000,会社　　　            ,000000001,0000000000000,0000000009999,0000000003,00000001,会社番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xmlサイズ _
            = "Dummy,船名*:   　　,0000,021,0220,0270,0000,0000,1392,00001,0000,船名　                ,000000001,0000000000000,0000000009999,0000000003,00000001,船名番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xml季節 _
            = "Dummy,部署*:     　　,0000,021,0220,0320,0000,0000,1393,00001,0000,部署　　              ,000000001,0000000000000,0000000009999,0000000001,00000001,部署番号を設定してください。　　　　　　　　　　　　   ,                  ,"

        mXml画面定義.Xml年月日 _
            = "Dummy,  納品日付*: ,0001,001,0220,0460,0008,0001,0900,00001,0002,伝票日付　　          ,000000001,0000000000000,0000099999999,0000000008,00000000,納品日付を設定してください。                                 ,                  ,"

        mXml画面定義.Xml年月日２ _
            = "Dummy,売上期間*: ,0000,001,0220,0265,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,売上対象期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日３ _
           = "Dummy,年月日３*: ,0000,001,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ _
           = "Dummy,年月日４*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        ' Check row layout: element 1 is the group flag, element 2 the group caption, then X, Y,
        ' width and height, then eight groups of (flag, X, Y, caption). Here boxes 1 to 3 are 伝票,
        ' ＪＣＡ and ＦＡＸ. subRowData_Syori_M maps them to order methods 0, 1 and 2, which the CSV
        ' writer labels the same way.
        mXml画面定義.Xmlチェック1 _
            = "Dummy,1,発注方法  　,220,500,590,062,1,100,024,伝票    ,1,250,024,ＪＣＡ　,1,400,024,ＦＡＸ　,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlチェック2 _
            = "Dummy,0,０を印字する,220,500,590,062,1,152,024,数量０を印字する,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"
        ' The radio rows use the same 39-value layout as the check rows. The full-width space
        ' before Dummy sits in element 0, which is never read.
        mXml画面定義.Xmlラジオ1 _
           = "　Dummy,0,縦軸項目　　,820,100,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額," '★ 2012/02/18
        mXml画面定義.Xmlラジオ2 _
           = "　Dummy,0,期間指定    ,010,100,200,300,1,040,040,日 次   ,1,040,080,週      ,1,040,120,月　次  ,1,040,160,４半期  ,1,040,200,年　次  ,1,040,240,期間指定        ,0,588,014,box7,0,588,014,box8," '★ 2012/02/18
        mXml画面定義.Xmlラジオ3 _
           = "　Dummy,0,横軸項目    ,820,360,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額," '★ 2012/02/18
        ' Elements 1 to 14 name the first 14 CSV columns in the order fncCSV_Write_Item writes
        ' them, from store to tax type.
        mXml画面定義.Xml帳票ヘッダーA _
        = "Dummy,店舗 :,店舗名称,発注日付,納品日付,区分,伝票番号,発注先,発注先名称,ブランド,ブランド名称,発注方法,特売,担当者番号,税区分,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        ' Elements 1 to 5 and 16 to 21 name single CSV columns. Elements 6 to 15 (明細1 to 明細10)
        ' each become a pair of columns with "ｻｲｽﾞ" and "数量" added, one pair for each of the ten
        ' size slots.
        mXml画面定義.Xml帳票ヘッダーB _
        = "Dummy,品番,部門,部門名称,カラー,委託,明細1,明細2,明細3,明細4,明細5,明細6,明細7,明細8,明細9,明細10,個数,原単価,原価計,売単価,売価計,季節,,,,,,,,,,,,,,,,,,"
        ' Rows C and D contain only empty names, but they have enough commas for the header parser
        ' to read elements 1 to 30.
        mXml画面定義.Xml帳票ヘッダーC _
        = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD _
        = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""
        ' The layout is written through the same serializer and encoding that the reader uses, so
        ' the next start loads what is saved here.
        Dim xmlstw As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        '初期データを作成しファイルへ保存
        serializer.Serialize(xmlstw, mXml画面定義)
        xmlstw.Close()

    End Sub
    '**  定義変換処理
    Private Sub subXml_to_項目Data()               'まとめたデータを各項目ごと分配する
        'Xmlより定義値の取得
        Dim strData() As String
        '**
        '* Title
        gudt項目Data(0).mintHome = 14                           'タイトルのHomeはDatagridの名称取得に使用
        ' Each row is split on commas and stored at a fixed index of gudt項目Data: 0 title, 1 store,
        ' 2 year-month, 3 date, and so on up to 23. Other code reaches items by these numbers, for
        ' example 7 supplier, 8 maker, 14 order type, 16 item code and 20 delivery date, so the
        ' order of these calls must not change.
        strData = Split(mXml画面定義.Xmlタイトル, ",")
        sub各項目定義変換処理(strData, 0)

        strData = Split(mXml画面定義.Xml店舗, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml年月, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml日付, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml大分類, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 4)

        strData = Split(mXml画面定義.Xml分類, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 5)

        strData = Split(mXml画面定義.Xml部門, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 6)

        strData = Split(mXml画面定義.Xml仕入先, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 7)

        strData = Split(mXml画面定義.Xmlメーカー, ",")     'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 8)

        strData = Split(mXml画面定義.Xml商品, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 9)

        strData = Split(mXml画面定義.Xml得意先, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 10)

        strData = Split(mXml画面定義.Xml担当者, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 11)

        strData = Split(mXml画面定義.Xmlクラス, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 12)

        strData = Split(mXml画面定義.Xml委託, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 13)

        strData = Split(mXml画面定義.Xmlレポート, ",")    'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 14)

        strData = Split(mXml画面定義.Xmlレジ, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 15)

        strData = Split(mXml画面定義.Xml品番, ",")        'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 16)

        strData = Split(mXml画面定義.Xmlカラー, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 17)

        strData = Split(mXml画面定義.Xmlサイズ, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 18)

        strData = Split(mXml画面定義.Xml季節, ",")        'テキストBOXの各データを変換 Index Field	
        sub各項目定義変換処理(strData, 19)

        strData = Split(mXml画面定義.Xml年月日, ",")      'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 20)

        strData = Split(mXml画面定義.Xml年月日２, ",")     'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 21)

        strData = Split(mXml画面定義.Xml年月日３, ",")     'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 22)

        strData = Split(mXml画面定義.Xml年月日４, ",")     'テキストBOXの各データを変換 Index Field
        sub各項目定義変換処理(strData, 23)

        '**
        '* チェックボックス定義処理

        strData = Split(mXml画面定義.Xmlチェック1, ",") 'テキストBOXの各データを変換 Index Field
        ' Check groups 1 and 2 and radio groups 1 to 3 are stored at the same index numbers the
        ' print-range form uses for its chk and radio controls.
        subチェックボックス定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xmlチェック2, ",") 'テキストBOXの各データを変換 Index Field
        subチェックボックス定義変換処理(strData, 2)

        '**
        '* ラジオボックス定義処理

        strData = Split(mXml画面定義.Xmlラジオ1, ",")     'テキストBOXの各データを変換 Index Field
        subラジオボックス定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xmlラジオ2, ",")     'テキストBOXの各データを変換 Index Field
        subラジオボックス定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xmlラジオ3, ",")     'テキストBOXの各データを変換 Index Field
        subラジオボックス定義変換処理(strData, 3)

        '***************************************************************************************
        '**********************         帳票項目定義(21)-61     ********************************
        '***************************************************************************************
        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")       'Header項目の設定
        ' Header rows A to D go to report header slots 1 to 4. The CSV title line uses slots 1 and
        ' 2.
        sub帳票ヘッダー項目定義変換処理(strData, 1)
        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")       'Header項目の設定
        sub帳票ヘッダー項目定義変換処理(strData, 2)
        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")       'Header項目の設定
        sub帳票ヘッダー項目定義変換処理(strData, 3)
        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")       'Header項目の設定
        sub帳票ヘッダー項目定義変換処理(strData, 4)

        ' Stores the printer name from the layout. An empty value is also what makes Shown leave
        ' header slot 11 unset.
        gstrPrinterNm = mXml画面定義.Xmlプリンター
        ''ＲＥＰＯＲＴ番号時に使用
        strData = Split(mstrCommand, ",")    'Commandの各データをセット
        ' Splitting the command line comes last, but it still runs inside Load, before Shown calls
        ' subCommand_処理.
        subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub

    '  チェックボックスの定義を格納  
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Fields are assigned straight from text through implicit conversion. "0062" becomes 62,
        ' and a flag of "1" becomes True while "0" becomes False. The row must have at least 39
        ' elements, otherwise the index 38 read throws.
        With gudtチェックボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)
            '----------------------------------------------------------------------
            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm7Flag = strData(31)
            .mintchkNm7_X = strData(32)
            .mintchkNm7_Y = strData(33)
            .mstrchkNm7 = strData(34).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm8Flag = strData(35)
            .mintchkNm8_X = strData(36)
            .mintchkNm8_Y = strData(37)
            .mstrchkNm8 = strData(38).Trim()
        End With
    End Sub
    ' ラジオボックスの定義を格納  
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Same 39-value layout and conversions as the check boxes, stored in the radio definitions
        ' at the given group index.
        With gudtラジオボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)
            '----------------------------------------------------------------------
            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm7Flag = strData(31)
            .mintchkNm7_X = strData(32)
            .mintchkNm7_Y = strData(33)
            .mstrchkNm7 = strData(34).Trim()
            '----------------------------------------------------------------------
            .mblnchkNm8Flag = strData(35)
            .mintchkNm8_X = strData(36)
            .mintchkNm8_Y = strData(37)
            .mstrchkNm8 = strData(38).Trim()
        End With
    End Sub

    '  テキストBOXの各データを変換 Index Field
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Traced with the store row: strData(1) is the label, (2) Flag 1, (3) Key 3, (4) and (5)
        ' position 220 and 110, (8) Home 3, (13) and (14) limits 0 and 99999, (15) maximum 5
        ' bytes, and (17) the prompt used as Memo1. For item 0, Memo1 later becomes the header
        ' title.
        With gudt項目Data(intI)
            .mstrName = strData(1)
            .mintFlag = strData(2)
            .mintKey = strData(3)
            .mintPosX = strData(4)
            .mintPosY = strData(5)
            .mintIndex = strData(6)
            .mintTabStop = strData(7)
            .mintHome = strData(8)
            .mintOrder = strData(9)
            .mintNoteFlag = strData(10)
            .mstrNoteContents = strData(11)
            ' strData(12)、(13)、(14)、(15)、(16)の値を各項目に設定
            If .mintFlag = 1 Then
                .mintToTxtFlag = strData(12)
            Else
                .mintToTxtFlag = 0
            End If
            ' Item 16 keeps its limits as text, trimming the To value, because its defaults are
            ' blank and a run of "z", which a numeric conversion would reject. Every other item
            ' stores its limits as Long.
            If intI = 16 Then
                .mstrInitFrom = strData(13)
                .mstrInitTo = strData(14).Trim()
            Else
                .mlngInitFrom = strData(13)
                .mlngInitTo = strData(14)
            End If
            .mintNnsMaxByte = strData(15)
            .mintCopyFlag = strData(16)
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)
        End With
    End Sub

    ''' <summary>
    ''' Copies at most the first five comma-separated command values into entries 1 to 5. "3,AB"
    ''' gives (1)="3" and (2)="AB" and leaves 3 to 5 unchanged. Values after the fifth are ignored.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)
        Dim i As Integer
        'strDataの内容の数だけ、以下の処理を繰り返す

        For i = 0 To strData.GetUpperBound(0)           'ADD 2015.02.12
            Select Case i
                Case 0
                    gudtCommandData(1).mstrCommand = strData(0)
                Case 1
                    gudtCommandData(2).mstrCommand = strData(1)
                Case 2
                    gudtCommandData(3).mstrCommand = strData(2)
                Case 3
                    gudtCommandData(4).mstrCommand = strData(3)
                Case 4
                    gudtCommandData(5).mstrCommand = strData(4)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Copies elements 1 to 30 of a header row into the name fields. A row must have at least 31
    ''' elements, or the index 30 read throws.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            '--------------------------------------------------------------
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            '--------------------------------------------------------------
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
            '--------------------------------------------------------------
        End With

    End Sub
#End Region

#Region " マスターテーブルの定義 : SUBMaster_NM_Table"
    ''' <summary>
    ''' Fills the department, supplier, maker, colour, size and season name tables. Each loader adds
    ''' a CD key column and an NM column before loading, so each may run only once on a given table.
    ''' </summary>
    Private Sub SUBMaster_NM_Table()
        subGetBumonNM()             '部門名取得
        subGetSiireNM()             '仕入先名取得
        subGetMakerNM()             'メーカー名取得
        subGetColorNM()             'カラー名取得
        subGetsizeNM()              'サイズ名取得
        subGetkisetuNM()            '季節名取得
    End Sub
    Private Sub subGetBumonNM()
        Dim paraPRIMARY_KEY(0) As DataColumn

        paraPRIMARY_KEY(0) = gdtbBumon.Columns.Add("CD", GetType(Integer))
        gdtbBumon.PrimaryKey = paraPRIMARY_KEY
        gdtbBumon.Columns.Add("NM", GetType(String))

        With gobjBumon
            .mintKaisya = gintIni会社
            Call .fncSQL_DataTable_Index_Get(gdtbBumon) 'データセットのマスタより、データ取得
        End With
    End Sub
    Private Sub subGetSiireNM()
        Dim paraPRIMARY_KEY(0) As DataColumn

        paraPRIMARY_KEY(0) = gdtbSiire.Columns.Add("CD", GetType(Integer))
        gdtbSiire.PrimaryKey = paraPRIMARY_KEY
        gdtbSiire.Columns.Add("NM", GetType(String))

        With gobjSIIRE
            .mintKAISYA = gintIni会社
            ' A supplier Home of 81 selects the combined-supplier loader. The default layout has
            ' Home 8, which takes the ordinary indexed load.
            If gudt項目Data(7).mintHome = 81 Then                   ' 仕入先Home=81 帳票処理による帳合処理
                Call .fncSQL_DataTable_DataGridIndex_Get帳合(gdtbSiire) 'データセットのマスタより、データ取得
            Else                                                    ' 上記以外                                
                Call .fncSQL_DataTable_Index_Get(gdtbSiire) 'データセットのマスタより、データ取得
            End If
        End With
    End Sub
    Private Sub subGetMakerNM()
        Dim paraPRIMARY_KEY(0) As DataColumn

        paraPRIMARY_KEY(0) = gdtbMaker.Columns.Add("CD", GetType(Integer))
        gdtbMaker.PrimaryKey = paraPRIMARY_KEY
        gdtbMaker.Columns.Add("NM", GetType(String))

        With gobjMAKER
            .mintKaisya = gintIni会社
            Call .fncSQL_DataTable_Index_Get(gdtbMaker) 'データセットのマスタより、データ取得
        End With
    End Sub
    Private Sub subGetColorNM()
        Dim paraPRIMARY_KEY(0) As DataColumn

        paraPRIMARY_KEY(0) = gdtbColor.Columns.Add("CD", GetType(Integer))
        gdtbColor.PrimaryKey = paraPRIMARY_KEY
        gdtbColor.Columns.Add("NM", GetType(String))

        With gobjSNAME
            .mintKaisya = gintIni会社
            ' Without the Home switch, other-name main key 8 is used for colours. With it, the key
            ' is Home Mod 100, so the default 1391 gives 91. The size and season loaders follow
            ' the same rule with 6 and 3, or 92 and 93.
            If gblnSNAME_Home_get = False Then         'ADD 2012/02/20
                .mintMain = 8
                '   Home=0、Else ルート = COLOR                             'ADD 2012/02/20
            Else                                                            'ADD 2012/02/20
                .mintMain = gudt項目Data(17).mintHome Mod 100               'ADD 2012/02/20
            End If                                                          'ADD 2012/02/20
            Call .fncSNAME_DataTable_Get_NM(gdtbColor) 'データセットのマスタより、データ取得
        End With
    End Sub
    Private Sub subGetsizeNM()
        Dim paraPRIMARY_KEY(0) As DataColumn

        paraPRIMARY_KEY(0) = gdtbSize.Columns.Add("CD", GetType(Integer))
        gdtbSize.PrimaryKey = paraPRIMARY_KEY
        gdtbSize.Columns.Add("NM", GetType(String))

        With gobjSNAME
            .mintKaisya = gintIni会社
            If gblnSNAME_Home_get = False Then         'ADD 2012/02/20
                .mintMain = 6
            Else    'ADD 2012/02/20
                .mintMain = gudt項目Data(18).mintHome Mod 100   'ADD 2012/02/20
            End If  'ADD 2012/02/20
            Call .fncSNAME_DataTable_Get_NM(gdtbSize) 'データセットのマスタより、データ取得
        End With
    End Sub
    Private Sub subGetkisetuNM()
        Dim paraPRIMARY_KEY(0) As DataColumn

        paraPRIMARY_KEY(0) = gdtbkisetu.Columns.Add("CD", GetType(Integer))
        gdtbkisetu.PrimaryKey = paraPRIMARY_KEY
        gdtbkisetu.Columns.Add("NM", GetType(String))

        With gobjSNAME
            .mintKaisya = gintIni会社
            If gblnSNAME_Home_get = False Then          'ADD 2012/02/20
                .mintMain = 3
            Else                                    'ADD 2012/02/20
                .mintMain = gudt項目Data(19).mintHome Mod 100   'ADD 2012/02/20
            End If                                  'ADD 2012/02/20
            Call .fncSNAME_DataTable_Get_NM(gdtbkisetu) 'データセットのマスタより、データ取得
        End With
    End Sub
#End Region

    '//-- Frm_txt_in処理--//
    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case Else

        End Select

    End Sub

    '//-- Shown処理--//
    Public Sub gFrmプリント範囲_ShownGo()

        ' Every time the print-range form is shown, the header title is restored and focus goes to
        ' the store From box.
        With gFrmプリント範囲
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_Disp()
            .txt店舗From.Focus()
        End With

    End Sub

    '//-- Frm_Disp_New_Go処理--//(個別コントロールの初期処理)
    Public Sub gFrmプリント範囲_Disp_New_Go()            '' _DISP_NEW

        With gFrmプリント範囲

            ' Both date boxes start at today. The yyyyMMdd integer is split by the "0000/00/00"
            ' mask into year, month and day.
            .txt日付From.Text = Format(gintSTART_Date, "0000/00/00")
            .txt日付To.Text = Format(gintSTART_Date, "0000/00/00")
            ''2012/05/11% 処理店舗選択による場合分け。当店の場合だけ下記の処理を行うように変更

            If gintIni処理店舗 = 99999 Then

                ' Processing store 99999 means any store may be chosen. A store item with Flag 1
                ' is typed in, while other flags open the store selection list. With a fixed
                ' processing store, the store is not asked for and focus goes to the date.
                If .gudt項目Data(1).mintFlag = 1 Then
                    .txt店舗From.Focus()
                Else
                    .txt年月日From.Focus()
                    .Sub店舗自由選択()         'ADD 2012/01/12
                End If

            Else

                .txt日付From.Focus()

            End If

        End With

    End Sub

    '//-- Frm_txt_chg処理--//
    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case Else

        End Select

    End Sub


    '//-- Frm_Lost処理(個別コントロールの初期処理)--//
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)

        ' Lost can be raised while the print-range form is closing after this form has released
        ' it, so a Nothing reference is skipped.
        If gFrmプリント範囲 Is Nothing Then Exit Sub         'ADD 2012/02/01
        With gFrmプリント範囲

            If Not .mblnChk_Cancel Then
                Select Case e               ''intFNC_KEY 

                    Case Else

                End Select
            End If
            ' The cancel flag suppresses the check for one Lost event only, and is reset after
            ' every Lost whether or not a check ran.
            .mblnChk_Cancel = False
        End With

    End Sub

    '//-- Frm_Chk処理--//
    '** ********************************************************
    '**  データチェックを行い、エラーフラグを設定する処理
    '** ********************************************************

    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)

        Select Case e              ''intFNC_KEY 

            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    '//-- Frm_Got_Chk処理--//
    '** ********************************************************
    '**  データチェックを行い、エラーフラグを設定する処理
    '** ********************************************************
    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)              'ADD 2012/02/23

        ' Handles only a change of item. A second Got for the same index does nothing, and the
        ' stored index is updated for the next comparison.
        If mintBakGot_e <> e Then            'ADD 2012/07/28
            mintBakGot_e = e                 'ADD 2012/07/28

            With gFrmプリント範囲
                Select Case e              ''intFNC_KEY 

                    Case Else

                End Select
            End With

        End If
    End Sub

    'ADD START 2013/07/16
    'CSV書出ボタン処理
    Private Sub subＣＳＶ書出処理()

        'ADD 2011/11/17 party get
        Dim strPathParty As String           'CSV名（入力パーティション）
        ' Asks the common object for a file name (title without spaces, then "_", program id and
        ' ".csv", in the last-used or the default folder). On status 0 it writes the title lines
        ' and then the data rows. Statuses 1 and 2 and any other value show messages 21, 22 and 20
        ' instead.
        Dim intCSV_WRITE_Status As Integer   'CSV状況
        'END

        'CSVファイルへの書き込み準備
        With gobjCommDB
            If .FncGET_MSG(26, 26) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With
        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し" 'ADD 2014/12/01

        'UPから
        If (gintIniCSV_WRITE_Last = 1) Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv" 'ADD 2014/12/01

        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"          'ADD 2011/10/18
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"          'ADD 2011/10/18
        ' Fills mstrCSV_Write_File_Name and mintCSV_Write_Status, which are read right after. Only
        ' status 0 leads to writing.
        gobjCommDB.pfcCSV_Write_Main()                                      'CSVファイル名取得
        strPathParty = gobjCommDB.mstrCSV_Write_File_Name
        intCSV_WRITE_Status = gobjCommDB.mintCSV_Write_Status

        'CSVファイル作成と書き込み
        If (intCSV_WRITE_Status = 0) Then
            With gobjCommDB
                If .FncGET_MSG(26, 26) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            '項目のみの場合
            If Me.fncCSV_Write_Head Then

                'CSVファイルへタイトル・項目データ等書込み
                If Me.fncCSV_Write_Item Then
                    With gobjCommDB
                        If .FncGET_MSG(27, 27) = True Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                    ' Only a complete export remembers the folder. FormClosed saves it into the
                    ' settings, so the next start can open there when the last-folder setting is
                    ' 1.
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path    'ADD 2014/12/01
                End If

            End If

        ElseIf (intCSV_WRITE_Status = 1) Then
            With gobjCommDB
                If .FncGET_MSG(21, 21) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            End With
        ElseIf (intCSV_WRITE_Status = 2) Then
            With gobjCommDB
                If .FncGET_MSG(22, 22) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            End With
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            End With
        End If

    End Sub

    'ADD START 2013/07/16
    'CSVタイトルの書き込み処理
    Private Function fncCSV_Write_Head() As Boolean
        ' Writes the title line (title without spaces, then the program id in brackets) and then
        ' the column-name line. It returns True only when both writes succeed.
        Dim strCSV_Write_Data As String = ""

        ''プログラムＩＤがあるとcsvの取り込みに影響があるため削除'

        '  タイトル
        strCSV_Write_Data = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")"   'ADD 2014/12/01 タイトル追記

        ' The first write passes False and every following write passes True, so this title line
        ' is the only call made with False.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strCSV_Write_Data) = True Then
            If Me.fncCSV_Write_Title Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Head = False
        End If
    End Function
    '
    Private Function fncCSV_Write_Title() As Boolean
        ' Builds the column-name line that matches the data rows. It has 14 names from header A,
        ' then 5 from header B, then 10 size pairs. With the defaults, 明細1 gives "明細1ｻｲｽﾞ,明細1数量".
        ' After that come 個数, 原単価, 原価計, 売単価 and 売価計, and then the season name.
        Dim strCSV_Write_Data As String = ""                                      'CSV書出し　ADD 2011/08/04
        Dim intloop As Integer        'ADD 2011/12/03

        ' プログラムID・タイトル行出力　↓↓↓↓↓↓↓↓
        strCSV_Write_Data = ""                'ADD 2011/08/04

        '品番列削除　CHG 2011/08/04
        '  項目
        intloop = 1
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm1 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm2 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm3 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm4 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm5 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm6 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm7 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm8 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm9 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm10 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm11 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm12 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm13 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm14 & "," '
        '
        intloop = 2
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm1 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm2 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm3 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm4 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm5 & "," '
        ' Each of header B names 6 to 15 is written twice, once for a size name column and once
        ' for a quantity column, matching the SIZEnn and KOSUnn pairs that fncCSV_Write_Item
        ' writes.
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm6 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm6 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm7 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm7 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm8 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm8 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm9 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm9 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm10 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm10 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm11 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm11 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm12 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm12 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm13 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm13 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm14 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm14 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm15 & "ｻｲｽﾞ," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm15 & "数量," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm16 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm17 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm18 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm19 & "," '
        strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm20 & "," 'ADD　2011/12/03
        ' An empty name 21 falls back to "季節", which is the default layout's name, so the last
        ' column is labelled either way.
        If gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm21 = "" Then
            strCSV_Write_Data = strCSV_Write_Data & "季節"                '
        Else
            strCSV_Write_Data = strCSV_Write_Data & gudt帳票ヘッダー項目Data(intloop).mstrHeaderNm21 & "," 'ADD　2011/12/03
        End If
        'ADD　END 2011/12/03

        ' ＣＳＶ書出し
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strCSV_Write_Data) = True Then
            fncCSV_Write_Title = True
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Title = False          'ADD 2014/12/01
        End If

    End Function

    'ADD END 2013/07/16
    '
    ''CSV書き出し処理
    Private Function fncCSV_Write_Item() As Boolean
        ' Writes one line for each gdtbMain row, in the sorted order set by Fncデータ取得実行, and
        ' updates the progress bar after every row. Codes are written as numbers and followed by
        ' names from the master lookups. It returns False and stops at the first failed write.
        Dim intCount As Integer
        Dim i As Integer
        Dim dtRow_Master As DataRow   'ADD 2011/11/28
        Dim strCSV_Write_Data As String = ""                                      'CSV書出し　ADD 2011/08/04
        ''-------------------------------------------------------------------------------------------------------------------

        intCount = gdtbMain.Rows.Count

        With gFrmプリント範囲
            ' The progress maximum is the last row index, so with 10 rows the bar runs from 0 to
            ' 9.
            gFrmプリント範囲.CntFP.mcntFPintPbar(0) = intCount - 1
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
        End With

        fncCSV_Write_Item = True

        '   Main処理
        '-----------------------------------------------------------------------------------------------
        For i = 0 To intCount - 1
            ''------------------------------------------------------------------------------------
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = i
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
            ' Rows are read by position from the sorted table, so the file order follows store,
            ' order date, supplier, slip and line.
            dtRow_Master = gdtbMain.Rows(i)

            strCSV_Write_Data = ""                                     'ADD 2011/08/04

            '--店舗                        ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("TENPO")), "#0") & ","

            '--店舗名称                    ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & FncTenpo_Nm_Get(CInt(dtRow_Master.Item("TENPO"))) & ","

            '--発注日付                    ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("SDATE")), "00000000") & ","
            '--納品日付                    ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("NDATE")), "00000000") & ","

            '--区分                        ------------------------------------------------------------------
            Select Case CInt(dtRow_Master.Item("KUBN"))
                Case 1
                    strCSV_Write_Data = strCSV_Write_Data & "仕入,"
                Case 2
                    strCSV_Write_Data = strCSV_Write_Data & "返品,"
            End Select

            '--伝票                        ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("DENP")), "#0") & ","
            '--発注先                      ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("SIIRE")), "#0") & ","
            '--仕入先名称                  ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSiire_Nm_Get(CInt(dtRow_Master.Item("SIIRE"))) & ","
            '--ブランド                    ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("MAKER")), "#0") & ","
            '--メーカー名称                ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncMaker_Nm_Get(CInt(dtRow_Master.Item("MAKER"))) & ","
            '--発注方法                    ------------------------------------------------------------------
            Select Case CInt(dtRow_Master.Item("HAHOU"))
                Case 0
                    strCSV_Write_Data = strCSV_Write_Data & "伝票,"
                Case 1
                    strCSV_Write_Data = strCSV_Write_Data & "ＪＣＡ,"
                Case 2
                    strCSV_Write_Data = strCSV_Write_Data & "ＦＡＸ,"
            End Select
            '--特売                        ------------------------------------------------------------------
            Select Case CInt(dtRow_Master.Item("TOKUBAI"))
                Case 0
                    strCSV_Write_Data = strCSV_Write_Data & "," '　ADDCHG 2011/11/28
                Case 1
                    strCSV_Write_Data = strCSV_Write_Data & "特売,"
            End Select

            '--担当者                      ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("TANTO")), "#0") & ","
            '--                            ------------------------------------------------------------------

            '-- 総額・外税区分　2011/11/28       ------------------------------------------------------------------
            With gobjSIIRE
                ' The supplier master is read again for every row to choose between the
                ' total-amount label and the tax-excluded label. The column is filled only when
                ' fnc仕入先_get finds the supplier.
                Call .sub_Clear_All()
                .mudtSIIRE(0).mintKAISYA = gintIni会社
                .mudtSIIRE(0).mintCD = CInt(dtRow_Master.Item("SIIRE"))
                If .fnc仕入先_get Then
                    If .mudtSIIRE(0).mintSOUGAKU = 1 Then       '総額仕入
                        strCSV_Write_Data = strCSV_Write_Data & "総額仕入,"
                    Else
                        strCSV_Write_Data = strCSV_Write_Data & "外税仕入,"
                    End If
                End If
            End With

            '----品番                      ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & CStr(dtRow_Master.Item("HINBAN")) & ","
            '----部門                      ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("BUMON")), "#0") & ","
            '----部門名称                  ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncBumon_Nm_Get(CInt(dtRow_Master.Item("BUMON"))) & ","
            '----カラー                    ------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & CStr(dtRow_Master.Item("COLOR")) & ","
            '----委託                      ------------------------------------------------------------------
            If CInt(dtRow_Master.Item("ITAK")) = 1 Then
                strCSV_Write_Data = strCSV_Write_Data & "委託,"
            Else
                strCSV_Write_Data = strCSV_Write_Data & ","
            End If

            '----サイズ名１                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE01"))) & ","
            '----サイズ数量１              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU01")), "#0") & ","
            '----サイズ名２                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE02"))) & ","
            '----サイズ数量２              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU02")), "#0") & ","
            '----サイズ名３                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE03"))) & ","
            '----サイズ数量３              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU03")), "#0") & ","
            '----サイズ名４                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE04"))) & ","
            '----サイズ数量４              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU04")), "#0") & ","
            '----サイズ名５                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE05"))) & ","
            '----サイズ数量５              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU05")), "#0") & ","
            '----サイズ名６                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE06"))) & ","
            '----サイズ数量６              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU06")), "#0") & ","
            '----サイズ名７                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE07"))) & ","
            '----サイズ数量７              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU07")), "#0") & ","
            '----サイズ名８                ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE08"))) & ","
            '----サイズ数量８              ----------------------------------------------------------------------------------
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU08")), "#0") & ","
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE09"))) & ","
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU09")), "#0") & ","
            strCSV_Write_Data = strCSV_Write_Data & fncSize_Nm_Get(CInt(dtRow_Master.Item("SIZE10"))) & ","
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU10")), "#0") & ","
            '合計数量・単価・金額
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KOSU")), "#0") & ","
            ' CInt rounds a Decimal half to even. A unit cost of 1250.5 is written as 1250 and
            ' 1251.5 as 1252, while the total in the next column uses the unrounded value.
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("DKIN")), "#0") & ","
            ' The totals are the exact Decimal products, rounded only when written: KOSU 3 and DKIN
            ' 1250.4 give 3751.2, written as 3751.
            strCSV_Write_Data = strCSV_Write_Data & Format(CDec(dtRow_Master.Item("KOSU")) * CDec(dtRow_Master.Item("DKIN")), "#0") & ","

            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("UKIN")), "#0") & ","
            strCSV_Write_Data = strCSV_Write_Data & Format(CDec(dtRow_Master.Item("KOSU")) * CDec(dtRow_Master.Item("UKIN")), "#0") & ","
            strCSV_Write_Data = strCSV_Write_Data & Format(CInt(dtRow_Master.Item("KISETU")), "#0") & ","

            'CSV書出し
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strCSV_Write_Data) = False Then
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' Stops at the first failed line and returns False, so subＣＳＶ書出処理 skips the finish
                ' message and does not remember the folder.
                fncCSV_Write_Item = False          'ADD 2014/02/27
                Exit For                           'ADD 2014/02/27
            End If

        Next

    End Function

    'ＣＳＶファイル書き込み処理
    Private Function FncCSV_Write(ByVal strData As String) As Boolean
        ' Writes one already-built line in append mode. On failure it shows message 20 and returns
        ' False.
        FncCSV_Write = True
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) = False Then
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            FncCSV_Write = False
        Else
        End If
    End Function
    '-----------------------------------------------------------------------------
    'END ADD 2013/07/16
    '-----------------------------------------------------------------------------

#Region "データ抽出→MainDataTable編集（SIZE,KOSU）"
    ''' <summary>
    ''' Sorts the fetched rows by store, order date, supplier, slip, line and position, copies them
    ''' in that order into a clone, puts the clone in place of the fetched table, and then passes
    ''' each row to the row handler, which merges the rows into gdtbMain.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori()
        Dim intGyoCNT_M As Integer               '＊２９行目→MainDataTable M
        Dim i_M As Integer
        Dim strDataSort_M As String = "  TENPO , S_DATE , SIIRE , DENP , MGYO , GYO " 'ADD ソート項目追加

        With gFrmモニター明細
            ' M 
            intGyoCNT_M = .gdtbOutTableM.Rows.Count
            If intGyoCNT_M > 0 Then

                Dim dtvw_M As DataView = .gdtbOutTableM.DefaultView                                   'ADD ソート作成
                Dim dtb_M As DataTable = .gdtbOutTableM.Clone()                                       'ADD ソート作成

                dtvw_M.Sort = strDataSort_M                                                                                     'ADD ソート
                'ADD START 2011/06/16 ソート追加
                For Each drv_M As DataRowView In dtvw_M
                    dtb_M.ImportRow(drv_M.Row)
                Next
                ''insert from … for をサポートしていないDBに対応すべく
                .gdtbOutTableM.Clear()

                ' The loop below reads rows by index, so it must read the sorted clone. The
                ' original count still holds because the clone has the same rows.
                .gdtbOutTableM = dtb_M
                ' The line counter is reset before merging. subRowData_Syori_M_Sub copies it into
                ' gintGyo_Back after each row.
                gintGyo = 0	                                                                                                    'ADD 2011/06/19
                For i_M = 0 To intGyoCNT_M - 1
                    subRowData_Syori_M(.gdtbOutTableM.Rows(i_M))
                Next

            End If

        End With

    End Sub
    Private Sub subRowData_Syori_M(ByVal dROW As DataRow)
        ' Keeps a row only if the check box for its order method is ticked: 0 uses chk1_1, 1 uses
        ' chk1_2 and 2 uses chk1_3. A row with any other method is dropped.
        Select Case CInt(dROW("HAHOU"))
            Case 0
                If gblnChk1_1 Then
                    subRowData_Syori_M_Sub(dROW)
                End If
            Case 1
                If gblnChk1_2 Then
                    subRowData_Syori_M_Sub(dROW)
                End If
            Case 2
                If gblnChk1_3 Then
                    subRowData_Syori_M_Sub(dROW)
                End If
        End Select
    End Sub
    Private Sub subRowData_Syori_M_Sub(ByVal dROW As DataRow)
        ' The six key values match gdtbMain's primary key in order (store, order date, type,
        ' supplier, slip, line), so every size row of the same slip line finds the same target
        ' row.
        Dim rowFind() As Object = New Object(5) {}
        Dim rowSaveFind As DataRow
        rowFind(0) = CInt(dROW("TENPO"))      '店
        rowFind(1) = CInt(dROW("S_DATE"))                'SDATE
        rowFind(2) = CInt(dROW("KUBN"))                 '共通
        rowFind(3) = CInt(dROW("SIIRE"))                '共通
        rowFind(4) = CInt(dROW("DENP"))                '共通
        rowFind(5) = CInt(dROW("MGYO"))                 '共通

        rowSaveFind = gdtbMain.Rows.Find(rowFind)

        If rowSaveFind Is Nothing Then
            rowSaveFind = gdtbMain.NewRow
            subMain_M_Insert(rowSaveFind, dROW)
            gdtbMain.Rows.Add(rowSaveFind)
            ' The first size row of a slip line creates the target row. Later rows with the same
            ' key go through update, which adds their quantity.
            gintGyo_Co = 1
        Else
            subMain_M_update(rowSaveFind, dROW)
        End If
        '  メモがサイズ展開（行）数
        gintGyo_Back = gintGyo
    End Sub
    ''' <summary>
    ''' Fills a new gdtbMain row from the first fetched row of a slip line. Tax type 1 takes the
    ''' pre-tax unit prices DKINS and UKINS, and any other type takes DKIN and UKIN. The size
    ''' pattern fills all ten size numbers before update writes this row's size and quantity.
    ''' </summary>
    Private Sub subMain_M_Insert(ByRef rowFind As DataRow, ByVal dROW As DataRow)
        ' レコードの検索が失敗した時（初期行の作成）
        rowFind("TENPO") = CInt(dROW("TENPO"))                '
        rowFind("SDATE") = CInt(dROW("S_DATE"))                '
        rowFind("KUBN") = CInt(dROW("KUBN"))                 '
        rowFind("SIIRE") = CInt(dROW("SIIRE"))                '
        rowFind("DENP") = CInt(dROW("DENP"))                '
        rowFind("MGYO") = CInt(dROW("MGYO"))                 '
        rowFind("MAKER") = CInt(dROW("MAKER"))            'メーカー　　　'ADD 2011/12/08
        rowFind("HINBAN") = CStr(dROW("HINBAN"))           '品番　　　　　'ADD 2011/12/08
        rowFind("BUMON") = CInt(dROW("BUMON"))           '部門　　　　　'ADD 2011/12/08
        rowFind("COLOR") = CStr(dROW("COLOR"))            'カラー　　　　'ADD 2011/12/08
        rowFind("ITAK") = CInt(dROW("ITAK"))             '委託　　　　　'ADD 2011/12/08
        rowFind("TOKUBAI") = CInt(dROW("TOKUBAI"))          '特売　　　　　'ADD 2011/12/08
        rowFind("NDATE") = CInt(dROW("NDATE"))          '納品日付　　　'ADD 2011/12/20
        rowFind("MAKER") = CInt(dROW("MAKER"))          'メーカー　　　'ADD 2011/12/20
        rowFind("TANTO") = CInt(dROW("TANTO"))          '担当者　　　　'ADD 2011/12/20
        rowFind("TAX") = CInt(dROW("TAXKUBN"))       '税区分(1:外税）'ADD 2011/12/20
        rowFind("TOKUBAI") = CInt(dROW("TOKUBAI"))       '特売           'ADD 2011/12/20
        rowFind("HAHOU") = CInt(dROW("HAHOU"))          '発注方法　　　'ADD 2011/12/20
        ' Tax type is copied into TAX above. The CSV output then reads DKIN and UKIN without
        ' checking the type again.
        If CInt(dROW("TAXKUBN")) = 1 Then   'ADD 2011/12/20
            rowFind("DKIN") = CDec(dROW("DKINS"))  '外税時は、税を乗せず　'ADD 2011/12/20
            rowFind("UKIN") = CDec(dROW("UKINS"))  '外税時は、税を乗せず　'ADD 2011/12/20
        Else                            'ADD 2011/12/20
            rowFind("DKIN") = CDec(dROW("DKIN"))    '原単価　　　　'ADD 2011/12/20
            rowFind("UKIN") = CDec(dROW("UKIN"))    '売単価　　　　'ADD 2011/12/20
        End If                          'ADD 2011/12/20

        '   メモがサイズパターン
        rowFind("SIZEPAT") = CInt(dROW("SIZEPAT"))                  'ADD 2011/12/08
        rowFind("KISETU") = CInt(dROW("KISETU"))                     'ADD 2011/12/08

        ' Must come before update. The pattern sets all ten size numbers, and update then
        ' overwrites only the slot given by this row's position with its own size number.
        Call SubSIZEPAT_Name_SET(rowFind, CInt(dROW("SIZEPAT")))       'ADD 2011/12/20

        '.   メモがサイズ
        subMain_M_update(rowFind, dROW)

    End Sub
    Private Sub subMain_M_update(ByRef rowFind As DataRow, ByVal dROW As DataRow)
        '   メモがサイズ
        Dim intSIZE As Integer
        ' MPOS chooses the slot. The total KOSU always adds the row's quantity, while a slot gets
        ' the row's quantity by assignment. Rows at positions 1 (quantity 2) and 3 (quantity 5)
        ' give KOSU01 2, KOSU03 5 and KOSU 7.
        intSIZE = CInt(dROW("MPOS"))
        rowFind("KOSU") = (CDec(rowFind("KOSU")) + CDec(dROW("KOSU")))
        Select Case intSIZE
            Case 1
                rowFind("SIZE01") = CInt(dROW("SIZENO"))
                rowFind("KOSU01") = CDec(dROW("KOSU"))
            Case 2
                rowFind("SIZE02") = CInt(dROW("SIZENO"))
                rowFind("KOSU02") = CDec(dROW("KOSU"))
            Case 3
                rowFind("SIZE03") = CInt(dROW("SIZENO"))
                rowFind("KOSU03") = CDec(dROW("KOSU"))
            Case 4
                rowFind("SIZE04") = CInt(dROW("SIZENO"))
                rowFind("KOSU04") = CDec(dROW("KOSU"))
            Case 5
                rowFind("SIZE05") = CInt(dROW("SIZENO"))
                rowFind("KOSU05") = CDec(dROW("KOSU"))
            Case 6
                rowFind("SIZE06") = CInt(dROW("SIZENO"))
                rowFind("KOSU06") = CDec(dROW("KOSU"))
            Case 7
                rowFind("SIZE07") = CInt(dROW("SIZENO"))
                rowFind("KOSU07") = CDec(dROW("KOSU"))
            Case 8
                rowFind("SIZE08") = CInt(dROW("SIZENO"))
                rowFind("KOSU08") = CDec(dROW("KOSU"))
            Case 9
                rowFind("SIZE09") = CInt(dROW("SIZENO"))
                rowFind("KOSU09") = CDec(dROW("KOSU"))
            Case 10
                rowFind("SIZE10") = CInt(dROW("SIZENO"))
                rowFind("KOSU10") = CDec(dROW("KOSU"))
            ' A position outside 1 to 10 marks slot 10 with size 99999999 and adds the quantity to
            ' KOSU10, so the total still matches the sum of all rows.
            Case Else
                '    　追加する所が無い時　'
                rowFind("SIZE10") = 99999999
                rowFind("KOSU10") = (CDec(rowFind("KOSU10")) + CDec(dROW("KOSU")))
        End Select
    End Sub

    ''商品名称//_NM_Get 処理
    Private Function Fnc商品名称_Get(ByVal intTenpo As Integer, ByVal intBumon As Integer, ByVal lngJAN As Long) As String
        '' 商品名称(JAN)

        Dim strNM As String = ""
        ' Product code 0 gives the department name instead of a product name. Any other code goes
        ' through the cached product lookup.
        If lngJAN = 0 Then
            strNM = fncBumon_Nm_Get(intBumon)
        Else
            strNM = FncSyohn_Get(intTenpo, lngJAN)
        End If
        Return strNM

    End Function

    Private Function FncSyohn_Get(ByVal intTenpo As Integer, ByVal lngJan As Long) As String
        Dim dtrow As DataRow
        Dim strSYOHN_Name As String = ""
        Dim Row_Find() As Object = {intTenpo, lngJan}
        ' Names are cached in gdtbSyohn_H under (store, code). On a miss the store's own product
        ' record is tried first, then the record with store 0, and a name found there is cached
        ' under the requested store. A code found in neither is not cached and returns "", so
        ' every later call for it queries again.
        dtrow = gdtbSyohn_H.Rows.Find(Row_Find)
        If dtrow Is Nothing Then
            ''-------------------------------------------------
            With gobjSyohn
                .mintKaisya = gintIni会社
                .mintTenpo = intTenpo                            '検索対象
                .mlngCd = lngJan                             '検索対象
                ''-------------------------------------------------
                If .fncSyohn_Check Then
                    dtrow = gdtbSyohn_H.NewRow
                    dtrow("TENPO") = intTenpo
                    dtrow("SYOHN") = lngJan
                    dtrow("NAME") = .mstrSyohn_Name
                    gdtbSyohn_H.Rows.Add(dtrow)
                    strSYOHN_Name = dtrow("NAME")
                Else
                    ' Second attempt against store 0. The cache row still uses the requested
                    ' store, so the next call for the same pair hits the cache.
                    .mintKaisya = gintIni会社
                    .mintTenpo = 0                            '検索対象
                    .mlngCd = lngJan                             '検索対象
                    If .fncSyohn_Check Then
                        dtrow = gdtbSyohn_H.NewRow
                        dtrow("TENPO") = intTenpo
                        dtrow("SYOHN") = lngJan
                        dtrow("NAME") = .mstrSyohn_Name
                        gdtbSyohn_H.Rows.Add(dtrow)
                        strSYOHN_Name = dtrow("NAME")
                    End If
                End If
            End With
        Else
            strSYOHN_Name = dtrow("NAME")
        End If
        Return strSYOHN_Name
    End Function

    'ADD START 2013/11/20
    'パターンＮｏから登録されているサイズＮｏを取得
    Private Sub SubSIZEPAT_Name_SET(ByRef ROW As DataRow, ByVal intSIZEPAT As Integer)
        Dim dtrow As DataRow
        Dim Row_Find() As Object = {intSIZEPAT}
        ' Looks up the size pattern in the table loaded by Fncデータ取得実行. A missing pattern leaves
        ' the size numbers at their column defaults of 0.
        dtrow = gdtbSIZEPAT.Rows.Find(Row_Find)
        If dtrow Is Nothing Then
        Else
            ROW("SIZE01") = CInt(dtrow("VALUE1_1"))
            ROW("SIZE02") = CInt(dtrow("VALUE1_2"))
            ROW("SIZE03") = CInt(dtrow("VALUE1_3"))
            ROW("SIZE04") = CInt(dtrow("VALUE1_4"))
            ROW("SIZE05") = CInt(dtrow("VALUE1_5"))
            ROW("SIZE06") = CInt(dtrow("VALUE1_6"))
            ROW("SIZE07") = CInt(dtrow("VALUE1_7"))
            ROW("SIZE08") = CInt(dtrow("VALUE1_8"))
            ROW("SIZE09") = CInt(dtrow("VALUE1_9"))
            ROW("SIZE10") = CInt(dtrow("VALUE1_10"))
        End If

    End Sub
    'ADD END 2013/11/20

    ' テンプレート集計データ(gdtbMain）の定義 テーブル MainDataTable
    Private Sub subMainDataTable_Set()
        ' Creates the gdtbMain columns. The first six columns form the primary key that
        ' subRowData_Syori_M_Sub searches with. Every column gets a default of 0 or "".
        Dim paraPRIMARY_KEY(5) As DataColumn

        gdtbMain.Clear()
        paraPRIMARY_KEY(0) = gdtbMain.Columns.Add("TENPO", GetType(Integer))       ' 当店・仮NO
        paraPRIMARY_KEY(1) = gdtbMain.Columns.Add("SDATE", GetType(Integer))       ' 
        paraPRIMARY_KEY(2) = gdtbMain.Columns.Add("KUBN", GetType(Integer))       ' 
        paraPRIMARY_KEY(3) = gdtbMain.Columns.Add("SIIRE", GetType(Integer))       ' 
        paraPRIMARY_KEY(4) = gdtbMain.Columns.Add("DENP", GetType(Integer))       ' 
        paraPRIMARY_KEY(5) = gdtbMain.Columns.Add("MGYO", GetType(Integer))       ' 
        ' The defaults matter because a new row is read before all of its columns are set. For
        ' example, update adds to CDec(KOSU), and the CSV writer converts every SIZEnn and KOSUnn;
        ' DBNull in any of these would make the conversion throw.
        gdtbMain.Columns("TENPO").DefaultValue = 0
        gdtbMain.Columns("SDATE").DefaultValue = 0
        gdtbMain.Columns("KUBN").DefaultValue = 0
        gdtbMain.Columns("SIIRE").DefaultValue = 0
        gdtbMain.Columns("DENP").DefaultValue = 0
        gdtbMain.Columns("MGYO").DefaultValue = 0
        gdtbMain.PrimaryKey = paraPRIMARY_KEY
        gdtbMain.Columns.Add("NDATE", GetType(Integer))
        gdtbMain.Columns("NDATE").DefaultValue = 0
        gdtbMain.Columns.Add("MAKER", GetType(Integer))        'ADD 2011/12/16　　'メーカー　　
        gdtbMain.Columns("MAKER").DefaultValue = 0
        gdtbMain.Columns.Add("TANTO", GetType(Long))
        gdtbMain.Columns("TANTO").DefaultValue = 0
        gdtbMain.Columns.Add("TAX", GetType(Integer))
        gdtbMain.Columns("TAX").DefaultValue = 0
        gdtbMain.Columns.Add("JAN", GetType(Long))
        gdtbMain.Columns("JAN").DefaultValue = 0
        gdtbMain.Columns.Add("JANNM", GetType(String))
        gdtbMain.Columns("JANNM").DefaultValue = ""
        gdtbMain.Columns.Add("HINBAN", GetType(String))
        gdtbMain.Columns("HINBAN").DefaultValue = ""
        gdtbMain.Columns.Add("BUMON", GetType(Integer))
        gdtbMain.Columns("BUMON").DefaultValue = 0
        gdtbMain.Columns.Add("COLOR", GetType(String))
        gdtbMain.Columns("COLOR").DefaultValue = ""
        gdtbMain.Columns.Add("ITAK", GetType(Integer))
        gdtbMain.Columns("ITAK").DefaultValue = 0
        gdtbMain.Columns.Add("TOKUBAI", GetType(Integer))
        gdtbMain.Columns("TOKUBAI").DefaultValue = 0
        gdtbMain.Columns.Add("HAHOU", GetType(Integer))      'ADD 2011/12/29　　'発注方法
        gdtbMain.Columns("HAHOU").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE01", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE01").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU01", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU01").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE02", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE02").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU02", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU02").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE03", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE03").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU03", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU03").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE04", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE04").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU04", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU04").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE05", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE05").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU05", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU05").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE06", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE06").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU06", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU06").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE07", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE07").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU07", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU07").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE08", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE08").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU08", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU08").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE09", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE09").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU09", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU09").DefaultValue = 0
        gdtbMain.Columns.Add("SIZE10", GetType(Integer))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("SIZE10").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU10", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU10").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("DKIN", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("DKIN").DefaultValue = 0
        gdtbMain.Columns.Add("UKIN", GetType(Decimal))      '★ 2012/02/17 不足項目の追加
        gdtbMain.Columns("UKIN").DefaultValue = 0
        gdtbMain.Columns.Add("SIZEPAT", GetType(Integer))      'ADD 2011/12/08 'サイズパターン
        gdtbMain.Columns("SIZEPAT").DefaultValue = 0
        gdtbMain.Columns.Add("KISETU", GetType(Integer))      'ADD 2011/12/08 '季節
        gdtbMain.Columns("KISETU").DefaultValue = 0
    End Sub
    ''商品マスター（多重読込み回避用）の定義 テーブル Syohn_HDataTable
    Private Sub subSyohn_HDataTable_Set()
        ' Product name cache keyed by (store, product code), with a name column that defaults to
        ' "". It is filled only by FncSyohn_Get.
        Dim paraPRIMARY_KEY(1) As DataColumn

        gdtbSyohn_H.Clear()

        paraPRIMARY_KEY(0) = gdtbSyohn_H.Columns.Add("TENPO", GetType(Integer))       ' 
        gdtbSyohn_H.Columns("TENPO").DefaultValue = 0


        paraPRIMARY_KEY(1) = gdtbSyohn_H.Columns.Add("SYOHN", GetType(Long))       ' 
        gdtbSyohn_H.Columns("SYOHN").DefaultValue = 0
        gdtbSyohn_H.PrimaryKey = paraPRIMARY_KEY
        '
        gdtbSyohn_H.Columns.Add("NAME", GetType(String))
        gdtbSyohn_H.Columns("NAME").DefaultValue = ""


    End Sub
#End Region

#Region "Private_Sub EventProc"
#Region "//-- ファンクションキー押下時の処理 --//"

    ''' <summary>
    ''' Handles function keys from the print-range form. The progress bar and message line are reset
    ''' first. Key 17 opens the settings dialog and key 1 closes both forms. Keys 5, 6 and 7 check
    ''' the input, fetch the data and open the report form with print type 1, 2 or 3. Key 8 checks,
    ''' fetches and exports CSV.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)

        Dim objFrmRptPrint As New mFrmRptPrint
        Dim frmYA0210_Setting As FrmYA0210_設定

        With gFrmプリント範囲
            ' A maximum of 20 is only a placeholder. Fncデータ取得実行 sets its own maximum of 5 when a
            ' fetch starts.
            .CntFP.mcntFPintPbar(0) = 20                        'ProgressBar上限値
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""                           'メッセージクリア
            .CntFP.cntsubFP_Disp(5)

            Select Case e
                ' The settings dialog is modal and disposed straight after. The key panel is
                ' redrawn afterwards.
                Case 17
                    frmYA0210_Setting = New FrmYA0210_設定
                    frmYA0210_Setting.ShowDialog()
                    frmYA0210_Setting.Dispose()
                    frmYA0210_Setting = Nothing
                    .CntFP.cntsubFP_Disp(1)

                Case 1
                    ' The staff number entered on the print-range form is taken first, so
                    ' FormClosed saves that value.
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()

                ' Print type 1 is the on-screen preview. Types 2 and 3 are the immediate print and
                ' PDF output. The report form reads the type from this global, so it must be set
                ' before ShowDialog.
                Case 5
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() Then
                            gintPrintType = 1
                            objFrmRptPrint.ShowDialog()
                            objFrmRptPrint.Dispose()
                            objFrmRptPrint = Nothing
                        End If

                    End If

                Case 6
                    If fnc実行条件チェック() = True Then

                        If Fncデータ取得実行() Then
                            gintPrintType = 2
                            With gobjCommDB                                 '★ 2012/02/17
                                If .FncGET_MSG(24, 24) = True Then        '★ 2012/02/17
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1      '★ 2012/02/17
                                End If                                    '★ 2012/02/17
                            End With                                        '★ 2012/02/17

                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)      '★ 2012/02/17
                            gFrmプリント範囲.CntFP.Refresh()             '★ 2012/02/17

                            objFrmRptPrint.ShowDialog()
                            objFrmRptPrint.Dispose()
                            objFrmRptPrint = Nothing

                            With gobjCommDB                                   '★ 2012/02/17
                                If .FncGET_MSG(25, 25) = True Then          '★ 2012/02/17
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1      '★ 2012/02/17
                                End If                                      '★ 2012/02/17
                            End With                                         '★ 2012/02/17
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)          '★ 2012/02/17
                        End If

                    End If

                Case 7
                    Dim intPdfStatus As Integer

                    If fnc実行条件チェック() = True Then

                        If Fncデータ取得実行() Then

                            With gobjCommDB
                                If .FncGET_MSG(28, 28) = True Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                            ' The PDF report runs only after a file name has been chosen with
                            ' status 0. Other statuses leave the message that subPDFFile_Out has
                            ' already set.
                            intPdfStatus = subPDFFile_Out()
                            If intPdfStatus = 0 Then
                                gintPrintType = 3
                                objFrmRptPrint.ShowDialog()
                                objFrmRptPrint.Dispose()
                                objFrmRptPrint = Nothing
                            End If
                        Else

                            ' A failed or cancelled fetch clears the message line that was set at
                            ' the start of the fetch.
                            With gobjCommDB
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                            End With
                            .CntFP.cntsubFP_Disp(5)

                        End If
                    End If

                Case 8
                    ''CSV書き出し
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() Then    'ADD 2013/10/23
                            subＣＳＶ書出処理()
                        End If                         'ADD 2013/10/23
                    End If

            End Select

        End With

        e = 0

    End Sub

    ''' <summary>
    ''' Returns False and shows message 17 when the print-range form reports an input error.
    ''' Otherwise it returns True.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean

        fnc実行条件チェック = True

        With gFrmプリント範囲
            If .mblnERR_On Then                      '項目のエラー有り時
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = True Then      'エラーメッセージ表示 ｴﾗｰ項目があります。
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                fnc実行条件チェック = False
                Exit Function
            End If
        End With

    End Function

    'ADD START 2011/08/02
    'モニター明細出力項目に渡せるパラメーター作成
    Private Sub subモニター明細_共通項目作成()
        ' Turns the print-range inputs into the monitor-detail form's filter parameters: store in
        ' slot 3, supplier 7, maker 8, staff 11, order type 18, slip number 20 and delivery date
        ' 26. A range that covers everything sets no condition. An item without a To box uses its
        ' From value as both bounds.
        Dim i_YYYYMMDD_FROM As Integer = 0
        Dim i_YYYYMMDD_TO As Integer = 0

        With gFrmモニター明細
            '店舗
            If gudt項目Data(1).mintFlag <> 0 Then

                'ADD START 2012/01/07
                If gintIni処理店舗 = 99999 Then
                    '店舗指定
                    'MOD START 2012/03/01
                    '店舗From、Toに全選択Noがある場合の処理追加

                    If gudt項目Data(1).mintFlag = 10 Or gudt項目Data(1).mintFlag = 11 Then
                        sub店舗_範囲_To_集計()
                    Else
                        ' From 0 with To 99999 or more is the whole range, so no store condition
                        ' is set. From 3 with To 8 filters stores 3 to 8.
                        If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                            .gPara基本(3).blnWhereFlag = False
                        Else
                            .gPara基本(3).blnWhereFlag = True
                            .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                            .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                        End If
                    End If
                    'MOD END 2012/03/01

                Else
                    'gintIni処理店舗としてセットされたデータとする
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
                'ADD END 2012/01/07
            End If


            '仕入先
            If gudt項目Data(7).mintFlag <> 0 Then
                If gudt項目Data(7).mintFlag = 10 Or gudt項目Data(7).mintFlag = 11 Then
                    sub仕入先_範囲_To_集計()
                Else
                    'MOD START 2012/03/06
                    '自由入力１件のみか？

                    If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then
                    Else
                        .gPara基本(7).blnWhereFlag = True
                        If gudt項目Data(7).mintToTxtFlag = 1 Then          'TOがある時
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                        Else                                               'TOがない時
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先From.Text)
                        End If
                    End If
                    'MOD END 2012/03/06
                End If
            End If

            'メーカー
            If gudt項目Data(8).mintFlag <> 0 Then
                If gudt項目Data(8).mintFlag = 10 Or gudt項目Data(8).mintFlag = 11 Then
                    subメーカー_範囲_To_集計()
                Else
                    'MOD START 2012/03/06
                    '自由入力１件のみか？

                    If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then
                    Else
                        .gPara基本(8).blnWhereFlag = True
                        If gudt項目Data(8).mintToTxtFlag = 1 Then          'TOがある時
                            .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                            .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)
                        Else                                               'TOがない時
                            .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                            .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                        End If
                    End If
                    'MOD END 2012/03/06
                End If
            End If


            '担当者
            If gudt項目Data(11).mintFlag = 1 Then
                ' The staff condition is built only for Flag 1. The full range here is 0 to
                ' 9999999999999.
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(11).blnWhereFlag = True
                    If gudt項目Data(11).mintToTxtFlag = 1 Then          'TOがある時
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                    Else                                                'TOがない時
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者From.Text)
                    End If
                End If

            End If

            'レポート区分
            If gudt項目Data(14).mintFlag = 1 Then                   'ADD 2012/01/07

                ' Order type goes into slot 18. The default range 1 to 2 is not treated as the
                ' full range, so it still sets a condition.
                If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレポートTo.Text) >= 99 Then
                Else
                    .gPara基本(18).blnWhereFlag = True
                    If gudt項目Data(14).mintToTxtFlag = 1 Then          'TOがある時
                        .gPara基本(18).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                        .gPara基本(18).lngTo = CLng(gFrmプリント範囲.txtレポートTo.Text)
                    Else                                                'TOがない時
                        .gPara基本(18).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                        .gPara基本(18).lngTo = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                    End If

                End If
            End If
            '伝票番号
            If gudt項目Data(13).mintFlag = 1 Then                   'ADD 2012/01/08

                ' The slip-number item has the consignment name in code. Its boxes fill slot 20,
                ' and 0 to 99999999 counts as the full range.
                If CLng(gFrmプリント範囲.txt委託From.Text) = 0 And CLng(gFrmプリント範囲.txt委託To.Text) >= 99999999 Then
                Else
                    .gPara基本(20).blnWhereFlag = True
                    If gudt項目Data(13).mintToTxtFlag = 1 Then          'TOがある時
                        .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                        .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txt委託To.Text)
                    Else                                                'TOがない時
                        .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                        .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txt委託From.Text)
                    End If
                End If
            End If


            '年月日
            If gudt項目Data(20).mintFlag = 1 Then
                ' Slashes are removed before conversion, so "yyyy/MM/dd" becomes an 8-digit
                ' number. 0 to 99999999 counts as the full range.
                i_YYYYMMDD_FROM = CInt(Replace(gFrmプリント範囲.txt年月日From.Text, "/", ""))      'ADD 2013/09/25
                i_YYYYMMDD_TO = CInt(Replace(gFrmプリント範囲.txt年月日To.Text, "/", ""))         'ADD 2013/09/25
                If i_YYYYMMDD_FROM = 0 And i_YYYYMMDD_TO >= 99999999 Then
                Else
                    .gPara基本(26).blnWhereFlag = True
                    If gudt項目Data(20).mintToTxtFlag = 1 Then          'TOがある時
                        .gPara基本(26).lngFrom = i_YYYYMMDD_FROM
                        .gPara基本(26).lngTo = i_YYYYMMDD_TO
                    Else                                                'TOがない時
                        .gPara基本(26).lngFrom = i_YYYYMMDD_FROM
                        .gPara基本(26).lngTo = i_YYYYMMDD_FROM
                    End If
                End If
            End If


        End With
    End Sub
    '
    Private Sub sub店舗_範囲_To_集計()
        ' Copies only the ticked stores of the selection list into a packed array. With four
        ' entries and ticks at 0 and 2, the array holds those two codes and the count is 2.
        Dim i As Integer
        Dim kcnt As Integer = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max
        Dim j As Integer = -1

        'gFrmモニター明細にセットする処理へ
        With gFrmモニター明細
            .gPara基本(3).blnWhereFlag = True

            ' An upper bound of -1 gives an empty array, which ReDim Preserve then grows by one
            ' element for each ticked code.
            ReDim .mudtTENPO_SET(-1)
            .mintTENPO_Free_MAX = 0             'ADD 2012/06/21
            .mblnTenpoFree = True

            For i = 0 To kcnt - 1

                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(i).blnTSEL Then
                    j = j + 1
                    .mintTENPO_Free_MAX = j + 1     'ADD 2012/06/21
                    ReDim Preserve .mudtTENPO_SET(j)
                    .mudtTENPO_SET(j) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(i).intCd
                End If

            Next

        End With
    End Sub

    ''' <summary>
    ''' Same packing as for stores, for departments into slot 6 and the department list.
    ''' </summary>
    Private Sub sub部門_範囲_To_集計()
        Dim i As Integer
        Dim kcnt As Integer = gFrmプリント範囲.gFrm部門選択.mintBumon_Max
        Dim j As Integer = -1

        'gFrmモニター明細にセットする処理へ
        With gFrmモニター明細
            .gPara基本(6).blnWhereFlag = True

            ReDim .mudtBUMON_SET(-1)
            .mintBUMON_Free_MAX = 0         'ADD 2012/06/21
            .mblnBumonFree = True

            For i = 0 To kcnt - 1

                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(i).blnBSEL Then
                    j = j + 1
                    .mintBUMON_Free_MAX = j + 1     'ADD 2012/06/21
                    ReDim Preserve .mudtBUMON_SET(j)
                    .mudtBUMON_SET(j) = gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(i).intCd
                End If

            Next

        End With
    End Sub

    ''' <summary>
    ''' Same packing for suppliers. The supplier condition is switched on even when nothing is
    ''' ticked.
    ''' </summary>
    Private Sub sub仕入先_範囲_To_集計()
        Dim i As Integer
        Dim kcnt As Integer = gFrmプリント範囲.gFrm仕入選択.mintSiire_Max
        Dim j As Integer = -1

        'gFrmモニター明細にセットする処理へ
        With gFrmモニター明細
            '  指定のため、常にTrue'
            .gPara基本(7).blnWhereFlag = True                                 ' DEL/ADD 2012/08/03

            ReDim .mudtSIIRE_SET(-1)
            .mintSIIRE_Free_MAX = 0             'ADD 2012/06/21
            .mblnSiireFree = True

            For i = 0 To kcnt - 1

                If gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(i).blnSEL Then
                    j = j + 1
                    .mintSIIRE_Free_MAX = j + 1     'ADD 2012/06/21
                    ReDim Preserve .mudtSIIRE_SET(j)
                    .mudtSIIRE_SET(j) = gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(i).intCd
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Same packing for makers into slot 8.
    ''' </summary>
    Private Sub subメーカー_範囲_To_集計()
        Dim i As Integer
        Dim kcnt As Integer = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max
        Dim j As Integer = -1

        'gFrmモニター明細にセットする処理へ
        With gFrmモニター明細
            .gPara基本(8).blnWhereFlag = True

            ReDim .mudtMAKER_SET(-1)
            .mintMAKER_Free_MAX = 0             'ADD 2012/06/21
            .mblnMakerFree = True

            For i = 0 To kcnt - 1

                If gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(i).blnSEL Then
                    j = j + 1
                    .mintMAKER_Free_MAX = j + 1     'ADD 2012/06/21
                    ReDim Preserve .mudtMAKER_SET(j)
                    .mudtMAKER_SET(j) = gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(i).intCd
                End If

            Next

        End With

    End Sub
    ''新規
    Private Sub sub季節_範囲_To_集計()
        ' Same packing for seasons into slot 29.
        Dim i As Integer
        Dim kcnt As Integer = gFrmプリント範囲.gFrm季節選択.mintKisetu_Max
        Dim j As Integer = -1

        'gFrmモニター明細にセットする処理へ
        With gFrmモニター明細
            .gPara基本(29).blnWhereFlag = True

            ReDim .mudtKISETU_SET(-1)
            .mintKISETU_Free_MAX = 0             'ADD 2012/06/21
            .mblnKisetuFree = True

            For i = 0 To kcnt - 1

                If gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(i).blnSEL Then
                    j = j + 1
                    .mintKISETU_Free_MAX = j + 1     'ADD 2012/06/21
                    ReDim Preserve .mudtKISETU_SET(j)
                    .mudtKISETU_SET(j) = gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(i).intCd
                End If

            Next

        End With

    End Sub
    '

    Private Function subPDFFile_Out() As Integer

        ' Reuses the CSV file-name dialog settings with a PDF name, filter and folder. It returns
        ' the dialog status: 0 shows message 29, 1 shows 22, 2 shows 23, and anything else shows
        ' 20.
        With gobjCommDB
            .mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"           'ADD 2014/03/02
            .mstrCSV_Write_Path = gstrIniPDF_PATH
            .mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF" 'ADD 2014/12/01
            .mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"    'ADD 2012/01/07
            .mstrCSV_Write_Filter_Chk = ".PDF"    'ADD 2012/01/07

            .pfcCSV_Write_Main()     'PDFファイル名取得
            subPDFFile_Out = .mintCSV_Write_Status

            If subPDFFile_Out = 0 Then

                If .FncGET_MSG(29, 29) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If

                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            ElseIf subPDFFile_Out = 1 Then

                If .FncGET_MSG(22, 22) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            ElseIf subPDFFile_Out = 2 Then

                If .FncGET_MSG(23, 23) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Else

                If .FncGET_MSG(20, 20) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            End If
        End With
    End Function

    ''' <summary>
    ''' Converts the dates and maker bounds, reads the check boxes, loads the size patterns, has the
    ''' monitor-detail form run the query, and merges the result into gdtbMain. It then sorts
    ''' gdtbMain and keeps only makers within the typed range. It returns False on a missing size
    ''' pattern table, on cancel, or when no rows remain.
    ''' </summary>
    Private Function Fncデータ取得実行() As Boolean
        Dim strDataSort_A As String = " TENPO , SDATE , SIIRE , DENP , MGYO "                     'ADD ソート項目追加
        Dim intDATE_F As Integer   'ADD 2011/06/17
        Dim intDATE_T As Integer   'ADD 2011/06/17
        Dim intMaker_F As Integer      ' ADD 2013/11/15 ORA-06502エラー対応
        Dim intMaker_T As Integer      ' ADD 2013/11/15 ORA-06502エラー対応
        Dim intMaker As Integer        ' ADD 2013/11/15 ORA-06502エラー対応

        Fncデータ取得実行 = True

        'start
        intDATE_F = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
        ' Both dates lose their slashes and become yyyyMMdd integers for the order-date condition
        ' in slot 1.
        intDATE_T = CInt(Replace(gFrmプリント範囲.txt日付To.Text, "/", ""))
        'end
        intMaker_F = CInt(gFrmプリント範囲.txtメーカーFrom.Text)        ' ADD 2013/11/15 ORA-06502エラー対応
        ' The maker bounds are converted to Integer here and used only for the row filter after
        ' sorting. A To value of 999999999 still fits in Integer.
        intMaker_T = CInt(gFrmプリント範囲.txtメーカーTo.Text)          ' ADD 2013/11/15 ORA-06502エラー対応
        'ADD START 2012/02/27
        gblnChk1_1 = gFrmプリント範囲.chk1_1.Checked
        gblnChk1_2 = gFrmプリント範囲.chk1_2.Checked
        gblnChk1_3 = gFrmプリント範囲.chk1_3.Checked


        '作成ワークテーブル、出力項目によっての初期処理を行う
        With gobjCommDB
            If .FncGET_MSG(37, 37) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With
        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ' Five progress steps: patterns loaded (1), fetch done (2), sorting (3), filtered (5).
        gFrmプリント範囲.CntFP.mcntFPintPbar(0) = 5   'データベース処理＋ワーク作成処理＋出力処理
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

        ' The count is reset and gdtbMain cleared, so rows from an earlier fetch never mix with
        ' this one.
        mdecRec_Cnt = 0
        gdtbMain.Clear()

        'マスター読込の制御（更新確認や使用ワーク決定）
        With gobjSNAME
            .mintKaisya = gintIni会社
            .mintFromMain = 701
            .mintToMain = 799
            ' Loads other-name main keys 701 to 799 into the size pattern table. A negative result
            ' means no pattern data, and the fetch then stops before the query.
            gintSIZEPAT_Table_No = gobjSNAME.fncGetPaternSize(gdtbSIZEPAT)
            If gintSIZEPAT_Table_No < 0 Then
                'NO DATA
                Fncデータ取得実行 = False
            End If
        End With


        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 1
        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

        'ワーク作成処理
        If Fncデータ取得実行 Then

            With gFrmモニター明細

                ' The parameters are reset before the common and specific filters are set. Any
                ' slot that is not set below keeps the state subPara_new gave it.
                .subPara_new()
                .gintBaraType = 0                                     'モニター表示区分
                .gblnFrmDisp = True

                ' Table type 33, with detail rows requested and totals not requested, is the fetch
                ' mode this monitor uses.
                .gintTABLE = 33                                       'M/T(33)タイプ区分
                .gblnGeT明細 = True
                .gblnGet合計 = False

                '** -----------------------------------------------**'
                '** 入力データにより、WHERE条件を変化させる            **'
                '** -----------------------------------------------**'
                Call subモニター明細_共通項目作成()

                '** -----------------------------------------------**'
                '** 以下が、個別項目についての定義                    **'

                .gPara基本(1).blnWhereFlag = True             '仕入日
                ' The order-date range is always applied, whatever the other inputs.
                .gPara基本(1).lngFrom = intDATE_F      'データ取得範囲
                .gPara基本(1).lngTo = intDATE_T        'データ取得範囲

                ' Each flag asks for one column of the fetched rows. The row handlers read store,
                ' dates, type, slip, line, supplier, maker, method, bargain, staff, tax type, item
                ' code, department, consignment, colour, size pattern, season, position, size
                ' number, quantity and both price pairs.
                .gPara取得M(2).blnGetFlag = True            '店舗
                .gPara取得M(3).blnGetFlag = True            '発注日付
                .gPara取得M(4).blnGetFlag = True            '納品日付
                .gPara取得M(5).blnGetFlag = True            '区分
                .gPara取得M(6).blnGetFlag = True            '伝票
                .gPara取得M(53).blnGetFlag = True            '仕入先
                .gPara取得M(7).blnGetFlag = True            'メーカー
                .gPara取得M(9).blnGetFlag = True            '発注方法
                .gPara取得M(11).blnGetFlag = True            '特売
                .gPara取得M(12).blnGetFlag = True            '担当者
                .gPara取得M(13).blnGetFlag = True            'TAXKUBN
                .gPara取得M(10).blnGetFlag = True            '品番
                .gPara取得M(39).blnGetFlag = True            '部門
                .gPara取得M(55).blnGetFlag = True            'ITAK'委託
                .gPara取得M(41).blnGetFlag = True            'color'カラー
                .gPara取得M(18).blnGetFlag = True
                .gPara取得M(22).blnGetFlag = True
                .gPara取得M(23).blnGetFlag = True
                .gPara取得M(20).blnGetFlag = True
                .gPara取得M(21).blnGetFlag = True
                .gPara取得M(16).blnGetFlag = True
                .gPara取得M(17).blnGetFlag = True
                .gPara取得M(8).blnGetFlag = True            'MAKER　　
                .gPara取得M(14).blnGetFlag = True            'TAXKUBN
                .gPara取得M(57).blnGetFlag = True            'DKINS'原単価（税込）
                .gPara取得M(58).blnGetFlag = True            'UKINS'売単価（税込）
                .gPara取得M(42).blnGetFlag = True            '
                ' The monitor-detail form runs the fetch while shown modally and fills
                ' gdtbOutTableM. gblnCancel reports whether the user stopped it.
                .ShowDialog()

                ' Rows are merged only after a fetch that was not cancelled. A cancel returns
                ' False so the caller skips output.
                If .gblnCancel = False Then                           '中止ボタンの押下の時の処理	
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 2
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

                    ''データの加工処理
                    Call subdtbData_To_dtbMain_Syori()
                Else
                    Fncデータ取得実行 = False                                     '次の処理を行わない
                End If
            End With
        End If

        If Fncデータ取得実行 Then
            'sort処理 2010/12/03'  

            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 3
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

            ' Sorts by store, order date, supplier, slip and line, and rebuilds gdtbMain from the
            ' sorted view, keeping only rows whose maker lies within the typed bounds. Bounds 100
            ' to 200 keep maker 150 and drop maker 250.
            Dim dtvw_A As DataView = gdtbMain.DefaultView                                                        'ADD ソート作成
            Dim dtb_A As DataTable = gdtbMain.Clone()                                                           'ADD ソート作成

            dtvw_A.Sort = strDataSort_A                                                                          'ADD ソート
            For Each drv_A As DataRowView In dtvw_A

                '絞込を行う
                intMaker = CInt(drv_A.Row("MAKER"))          'MAKER用数値チェック     ADD 2013/11/15 ORA-06502エラー対応
                ' Both bounds are inclusive.
                If intMaker >= intMaker_F And intMaker <= intMaker_T Then
                    dtb_A.ImportRow(drv_A.Row)
                End If

            Next
            gdtbMain.Clear()
            gdtbMain = dtb_A
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 5
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
        End If

        '** ************************************************
        '** TerminateFlag=Trueの時点で実際の実行処理を開始
        '** ************************************************
        If Fncデータ取得実行 = True Then
            ' Counts only the rows left after the maker filter, so a fetch whose rows all fall
            ' outside the maker range also ends in the no-data message.
            mdecRec_Cnt = gdtbMain.Rows.Count
            If mdecRec_Cnt = 0 Then
                Call SubNo_Data()
                Fncデータ取得実行 = False
            Else

                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 5
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

            End If
        End If

        ' The message line is cleared on every path, so the output messages set by the caller
        ' start on an empty line.
        gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        gFrmプリント範囲.CntFP.Refresh()

    End Function
    ''' <summary>
    ''' Shows message 15. It then puts focus on the store From box when that box is enabled,
    ''' otherwise on the date From box, and resets the progress bar. All of this happens only when
    ''' the message text is found.
    ''' </summary>
    Private Sub SubNo_Data()

        With gobjCommDB
            If .FncGET_MSG(15, 15) = True Then
                '  未存在時の処理	
                MsgBox(.mstrMsg_1)            '2010/12/16
                If gFrmプリント範囲.txt店舗From.Enabled = True Then
                    gFrmプリント範囲.txt店舗From.Focus()
                Else
                    gFrmプリント範囲.txt日付From.Focus()
                End If
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
            End If
        End With

    End Sub
#End Region
#End Region

End Class
