''' <summary>Master search form. Load hands it the connection; this program opens no search.</summary>
Public Class FrmMs_Get
    Inherits System.Windows.Forms.Form
    Public mcnnMate As Npgsql.NpgsqlConnection
End Class
