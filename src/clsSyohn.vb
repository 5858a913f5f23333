''' <summary>Item master (SYOHN): an item's name per store; store 0 holds the company-wide items.</summary>
Public Class clsSyohn
    Public mcnnMate As Npgsql.NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mintKaisya As Integer
    Public mintTenpo As Integer
    Public mlngCd As Long
    Public mstrSyohn_Name As String = ""
    Public mintSyohnTenpoLock As Integer

    ''' <summary>Whether item mlngCd exists for store mintTenpo; its name goes to mstrSyohn_Name.</summary>
    Public Function fncSyohn_Check() As Boolean
        Dim cmd As New Npgsql.NpgsqlCommand("SELECT NM FROM SYOHN WHERE KAISYA = @KAISYA AND TENPO = @TENPO AND CD = @CD", mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
        cmd.Parameters.AddWithValue("TENPO", mintTenpo)
        cmd.Parameters.AddWithValue("CD", mlngCd)
        Dim objNm As Object = cmd.ExecuteScalar()
        If objNm Is Nothing Then
            Return False
        End If
        mstrSyohn_Name = CStr(objNm)
        Return True
    End Function
End Class
