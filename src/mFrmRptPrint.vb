''' <summary>
''' Runs RptYA0210_Out on gdtbMain and, by gintPrintType, shows it (1), prints it (2) or exports it
''' as PDF (3).
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form
End Class
