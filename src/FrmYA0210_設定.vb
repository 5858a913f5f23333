''' <summary>
''' This program's settings: the printer of its reports. It is kept in the layout file
''' (Xmlプリンター), which gives the printer of F6 (gstrPrinterNm) and header slot 11.
''' </summary>
Public Class FrmYA0210_設定

    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(OrderMonitorForm.XmlData))
    Private mstrXml画面定義_File As String
    Private mXml画面定義 As OrderMonitorForm.XmlData

    Private Sub FrmYA0210_設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mstrXml画面定義_File = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        Using srd As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            mXml画面定義 = CType(serializer.Deserialize(srd), OrderMonitorForm.XmlData)
        End Using
        For Each strPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmbプリンター.Items.Add(strPrinter)
        Next
        cmbプリンター.Text = mXml画面定義.Xmlプリンター
    End Sub

    ''' <summary>Saves the printer into the layout file and shows it in the header.</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mXml画面定義.Xmlプリンター = cmbプリンター.Text.Trim()
        Using stw As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
            serializer.Serialize(stw, mXml画面定義)
        End Using
        gstrPrinterNm = mXml画面定義.Xmlプリンター
        gFrmプリント範囲.CntHP.mcntHP_NAME(11) = gstrPrinterNm
        gFrmプリント範囲.CntHP.mcntHP_Disp()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
