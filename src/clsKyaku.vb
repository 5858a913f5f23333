''' <summary>Customer master. Load hands it the connection; this program reads nothing from it.</summary>
Public Class clsKyaku
    Public mcnnMate As Npgsql.NpgsqlConnection
    Public mobjcommDB As clsCommDB
End Class
