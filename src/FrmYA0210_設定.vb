''' <summary>This program's settings: the printer of its reports, kept in the layout file.</summary>
Public Class FrmYA0210_設定
    Inherits System.Windows.Forms.Form
End Class
