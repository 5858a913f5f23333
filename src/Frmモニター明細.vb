''' <summary>
''' The order fetch: condition slots (gPara基本) and column flags (gPara取得M) are set by the caller,
''' ShowDialog runs the SELECT into gdtbOutTableM. gblnCancel tells whether it was stopped.
''' </summary>
Public Class Frmモニター明細
    Inherits System.Windows.Forms.Form

    Public Structure udtPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
    End Structure
    Public Structure udtPara取得
        Public blnGetFlag As Boolean
    End Structure

    Public gcnnMate As Npgsql.NpgsqlConnection
    Public gPara基本(29) As udtPara基本
    Public gPara取得M(58) As udtPara取得
    Public gdtbOutTableM As New DataTable
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTABLE As Integer
    Public gblnGeT明細 As Boolean
    Public gblnGet合計 As Boolean
    Public gblnCancel As Boolean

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

    Public Sub subPara_new()
    End Sub
End Class
