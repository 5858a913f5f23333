''' <summary>System master (SYSTM): one row per company.</summary>
Public Class clsSystm
    ''' <summary>
    ''' This must be set and open before fncシステム_get runs, since its query uses this connection
    ''' alone.
    ''' </summary>
    Public mcnnMate As Npgsql.NpgsqlConnection

    Public Structure udtSYSTM
        Public mintKAISYA As Integer
        Public mintHAJIME As Integer
        Public mintSIME As Integer
        Public mstrNM As String
        Public mstrADDR1 As String
        Public mstrADDR2 As String
        Public mstrTEL As String
    End Structure
    Public mudtSYSTM(0) As udtSYSTM

    Public Sub subシステム_Clear_All()
        ' ReDim without Preserve gives a fresh element with numbers at 0 and strings at Nothing,
        ' so the four texts are set to "" next.
        ReDim mudtSYSTM(0)
        With mudtSYSTM(0)
            .mstrNM = ""
            .mstrADDR1 = ""
            .mstrADDR2 = ""
            .mstrTEL = ""
        End With
    End Sub

    ''' <summary>Reads the row of mudtSYSTM(0).mintKAISYA; False when there is none.</summary>
    Public Function fncシステム_get() As Boolean
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT HAJIME, SIME, NM, ADDR1, ADDR2, TEL FROM SYSTM WHERE KAISYA = @KAISYA", mcnnMate)
        ' Only mintKAISYA is input here; every other field of mudtSYSTM(0) is written by the read
        ' below.
        cmd.Parameters.AddWithValue("KAISYA", mudtSYSTM(0).mintKAISYA)
        Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            ' With no row the fields keep what they held, so after subシステム_Clear_All the texts
            ' stay "" rather than Nothing.
            If Not rdr.Read() Then
                Return False
            End If
            With mudtSYSTM(0)
                .mintHAJIME = rdr.GetInt32(0)
                .mintSIME = rdr.GetInt32(1)
                .mstrNM = rdr.GetString(2)
                .mstrADDR1 = rdr.GetString(3)
                .mstrADDR2 = rdr.GetString(4)
                .mstrTEL = rdr.GetString(5)
            End With
        End Using
        Return True
    End Function
End Class
