''' <summary>Date settings: the first weekday, the first month of the term and the closing day.</summary>
Public Class cls日付管理
    Public mint週開始 As Integer
    Public mint期首 As Integer
    Public mint締日 As Integer
End Class
