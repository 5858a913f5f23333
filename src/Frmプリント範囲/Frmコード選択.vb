Namespace Frmプリント範囲
    ''' <summary>Free selection: the codes and names of one master with tick boxes.</summary>
    Public Class Frmコード選択
        Inherits System.Windows.Forms.Form

        Public Structure udtSEL
            Public intCd As Integer
            Public strNm As String
            Public blnSEL As Boolean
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

        Public mudtSEL() As udtSEL = {}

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
