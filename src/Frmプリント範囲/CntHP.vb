Namespace Frmプリント範囲
    ''' <summary>Header panel: title, program name, version, store, terminal, staff and printer.</summary>
    Public Class CntHP
        Inherits System.Windows.Forms.UserControl
        Public mcntHP_NAME(12) As String
        Private mlblNAME(12) As Label

        Public Sub New()
            ' Places of slots 0 to 12: 0 title, 1 program name, 2 version, 3 to 8 store, terminal and
            ' staff with their captions, 9 to 12 the bottom line (11 the printer).
            Dim intX() As Integer = {330, 8, 8, 780, 870, 780, 870, 780, 870, 8, 150, 330, 600}
            Dim intY() As Integer = {6, 8, 30, 8, 8, 30, 30, 52, 52, 52, 52, 52, 52}
            Height = 78
            TabStop = False
            BackColor = Color.LightSteelBlue
            For i As Integer = 0 To 12
                mlblNAME(i) = New Label With {.Location = New Point(intX(i), intY(i)), .AutoSize = True}
                Controls.Add(mlblNAME(i))
            Next
            mlblNAME(0).Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 12
                mcntHP_NAME(i) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 12
                mlblNAME(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class
End Namespace
