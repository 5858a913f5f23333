''' <summary>Start and exit: the settings file, the database, the messages and the masters.</summary>
Public Class StartTests
    ''' <summary>Runs action with the settings file beside the runner pointed at the test database.</summary>
    Private Sub WithSettings(ByVal strStaff As String, ByVal action As Action(Of String))
        Dim strIni As String = System.IO.Path.Combine(Application.StartupPath, "INI", "YA0210_初期設定.xml")
        ' The layout file may be written during the test and is deleted afterwards.
        Dim strLayout As String = System.IO.Path.Combine(Application.StartupPath, "INI", "YA0210_発注モニター.xml")
        ' The original text is kept so that the Finally block can restore the file exactly.
        Dim strOriginal As String = System.IO.File.ReadAllText(strIni)
        Dim xml As XDocument = XDocument.Parse(strOriginal)
        ' The connection string points to the test database.
        xml.Root.Element("Xmlオラクル").Value = ConnectionString
        xml.Root.Element("Xml担当者").Value = strStaff
        xml.Save(strIni)
        Try
            action(strIni)
        Finally
            ' The file is restored, the layout deleted and the globals reset, even when the action
            ' fails.
            System.IO.File.WriteAllText(strIni, strOriginal)
            System.IO.File.Delete(strLayout)
            NewGlobals()
        End Try
    End Sub

    <Fact>
    Public Sub StartReadsSettingsAndMastersAndExitSavesTheStaffCode()
        ResetDatabase(System.IO.File.ReadAllText(RepoPath("db/sample.sql")))
        WithSettings("42",
            Sub(strIni)
                NewGlobals()
                Dim frm As New OrderMonitorForm
                ' Load is called directly, with the form as sender, as its event would call it.
                CallPrivate(frm, "OrderMonitorForm_Load", frm, EventArgs.Empty)
                CallPrivate(frm, "SUBMaster_NM_Table")
                Assert.Equal(99999, gintIni処理店舗)
                Assert.Equal(42L, glngIni担当者)
                Assert.Equal("サンプル商事株式会社", gstrSysNM)
                Assert.Equal("M", fncSize_Nm_Get(2))
                Assert.Equal("大阪繊維", fncSiire_Nm_Get(200))
                Assert.Equal("駅前店", FncTenpo_Nm_Get(2))
                ' An unknown maker code gives an empty name.
                Assert.Equal("", fncMaker_Nm_Get(9999))

                CallPrivate(frm, "OrderMonitorForm_FormClosed", frm, New FormClosedEventArgs(CloseReason.UserClosing))
                ' The staff code 42 is saved padded to five digits, as 00042.
                Assert.Contains("<Xml担当者>00042</Xml担当者>", System.IO.File.ReadAllText(strIni))
            End Sub)
    End Sub

    <Fact>
    Public Sub FailuresOfTheStart()
        ResetDatabase()
        NewGlobals()
        ' No database: the connection can't be opened.
        gobjCommDB.Xml初期設定.Xmlオラクル = "Host=127.0.0.1;Port=1;Database=none;Username=none;Password=none;Timeout=2"
        Assert.False(gobjCommDB.pfcDBOpen())
        ' No settings file in the start folder.
        gobjCommDB.mstrPATH = NewAppFolder()
        Assert.False(gobjCommDB.pfc共通開始(Nothing))

        ' A broken layout file: message 90.
        gobjCommDB.mcnnMate = New Npgsql.NpgsqlConnection(ConnectionString)
        gobjCommDB.mcnnMate.Open()
        ' The layout file is valid XML but holds only Xml店舗.
        System.IO.File.WriteAllText(System.IO.Path.Combine(gstrAPL_PATH, "INI", "YA0210_発注モニター.xml"), "<XmlData><Xml店舗>1,2</Xml店舗></XmlData>")
        Dim lstMsg As List(Of String) = CaptureMessages(Sub() CallPrivate(New OrderMonitorForm, "subXml_画面定義_Read"))
        Assert.Equal({"画面定義ファイルが読み込めません。プログラムを終了します。"}, lstMsg.ToArray())

        ' No size pattern: negative.
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate
        ' There are no SNAME rows in the main range 701 to 799, since the database was reset
        ' without data.
        gobjSNAME.mintFromMain = 701
        gobjSNAME.mintToMain = 799
        Assert.True(gobjSNAME.fncGetPaternSize(New DataTable) < 0)
        gobjCommDB.mcnnMate.Close()
    End Sub
End Class
