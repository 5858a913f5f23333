Namespace Frmプリント範囲
    ''' <summary>Free selection: the codes and names of one master with tick boxes.</summary>
    Public Class Frmコード選択
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' One listed row: its code, its name and whether its box is ticked; row i of the array is
        ''' item i of the list.
        ''' </summary>
        Public Structure udtSEL
            Public intCd As Integer
            Public strNm As String
            Public blnSEL As Boolean
            ''' <summary>
            ''' blnTSEL and blnBSEL both return blnSEL, so either property reads the same tick.
            ''' </summary>
            Public ReadOnly Property blnTSEL As Boolean
                Get
                    Return blnSEL
                End Get
            End Property
            Public ReadOnly Property blnBSEL As Boolean
                Get
                    Return blnSEL
                End Get
            End Property
        End Structure

        ''' <summary>
        ''' Starts as an empty array, so before subSEL_Set runs every count property gives 0 and
        ''' every SET property an empty array.
        ''' </summary>
        Public mudtSEL() As udtSEL = {}
        ''' <summary>
        ''' CheckOnClick ticks or unticks an item on the first click instead of only selecting it.
        ''' </summary>
        Private WithEvents lstSEL As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}

        Public Sub New()
            ' The button's DialogResult closes the dialog with OK without any click handler;
            ' AcceptButton lets Enter do the same.
            Dim btnOK As New Button With {.Text = "閉じる", .Dock = DockStyle.Bottom, .Height = 32, .DialogResult = DialogResult.OK}
            Controls.AddRange({lstSEL, btnOK})
            AcceptButton = btnOK
            ClientSize = New Size(320, 420)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
        End Sub

        ''' <summary>Lists the CD and NM rows of dtb, none ticked.</summary>
        Public Sub subSEL_Set(ByVal dtb As DataTable)
            ' Each call replaces the rows and drops any earlier ticks, since every new blnSEL
            ' starts False; a table with no rows gives ReDim (-1), an empty array, and an empty
            ' list.
            ReDim mudtSEL(dtb.Rows.Count - 1)
            lstSEL.Items.Clear()
            For i As Integer = 0 To dtb.Rows.Count - 1
                ' CD and NM are converted by late binding, so a DBNull in either column throws
                ' here.
                mudtSEL(i).intCd = dtb.Rows(i)("CD")
                mudtSEL(i).strNm = dtb.Rows(i)("NM")
                ' Format "#0" writes the code without leading zeros, so code 7 named "A" shows as
                ' "7  A".
                lstSEL.Items.Add(Format(mudtSEL(i).intCd, "#0") & "  " & mudtSEL(i).strNm)
            Next
        End Sub

        Private Sub lstSEL_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstSEL.ItemCheck
            ' ItemCheck fires before the list changes its state, so the new state comes from
            ' e.NewValue; e.Index matches mudtSEL because items were added in array order.
            mudtSEL(e.Index).blnSEL = (e.NewValue = CheckState.Checked)
        End Sub

        ''' <summary>
        ''' Each of the five count properties returns the number of rows listed, whichever master
        ''' this form holds.
        ''' </summary>
        Public ReadOnly Property mintTenpo_Max As Integer
            Get
                Return mudtSEL.Length
            End Get
        End Property
        Public ReadOnly Property mintBumon_Max As Integer
            Get
                Return mudtSEL.Length
            End Get
        End Property
        Public ReadOnly Property mintSiire_Max As Integer
            Get
                Return mudtSEL.Length
            End Get
        End Property
        Public ReadOnly Property mintMaker_Max As Integer
            Get
                Return mudtSEL.Length
            End Get
        End Property
        Public ReadOnly Property mintKisetu_Max As Integer
            Get
                Return mudtSEL.Length
            End Get
        End Property
        ''' <summary>
        ''' Each of the five SET properties returns the mudtSEL array itself, so the caller reads
        ''' the ticks as they stand when the dialog closes.
        ''' </summary>
        Public ReadOnly Property mudtTENPO_SET As udtSEL()
            Get
                Return mudtSEL
            End Get
        End Property
        Public ReadOnly Property mudtBUMON_SET As udtSEL()
            Get
                Return mudtSEL
            End Get
        End Property
        Public ReadOnly Property mudtSiire_SET As udtSEL()
            Get
                Return mudtSEL
            End Get
        End Property
        Public ReadOnly Property mudtMaker_SET As udtSEL()
            Get
                Return mudtSEL
            End Get
        End Property
        Public ReadOnly Property mudtKISETU_SET As udtSEL()
            Get
                Return mudtSEL
            End Get
        End Property
    End Class
End Namespace
