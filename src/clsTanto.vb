''' <summary>Staff master (TANTO).</summary>
Public Class clsTanto
    Inherits clsMaster

    Protected Overrides ReadOnly Property mstrTable As String
        Get
            Return "TANTO"
        End Get
    End Property

    ''' <summary>Whether the staff code exists for the company.</summary>
    Public Function fncTanto_Check(ByVal lngCd As Long) As Boolean
        Return fncScalar("SELECT 1 FROM TANTO WHERE KAISYA = @KAISYA AND CD = @CD",
                         New Npgsql.NpgsqlParameter("KAISYA", gintIni会社), New Npgsql.NpgsqlParameter("CD", lngCd)) IsNot Nothing
    End Function
End Class
