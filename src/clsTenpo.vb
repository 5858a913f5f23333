''' <summary>Store master (TENPO).</summary>
Public Class clsTenpo
    Inherits clsMaster

    ''' <summary>
    ''' The inherited CD/NM list query reads the TENPO table under this name.
    ''' </summary>
    Protected Overrides ReadOnly Property mstrTable As String
        Get
            Return "TENPO"
        End Get
    End Property

    ''' <summary>The store's name, "" for an unknown store.</summary>
    Public Function fncTenpo_Nm_Get(ByVal intCd As Integer) As String
        ' The company bound here is the global gintIni会社, not the inherited mintKaisya.
        Dim objNm As Object = fncScalar("SELECT NM FROM TENPO WHERE KAISYA = @KAISYA AND CD = @CD",
                                        New Npgsql.NpgsqlParameter("KAISYA", gintIni会社), New Npgsql.NpgsqlParameter("CD", intCd))
        ' ExecuteScalar gives Nothing when no store matches, and that case returns "".
        If objNm Is Nothing Then
            Return ""
        End If
        Return CStr(objNm)
    End Function
End Class
