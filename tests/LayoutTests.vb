''' <summary>The layout file of the range screen.</summary>
Public Class LayoutTests
    <Fact>
    Public Sub MissingLayoutFileIsWrittenWithTheDefaults()
        Dim strDir As String = NewAppFolder()
        Dim frm As New OrderMonitorForm
        CallPrivate(frm, "subXml_画面定義_Read")

        ' The default layout file is written under INI in the application folder, in Shift_JIS.
        Dim strFile As String = System.IO.Path.Combine(strDir, "INI", "YA0210_発注モニター.xml")
        Dim strText As String = System.IO.File.ReadAllText(strFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("店舗コード*:", strText)
        Assert.Equal("店舗コード*:   ", gudt項目Data(1).mstrName)
        Assert.Equal(1, gudt項目Data(1).mintFlag)
        ' The store item's default range is 0 to 99999, the same values the range screen shows.
        Assert.Equal(0L, gudt項目Data(1).mlngInitFrom)
        Assert.Equal(99999L, gudt項目Data(1).mlngInitTo)
        Assert.Equal(8, gudt項目Data(7).mintHome)
    End Sub
End Class
