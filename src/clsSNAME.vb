''' <summary>
''' Names master (SNAME): entries by main code and sub code. Main 3 holds seasons, 6 sizes, 8
''' colours, 999 other settings, and 701 to 799 the size patterns, whose subs 1 to 10 are the
''' positions with the size code in VALUE1.
''' </summary>
Public Class clsSNAME
    Public mcnnMate As Npgsql.NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mintKaisya As Integer
    Public mintMain As Integer
    Public mintFromMain As Integer
    Public mintToMain As Integer

    Public Structure udtSNAME
        Public mintKAISYA As Integer
        Public mintMAIN As Integer
        Public mlngSUB As Long
        Public mstrNM As String
        Public mdecVALUE1 As Decimal
    End Structure
    Public mudtSNAME(0) As udtSNAME

    ''' <summary>Fills CD (the sub code) and NM of dtb with the entries of main code mintMain.</summary>
    Public Function fncSNAME_DataTable_Get_NM(ByVal dtb As DataTable) As Boolean
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT SUB, NM FROM SNAME WHERE KAISYA = @KAISYA AND MAIN = @MAIN ORDER BY SUB", mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
        cmd.Parameters.AddWithValue("MAIN", mintMain)
        dtb.Clear()
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            While rdr.Read()
                dtb.Rows.Add(CInt(rdr.GetInt64(0)), rdr.GetString(1))
            End While
        End Using
        Return dtb.Rows.Count > 0
    End Function

    ''' <summary>Reads the entry of mudtSNAME(0)'s company, main and sub code; False when there is none.</summary>
    Public Function fncその他名_get() As Boolean
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT NM, VALUE1 FROM SNAME WHERE KAISYA = @KAISYA AND MAIN = @MAIN AND SUB = @SUB", mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mudtSNAME(0).mintKAISYA)
        cmd.Parameters.AddWithValue("MAIN", mudtSNAME(0).mintMAIN)
        cmd.Parameters.AddWithValue("SUB", mudtSNAME(0).mlngSUB)
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            If Not rdr.Read() Then
                Return False
            End If
            mudtSNAME(0).mstrNM = rdr.GetString(0)
            mudtSNAME(0).mdecVALUE1 = rdr.GetDecimal(1)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Fills dtb, keyed by SIZEPAT (the main code), with VALUE1_1 to VALUE1_10: the size codes of
    ''' the pattern's ten positions, 0 where a position is empty. Main codes mintFromMain to
    ''' mintToMain. Returns the number of patterns, or -1 when there is none.
    ''' </summary>
    Public Function fncGetPaternSize(ByVal dtb As DataTable) As Integer
        Dim i As Integer
        Dim dtrow As DataRow
        If dtb.Columns.Count = 0 Then
            dtb.PrimaryKey = New DataColumn() {dtb.Columns.Add("SIZEPAT", GetType(Integer))}
            For i = 1 To 10
                dtb.Columns.Add("VALUE1_" & i, GetType(Integer)).DefaultValue = 0
            Next
        End If
        dtb.Clear()
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT MAIN, SUB, VALUE1 FROM SNAME WHERE KAISYA = @KAISYA AND MAIN BETWEEN @FROM AND @TO AND SUB BETWEEN 1 AND 10", mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
        cmd.Parameters.AddWithValue("FROM", mintFromMain)
        cmd.Parameters.AddWithValue("TO", mintToMain)
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            While rdr.Read()
                dtrow = dtb.Rows.Find(rdr.GetInt32(0))
                If dtrow Is Nothing Then
                    dtrow = dtb.Rows.Add(rdr.GetInt32(0))
                End If
                dtrow("VALUE1_" & rdr.GetInt64(1)) = CInt(rdr.GetDecimal(2))
            End While
        End Using
        If dtb.Rows.Count = 0 Then
            Return -1
        End If
        Return dtb.Rows.Count
    End Function
End Class
