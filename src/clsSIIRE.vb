''' <summary>Supplier master (SIIRE). SOUGAKU 1 marks a supplier billed on gross amounts.</summary>
Public Class clsSIIRE
    Inherits clsMaster

    Public Structure udtSIIRE
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mstrNM As String
        Public mintSOUGAKU As Integer
    End Structure
    Public mudtSIIRE(0) As udtSIIRE

    Protected Overrides ReadOnly Property mstrTable As String
        Get
            Return "SIIRE"
        End Get
    End Property

    ''' <summary>Like fncSQL_DataTable_Index_Get, for the 帳合 suppliers (CHOAI 1) only.</summary>
    Public Function fncSQL_DataTable_DataGridIndex_Get帳合(ByVal dtb As DataTable) As Boolean
        Return fncDataTable_Fill(dtb, "SELECT CD, NM FROM SIIRE WHERE KAISYA = @KAISYA AND CHOAI = 1 ORDER BY CD")
    End Function

    Public Sub sub_Clear_All()
        ReDim mudtSIIRE(0)
    End Sub

    ''' <summary>Reads the supplier of mudtSIIRE(0).mintKAISYA and .mintCD; False when it does not exist.</summary>
    Public Function fnc仕入先_get() As Boolean
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT NM, SOUGAKU FROM SIIRE WHERE KAISYA = @KAISYA AND CD = @CD", mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mudtSIIRE(0).mintKAISYA)
        cmd.Parameters.AddWithValue("CD", mudtSIIRE(0).mintCD)
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            If Not rdr.Read() Then
                Return False
            End If
            mudtSIIRE(0).mstrNM = rdr.GetString(0)
            mudtSIIRE(0).mintSOUGAKU = rdr.GetInt32(1)
        End Using
        Return True
    End Function
End Class
