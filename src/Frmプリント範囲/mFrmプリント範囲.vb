Namespace Frmプリント範囲
    ''' <summary>
    ''' The range screen: the condition boxes of the layout, the header panel CntHP and the
    ''' function-key panel CntFP. It raises its events to OrderMonitorForm.
    ''' </summary>
    Public Class mFrmプリント範囲
        Inherits System.Windows.Forms.Form

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public mcnnMate As Npgsql.NpgsqlConnection
        Public gobjCommDB As clsCommDB
        Public mstr画面定義_File As String = ""
        Public gudtCommandData() As udtCommandData
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        Public gudt項目Data() As udt項目Data
        Public gblnSNAME_Home_get As Boolean
        Public glngIni担当者 As Long
        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean

        Public CntHP As New CntHP
        Public CntFP As New CntFP
        Public gFrm店舗選択 As New Frmコード選択
        Public gFrm部門選択 As New Frmコード選択
        Public gFrm仕入選択 As New Frmコード選択
        Public gFrmメーカー選択 As New Frmコード選択
        Public gFrm季節選択 As New Frmコード選択

        Public lbl年月 As New System.Windows.Forms.Label
        Public chk1_1 As New System.Windows.Forms.CheckBox
        Public chk1_2 As New System.Windows.Forms.CheckBox
        Public chk1_3 As New System.Windows.Forms.CheckBox

        Public txt店舗From As New NnsTextBox.NnsTextBox, txt店舗To As New NnsTextBox.NnsTextBox
        Public txt年月From As New NnsTextBox.NnsTextBox, txt年月To As New NnsTextBox.NnsTextBox
        Public txt日付From As New NnsTextBox.NnsTextBox, txt日付To As New NnsTextBox.NnsTextBox
        Public txt大分類From As New NnsTextBox.NnsTextBox, txt大分類To As New NnsTextBox.NnsTextBox
        Public txt分類From As New NnsTextBox.NnsTextBox, txt分類To As New NnsTextBox.NnsTextBox
        Public txt部門From As New NnsTextBox.NnsTextBox, txt部門To As New NnsTextBox.NnsTextBox
        Public txt仕入先From As New NnsTextBox.NnsTextBox, txt仕入先To As New NnsTextBox.NnsTextBox
        Public txtメーカーFrom As New NnsTextBox.NnsTextBox, txtメーカーTo As New NnsTextBox.NnsTextBox
        Public txt商品From As New NnsTextBox.NnsTextBox, txt商品To As New NnsTextBox.NnsTextBox
        Public txt得意先From As New NnsTextBox.NnsTextBox, txt得意先To As New NnsTextBox.NnsTextBox
        Public txt担当者From As New NnsTextBox.NnsTextBox, txt担当者To As New NnsTextBox.NnsTextBox
        Public txtクラスFrom As New NnsTextBox.NnsTextBox, txtクラスTo As New NnsTextBox.NnsTextBox
        Public txt委託From As New NnsTextBox.NnsTextBox, txt委託To As New NnsTextBox.NnsTextBox
        Public txtレポートFrom As New NnsTextBox.NnsTextBox, txtレポートTo As New NnsTextBox.NnsTextBox
        Public txtレジFrom As New NnsTextBox.NnsTextBox, txtレジTo As New NnsTextBox.NnsTextBox
        Public txt品番From As New NnsTextBox.NnsTextBox, txt品番To As New NnsTextBox.NnsTextBox
        Public txtカラーFrom As New NnsTextBox.NnsTextBox, txtカラーTo As New NnsTextBox.NnsTextBox
        Public txtサイズFrom As New NnsTextBox.NnsTextBox, txtサイズTo As New NnsTextBox.NnsTextBox
        Public txt季節From As New NnsTextBox.NnsTextBox, txt季節To As New NnsTextBox.NnsTextBox
        Public txt年月日From As New NnsTextBox.NnsTextBox, txt年月日To As New NnsTextBox.NnsTextBox
        Public txt年月日２From As New NnsTextBox.NnsTextBox, txt年月日２To As New NnsTextBox.NnsTextBox
        Public txt年月日３From As New NnsTextBox.NnsTextBox, txt年月日３To As New NnsTextBox.NnsTextBox
        Public txt年月日４From As New NnsTextBox.NnsTextBox, txt年月日４To As New NnsTextBox.NnsTextBox

        Public Sub subFkey_Function()
        End Sub

        Public Sub Sub店舗自由選択()
        End Sub
    End Class
End Namespace
