''' <summary>Shift+F5 設定: the printer of this program's reports.</summary>
Public Class SettingsTests
    <Fact>
    Public Sub OkKeepsTheNewPrinterInTheLayoutFile()
        NewGlobals()
        NewAppFolder()
        CallPrivate(New OrderMonitorForm, "subXml_画面定義_Read")
        gFrmプリント範囲.mstr画面定義_File = "\INI\YA0210_発注モニター.xml"

        Dim frm As New FrmYA0210_設定
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                If frm.Visible Then
                    tmr.Stop()
                    frm.Controls("cmbプリンター").Text = "経理部プリンター"
                    CType(frm.Controls("btnOK"), Button).PerformClick()
                End If
            End Sub
        tmr.Start()
        frm.ShowDialog()

        Assert.Equal("経理部プリンター", gstrPrinterNm)
        Assert.Equal("経理部プリンター", gFrmプリント範囲.CntHP.mcntHP_NAME(11))
        ' A later start reads it from the layout file, with the rest of the layout unchanged.
        gstrPrinterNm = ""
        Dim frmNext As New OrderMonitorForm
        CallPrivate(frmNext, "subXml_画面定義_Read")
        Assert.Equal("経理部プリンター", frmNext.mXml画面定義.Xmlプリンター)
        Assert.Equal("経理部プリンター", gstrPrinterNm)
        Assert.Equal(99999L, gudt項目Data(1).mlngInitTo)
    End Sub
End Class
