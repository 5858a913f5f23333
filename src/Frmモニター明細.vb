''' <summary>
''' The order fetch: condition slots (gPara基本) and column flags (gPara取得M) are set by the caller,
''' ShowDialog runs the SELECT into gdtbOutTableM. gblnCancel tells whether it was stopped.
''' </summary>
Public Class Frmモニター明細
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When blnWhereFlag is set, the slot's column must lie between lngFrom and lngTo, both ends
    ''' included.
    ''' </summary>
    Public Structure udtPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
    End Structure
    Public Structure udtPara取得
        Public blnGetFlag As Boolean
    End Structure

    Public gcnnMate As Npgsql.NpgsqlConnection
    ''' <summary>
    ''' Only the slots that are keys of mdic条件列 are read.
    ''' </summary>
    Public gPara基本(29) As udtPara基本
    Public gPara取得M(58) As udtPara取得
    Public gdtbOutTableM As New DataTable
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTABLE As Integer
    Public gblnGeT明細 As Boolean
    Public gblnGet合計 As Boolean
    Public gblnCancel As Boolean

    ''' <summary>
    ''' For slots 3, 6, 7, 8 and 29, a True Free flag puts the SET array in place of the range,
    ''' whatever blnWhereFlag says.
    ''' </summary>
    Public mblnTenpoFree As Boolean
    Public mudtTENPO_SET() As Integer = {}
    Public mintTENPO_Free_MAX As Integer
    Public mblnBumonFree As Boolean
    Public mudtBUMON_SET() As Integer = {}
    Public mintBUMON_Free_MAX As Integer
    Public mblnSiireFree As Boolean
    Public mudtSIIRE_SET() As Integer = {}
    Public mintSIIRE_Free_MAX As Integer
    Public mblnMakerFree As Boolean
    Public mudtMAKER_SET() As Integer = {}
    Public mintMAKER_Free_MAX As Integer
    Public mblnKisetuFree As Boolean
    Public mudtKISETU_SET() As Integer = {}
    Public mintKISETU_Free_MAX As Integer

    ''' <summary>gPara基本 slot number to its HACHU_M column.</summary>
    Private Shared ReadOnly mdic条件列 As New Dictionary(Of Integer, String) From {
        {1, "S_DATE"}, {3, "TENPO"}, {6, "BUMON"}, {7, "SIIRE"}, {8, "MAKER"}, {11, "TANTO"},
        {18, "KUBN"}, {20, "DENP"}, {26, "NDATE"}, {29, "KISETU"}}
    ''' <summary>gPara取得M number to its HACHU_M columns (16 is the slip-line key MGYO and GYO).</summary>
    Private Shared ReadOnly mdic取得列 As New Dictionary(Of Integer, String()) From {
        {2, {"TENPO"}}, {3, {"S_DATE"}}, {4, {"NDATE"}}, {5, {"KUBN"}}, {6, {"DENP"}}, {7, {"MAKER"}},
        {8, {"MAKER"}}, {9, {"HAHOU"}}, {10, {"HINBAN"}}, {11, {"TOKUBAI"}}, {12, {"TANTO"}},
        {13, {"TAXKUBN"}}, {14, {"TAXKUBN"}}, {16, {"MGYO", "GYO"}}, {17, {"MPOS"}}, {18, {"SIZENO"}},
        {20, {"KOSU"}}, {21, {"DKIN"}}, {22, {"UKIN"}}, {23, {"SIZEPAT"}}, {39, {"BUMON"}},
        {41, {"COLOR"}}, {42, {"KISETU"}}, {53, {"SIIRE"}}, {55, {"ITAK"}}, {57, {"DKINS"}}, {58, {"UKINS"}}}

    Private ReadOnly lblMsg As New Label With {.Location = New Point(12, 12), .Size = New Size(336, 20)}
    Private ReadOnly pbr As New ProgressBar With {.Location = New Point(12, 40), .Size = New Size(336, 20), .Style = ProgressBarStyle.Marquee}
    Private WithEvents btn中止 As New Button With {.Location = New Point(136, 72), .Size = New Size(88, 28), .Text = "中止"}
    ''' <summary>
    ''' Kept so that 中止 can cancel the command that is running.
    ''' </summary>
    Private mcmd As Npgsql.NpgsqlCommand
    Private mbln中止 As Boolean

    Public Sub New()
        Text = "データ抽出"
        ClientSize = New Size(360, 112)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ControlBox = False
        Controls.AddRange(New Control() {lblMsg, pbr, btn中止})
    End Sub

    ''' <summary>Clears every condition slot, column flag and free-selection list.</summary>
    Public Sub subPara_new()
        ' ReDim without Preserve gives fresh arrays, so every flag is False and every bound 0.
        ReDim gPara基本(29)
        ReDim gPara取得M(58)
        mblnTenpoFree = False
        ' ReDim (-1) gives an empty array.
        ReDim mudtTENPO_SET(-1)
        mintTENPO_Free_MAX = 0
        mblnBumonFree = False
        ReDim mudtBUMON_SET(-1)
        mintBUMON_Free_MAX = 0
        mblnSiireFree = False
        ReDim mudtSIIRE_SET(-1)
        mintSIIRE_Free_MAX = 0
        mblnMakerFree = False
        ReDim mudtMAKER_SET(-1)
        mintMAKER_Free_MAX = 0
        mblnKisetuFree = False
        ReDim mudtKISETU_SET(-1)
        mintKISETU_Free_MAX = 0
    End Sub

    ''' <summary>
    ''' Runs the SELECT on the order lines (HACHU_M) off the window's thread, so that 中止 can cancel
    ''' it. Success fills gdtbOutTableM and leaves gblnCancel False; 中止 or an error leaves it True.
    ''' </summary>
    Private Sub Frmモニター明細_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim dtb As New DataTable
        ' The fetch counts as stopped until subFetch_End sees it succeed.
        gblnCancel = True
        mbln中止 = False
        ' The message line shows message 37 only when FncGET_MSG returns True.
        If gobjCommDB.FncGET_MSG(37, 37) Then lblMsg.Text = gobjCommDB.mstrMsg_1
        mcmd = fncSelect_Make()
        ' Fill runs on a pool thread; ContinueWith runs whether it succeeds, faults or is
        ' cancelled, and BeginInvoke brings subFetch_End back to the window's thread.
        Threading.Tasks.Task.Run(Sub() Call New Npgsql.NpgsqlDataAdapter(mcmd).Fill(dtb)).ContinueWith(
            Sub(tsk) BeginInvoke(New MethodInvoker(Sub() subFetch_End(tsk, dtb))))
    End Sub

    Private Sub subFetch_End(ByVal tsk As Threading.Tasks.Task, ByVal dtb As DataTable)
        ' After 中止, nothing is shown or stored, even when the cancel made the fetch fault.
        If mbln中止 Then
        ElseIf tsk.IsFaulted Then
            ' Task.Exception is an AggregateException, so the message comes from the exception it
            ' wraps.
            MsgBox(tsk.Exception.InnerException.Message)
        Else
            gdtbOutTableM = dtb
            gblnCancel = False
        End If
        ' Under Mono, Close is ignored until the window manager has made this dialog active; DialogResult is not.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btn中止_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn中止.Click
        mbln中止 = True
        ' The flag is set before Cancel, so subFetch_End treats the outcome as stopped.
        mcmd.Cancel()
    End Sub

    ''' <summary>The SELECT of the requested columns, for the company's rows within the conditions.</summary>
    Private Function fncSelect_Make() As Npgsql.NpgsqlCommand
        Dim cmd As New Npgsql.NpgsqlCommand("", gcnnMate)
        Dim lst列 As New List(Of String)
        ' Rows are always limited to the company in gintIni会社.
        Dim strWhere As String = " WHERE KAISYA = @KAISYA"
        cmd.Parameters.AddWithValue("KAISYA", gintIni会社)
        ' Numbers 7 and 8 both map to MAKER and 13 and 14 to TAXKUBN; Contains keeps each column
        ' once in the list.
        For Each kvp As KeyValuePair(Of Integer, String()) In mdic取得列
            If gPara取得M(kvp.Key).blnGetFlag Then
                For Each str列 As String In kvp.Value
                    If Not lst列.Contains(str列) Then lst列.Add(str列)
                Next
            End If
        Next
        For Each kvp As KeyValuePair(Of Integer, String) In mdic条件列
            Dim blnFree As Boolean = False
            Dim intSET() As Integer = {}
            Select Case kvp.Key
                Case 3 : blnFree = mblnTenpoFree : intSET = mudtTENPO_SET
                Case 6 : blnFree = mblnBumonFree : intSET = mudtBUMON_SET
                Case 7 : blnFree = mblnSiireFree : intSET = mudtSIIRE_SET
                Case 8 : blnFree = mblnMakerFree : intSET = mudtMAKER_SET
                Case 29 : blnFree = mblnKisetuFree : intSET = mudtKISETU_SET
            End Select
            If blnFree Then
                ' The array is passed as one parameter to = ANY; an empty array matches no row.
                strWhere &= " AND " & kvp.Value & " = ANY(@SET" & kvp.Key & ")"
                cmd.Parameters.AddWithValue("SET" & kvp.Key, intSET)
            ElseIf gPara基本(kvp.Key).blnWhereFlag Then
                ' BETWEEN includes both bounds, as in fncIn範囲 on the range screen.
                strWhere &= " AND " & kvp.Value & " BETWEEN @F" & kvp.Key & " AND @T" & kvp.Key
                cmd.Parameters.AddWithValue("F" & kvp.Key, gPara基本(kvp.Key).lngFrom)
                cmd.Parameters.AddWithValue("T" & kvp.Key, gPara基本(kvp.Key).lngTo)
            End If
        Next
        ' Each column is aliased to its own name in double quotes, so PostgreSQL keeps it in upper
        ' case, for example TENPO AS "TENPO", and gdtbOutTableM's columns carry those names.
        cmd.CommandText = "SELECT " & String.Join(", ", lst列.ConvertAll(Function(s) s & " AS """ & s & """")) & " FROM HACHU_M" & strWhere
        Return cmd
    End Function
End Class
