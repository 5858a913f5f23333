Namespace Frmプリント範囲
    ''' <summary>Function-key panel: keys F1 to F12 and Shift+F1 to F12, a message line and a progress bar.</summary>
    Public Class CntFP
        Inherits System.Windows.Forms.UserControl
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        Public mcntFPintPbar(1) As Integer
        Public Sub mcntFP_Init()
        End Sub
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        End Sub
    End Class
End Namespace
