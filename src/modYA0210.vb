''' <summary>
''' The program's globals: the shared master objects and forms, the terminal settings read in
''' OrderMonitorForm_Load, the work tables, the layout definitions and the name look-ups.
''' </summary>
Public Module modYA0210

#Region "プログラム情報"
    ''' <summary>
    ''' This is the program ID, and mFrmRptPrint shows it in front of gHeaderTitle as the viewer
    ''' window title.
    ''' </summary>
    Public Const gstrPGMID As String = "YA0210"
    Public Const gstrName As String = "発注モニター"
    Public gstrVER As String = ""
    Public gstrAPL_PATH As String = ""
    ''' <summary>
    ''' Both full-width and half-width spaces are stripped from this before it joins gstrPGMID in
    ''' the viewer title.
    ''' </summary>
    Public gHeaderTitle As String = ""
    ''' <summary>
    ''' mFrmRptPrint hands this to Document.Print when gintPrintType is 2.
    ''' </summary>
    Public gstrPrinterNm As String = ""
    Public gint処理タイプ As Integer
    ''' <summary>
    ''' mFrmRptPrint_Load reads this after the report has run, so a value other than 1, 2 or 3 still
    ''' runs the report and advances the print sequence, but nothing is shown, printed or exported.
    ''' </summary>
    Public gintPrintType As Integer                 '1:表示 2:印刷 3:PDF
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer
#End Region

#Region "共通オブジェクト"
    ''' <summary>
    ''' This is created without a connection string and left unopened, while gobjCommDB.pfcDBOpen
    ''' assigns its own new connection to gobjCommDB.mcnnMate instead.
    ''' </summary>
    Public mcnnMate As New Npgsql.NpgsqlConnection()
    ''' <summary>
    ''' mFrmRptPrint advances this object's print sequence, which wraps from 999 back to 1 (999 Mod
    ''' 999 + 1 = 1), and writes PDFs to its mstrCSV_Write_File_Name.
    ''' </summary>
    Public gobjCommDB As New clsCommDB
    ''' <summary>
    ''' FncTenpo_Nm_Get queries through this object, so its mcnnMate must be set and open before any
    ''' store name is asked for.
    ''' </summary>
    Public gobjTenpo As New clsTenpo
    Public gobjBumon As New clsBumon
    Public gobjTanto As New clsTanto
    Public gobjSystm As New clsSystm
    Public gobjSyohn As New clsSyohn
    Public gobjKyaku As New clsKyaku
    Public gobjSNAME As New clsSNAME
    Public gobjSIIRE As New clsSIIRE
    Public gobjMAKER As New clsMAKER
    Public gobj日付管理 As New cls日付管理
    Public gFrmMs_Get As New FrmMs_Get
    Public gFrmモニター明細 As New Frmモニター明細
    ''' <summary>
    ''' gcntFP reads its panel through this field on every access, so replacing the form here also
    ''' changes the panel that gcntFP returns.
    ''' </summary>
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲

    ''' <summary>The range screen's own function-key panel, where the report shows its progress.</summary>
    Public ReadOnly Property gcntFP As Frmプリント範囲.CntFP
        Get
            Return gFrmプリント範囲.CntFP
        End Get
    End Property
#End Region

#Region "初期設定値"
    ''' <summary>
    ''' This is the company key that clsTanto.fncTanto_Check and clsTenpo.fncTenpo_Nm_Get bind
    ''' directly, whatever their inherited mintKaisya holds.
    ''' </summary>
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String = ""
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String = ""
    ''' <summary>
    ''' It is held as Long, the type that fncTanto_Check takes for a staff code.
    ''' </summary>
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String = ""
    Public gstrIniCSV_READ_PATH As String = ""
    Public gstrIniCSV_READ_PATHLast As String = ""
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String = ""
    Public gstrIniCSV_WRITE_PATHLast As String = ""
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String = ""
    Public gstrIniPDF_PATH As String = ""
    Public gstrIniLOG_PATH As String = ""
    Public gstrIniLOG As String = ""
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String = ""
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer

    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintCYOUAI As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gstrSysADDR As String = ""
    Public gstrSysNM As String = ""
    Public gstrSysTel As String = ""
    Public gblnSNAME_Home_get As Boolean
#End Region

#Region "ワークテーブル"
    ''' <summary>
    ''' RptYA0210_Out reads this table when mFrmRptPrint creates it on load, so the table must hold
    ''' its final rows before that form is opened.
    ''' </summary>
    Public gdtbMain As New DataTable
    Public gdtbSyohn_H As New DataTable
    Public gdtbKyaku_H As New DataTable
    ''' <summary>
    ''' fncBumon_Nm_Get searches this table with Rows.Find, so it needs a primary key on CD and an
    ''' NM column, and fncDataTable_Fill adds each row as an Int32 CD then a string NM in that
    ''' column order.
    ''' </summary>
    Public gdtbBumon As New DataTable
    ''' <summary>
    ''' This has the same layout as gdtbBumon, and fncDataTable_Fill clears it before each fill, so
    ''' an empty or failing query leaves it empty.
    ''' </summary>
    Public gdtbSiire As New DataTable
    Public gdtbMaker As New DataTable
    Public gdtbColor As New DataTable
    Public gdtbSize As New DataTable
    Public gdtbkisetu As New DataTable
    ''' <summary>
    ''' Given to clsSNAME.fncGetPaternSize with no columns, it gets SIZEPAT as primary key and
    ''' VALUE1_1 to VALUE1_10 defaulting to 0, while existing columns are reused as they are.
    ''' </summary>
    Public gdtbSIZEPAT As New DataTable
    Public gintSIZEPAT_Table_No As Integer
    Public gblnChk1_1 As Boolean
    Public gblnChk1_2 As Boolean
    Public gblnChk1_3 As Boolean
    Public gintGyo As Integer
    Public gintGyo_Co As Integer
    Public gintGyo_Back As Integer
#End Region

#Region "画面定義"
    ''' <summary>One text-box item of the layout file (fields 1 to 18 of its record).</summary>
    Public Structure udt項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mstrInitFrom As String
        Public mstrInitTo As String
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    ''' <summary>A check-box or radio group of the layout file: the group box and its eight boxes.</summary>
    Public Structure udtボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX As Integer
        Public mintLocationY As Integer
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer
        Public mblnchkNm1Flag As Boolean
        Public mintchkNm1_X As Integer
        Public mintchkNm1_Y As Integer
        Public mstrchkNm1 As String
        Public mblnchkNm1_Chk As Boolean
        Public mblnchkNm2Flag As Boolean
        Public mintchkNm2_X As Integer
        Public mintchkNm2_Y As Integer
        Public mstrchkNm2 As String
        Public mblnchkNm2_Chk As Boolean
        Public mblnchkNm3Flag As Boolean
        Public mintchkNm3_X As Integer
        Public mintchkNm3_Y As Integer
        Public mstrchkNm3 As String
        Public mblnchkNm3_Chk As Boolean
        Public mblnchkNm4Flag As Boolean
        Public mintchkNm4_X As Integer
        Public mintchkNm4_Y As Integer
        Public mstrchkNm4 As String
        Public mblnchkNm4_Chk As Boolean
        Public mblnchkNm5Flag As Boolean
        Public mintchkNm5_X As Integer
        Public mintchkNm5_Y As Integer
        Public mstrchkNm5 As String
        Public mblnchkNm5_Chk As Boolean
        Public mblnchkNm6Flag As Boolean
        Public mintchkNm6_X As Integer
        Public mintchkNm6_Y As Integer
        Public mstrchkNm6 As String
        Public mblnchkNm6_Chk As Boolean
        Public mblnchkNm7Flag As Boolean
        Public mintchkNm7_X As Integer
        Public mintchkNm7_Y As Integer
        Public mstrchkNm7 As String
        Public mblnchkNm7_Chk As Boolean
        Public mblnchkNm8Flag As Boolean
        Public mintchkNm8_X As Integer
        Public mintchkNm8_Y As Integer
        Public mstrchkNm8 As String
        Public mblnchkNm8_Chk As Boolean
    End Structure

    ''' <summary>Column headings of the report and the CSV (fields 1 to 30 of a header record).</summary>
    Public Structure udt帳票ヘッダー項目Data
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String
    End Structure

    Public Structure udtCommandData
        Public mstrCommand As String
    End Structure

    ''' <summary>
    ''' A bound of 23 gives 24 items, indices 0 to 23.
    ''' </summary>
    Public gudt項目Data(23) As udt項目Data
    ''' <summary>
    ''' The bounds give three check-box groups (0 to 2) and four radio groups (0 to 3), all of the
    ''' same eight-box layout.
    ''' </summary>
    Public gudtチェックボックス項目Data(2) As udtボックス項目Data
    Public gudtラジオボックス項目Data(3) As udtボックス項目Data
    ''' <summary>
    ''' There are five header records, 0 to 4, each holding up to 30 headings.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(4) As udt帳票ヘッダー項目Data
    ''' <summary>
    ''' There are six command entries, 0 to 5.
    ''' </summary>
    Public gudtCommandData(5) As udtCommandData
#End Region

#Region "ファンクションキー色"
    ''' <summary>
    ''' Back and fore colours come in pairs per output kind: 表示, 即印字, PDF and CSV.
    ''' </summary>
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Wheat
    Public gcolFＣＳＶ As Color = Color.Black
#End Region

#Region "名称取得"
    ''' <summary>
    ''' This runs a TENPO query through gobjTenpo on every call, unlike the other look-ups, which
    ''' search a work table in memory.
    ''' </summary>
    Public Function FncTenpo_Nm_Get(ByVal intCd As Integer) As String
        Return gobjTenpo.fncTenpo_Nm_Get(intCd)
    End Function

    ''' <summary>
    ''' This searches the in-memory gdtbSiire only, so a supplier added to the database after that
    ''' table was filled is not found.
    ''' </summary>
    Public Function fncSiire_Nm_Get(ByVal intCd As Integer) As String
        Return fncNm_Get(gdtbSiire, intCd)
    End Function

    ''' <summary>
    ''' This does the same in-memory search on gdtbMaker.
    ''' </summary>
    Public Function fncMaker_Nm_Get(ByVal intCd As Integer) As String
        Return fncNm_Get(gdtbMaker, intCd)
    End Function

    Public Function fncBumon_Nm_Get(ByVal intCd As Integer) As String
        Return fncNm_Get(gdtbBumon, intCd)
    End Function

    ''' <summary>
    ''' This does the same search on gdtbSize, keyed by an Integer code.
    ''' </summary>
    Public Function fncSize_Nm_Get(ByVal intCd As Integer) As String
        Return fncNm_Get(gdtbSize, intCd)
    End Function

    ''' <summary>NM of the row whose CD is intCd in a table of SUBMaster_NM_Table; "" when unknown.</summary>
    Private Function fncNm_Get(ByVal dtb As DataTable, ByVal intCd As Integer) As String
        ' Rows.Find matches the primary key, so a table without one throws
        ' MissingPrimaryKeyException instead of returning Nothing.
        Dim dtrow As DataRow = dtb.Rows.Find(intCd)
        ' A code with no row, for example 0 in a table whose codes start at 1, gives "" so callers
        ' can show a blank name.
        If dtrow Is Nothing Then
            Return ""
        End If
        ' CStr of a DBNull NM throws InvalidCastException, so every row needs a non-null NM.
        Return CStr(dtrow("NM"))
    End Function
#End Region

End Module
