''' <summary>
''' Runs RptYA0210_Out on gdtbMain and, by gintPrintType, shows it (1), prints it (2) or exports it
''' as PDF (3). The report is made when the form loads, because it reads gdtbMain when it is created.
''' Printing and PDF end the dialog by DialogResult, since Mono ignores a Close before the window is active.
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim rpt As RptYA0210_Out

        '印刷連番（1～999）
        gobjCommDB.mintPrintSEQ_999 = gobjCommDB.mintPrintSEQ_999 Mod 999 + 1

        rpt = New RptYA0210_Out
        rpt.Run()

        Select Case gintPrintType
            Case 1  '表示
                Me.Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")
                Me.Bounds = Screen.PrimaryScreen.WorkingArea
                Me.Controls.Add(New DataDynamics.ActiveReports.Viewer With {.Dock = DockStyle.Fill, .Document = rpt.Document})
            Case 2  '即印字（プリンター未設定時は既定のプリンター）
                rpt.Document.Print(gstrPrinterNm)
                Me.DialogResult = DialogResult.OK
            Case 3  'ＰＤＦ
                rpt.Document.ExportPdf(gobjCommDB.mstrCSV_Write_File_Name)
                Me.DialogResult = DialogResult.OK
        End Select
    End Sub
End Class
