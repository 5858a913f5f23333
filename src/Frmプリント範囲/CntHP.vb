Namespace Frmプリント範囲
    ''' <summary>Header panel: title, program name, version, store, terminal, staff and printer.</summary>
    Public Class CntHP
        Inherits System.Windows.Forms.UserControl
        Public mcntHP_NAME(12) As String
        Public Sub mcntHP_Init()
        End Sub
        Public Sub mcntHP_Disp()
        End Sub
    End Class
End Namespace
