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

        ''' <summary>A key of the panel (1 to 24) was clicked.</summary>
        Public Event cntFP_Click(ByVal intKey As Integer)

        ' The keys are labels, so a click does not take the focus from the box being edited.
        Private mlblKey(24) As Label
        Private mlblMsg As New Label With {.Bounds = New Rectangle(4, 88, 700, 24), .BorderStyle = BorderStyle.Fixed3D, .TextAlign = ContentAlignment.MiddleLeft}
        Private mpgbBar As New ProgressBar With {.Bounds = New Rectangle(710, 88, 290, 24)}

        Public Sub New()
            Height = 116
            TabStop = False
            ' F1 to F12 in the top row, Shift+F1 to F12 below.
            For i As Integer = 1 To 24
                mlblKey(i) = New Label With {.Bounds = New Rectangle(4 + ((i - 1) Mod 12) * 83, 2 + ((i - 1) \ 12) * 42, 81, 40),
                    .BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleCenter, .Tag = i}
                AddHandler mlblKey(i).Click, AddressOf lblKey_Click
                Controls.Add(mlblKey(i))
            Next
            Controls.AddRange({mlblMsg, mpgbBar})
            mcntFP_Init()
        End Sub

        Private Sub lblKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent cntFP_Click(sender.Tag)
        End Sub

        Public Sub mcntFP_Init()
            ReDim mcntFPintF_FUNC(24), mcntFPstrL_NAME(24), mcntFPstrB_NAME(24), mcntFPcolBColor(24), mcntFPcolFColor(24), mcntFPintPbar(1)
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1 shows the keys (a key that is off is disabled), 5 the message, 6 the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    For i As Integer = 1 To 24
                        With mlblKey(i)
                            .Text = If(i > 12 And mcntFPstrL_NAME(i) <> "", "Shift+", "") & Trim(mcntFPstrL_NAME(i)) & vbCrLf & mcntFPstrB_NAME(i)
                            .BackColor = mcntFPcolBColor(i)
                            .ForeColor = mcntFPcolFColor(i)
                            .Enabled = mcntFPintF_FUNC(i)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                    mlblMsg.Refresh()
                Case 6
                    mpgbBar.Maximum = mcntFPintPbar(0)
                    mpgbBar.Value = Math.Min(mcntFPintPbar(1), mcntFPintPbar(0))
                    mpgbBar.Refresh()
            End Select
        End Sub
    End Class
End Namespace
