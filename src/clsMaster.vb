''' <summary>
''' What the master classes share: the connection and common object that Load hands them, the
''' company, and the CD/NM list of a master table for the company.
''' </summary>
Public MustInherit Class clsMaster
    Public mcnnMate As Npgsql.NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mintKaisya As Integer

    ''' <summary>The master table that fncSQL_DataTable_Index_Get reads.</summary>
    Protected MustOverride ReadOnly Property mstrTable As String

    ''' <summary>Fills CD and NM of dtb with the company's rows of the master, in CD order.</summary>
    Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        Return fncDataTable_Fill(dtb, "SELECT CD, NM FROM " & mstrTable & " WHERE KAISYA = @KAISYA ORDER BY CD")
    End Function

    Protected Function fncDataTable_Fill(ByVal dtb As DataTable, ByVal strSQL As String) As Boolean
        Dim cmd As New Npgsql.NpgsqlCommand(strSQL, mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
        dtb.Clear()
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            While rdr.Read()
                dtb.Rows.Add(rdr.GetInt32(0), rdr.GetString(1))
            End While
        End Using
        Return dtb.Rows.Count > 0
    End Function

    ''' <summary>The first column of the first row, or Nothing when the query finds no row.</summary>
    Protected Function fncScalar(ByVal strSQL As String, ParamArray prms() As Npgsql.NpgsqlParameter) As Object
        Dim cmd As New Npgsql.NpgsqlCommand(strSQL, mcnnMate)
        cmd.Parameters.AddRange(prms)
        Return cmd.ExecuteScalar()
    End Function
End Class
