Namespace NnsTextBox
    ''' <summary>A text box that takes typed input up to MaxByte bytes of Shift_JIS (a full-width character counts two).</summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox
        Public MaxByte As Integer = Short.MaxValue
        Private Shared ReadOnly Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' The typed character replaces the selection.
            If Not Char.IsControl(e.KeyChar) AndAlso Shift_JIS.GetByteCount(Text.Remove(SelectionStart, SelectionLength) & e.KeyChar) > MaxByte Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace
