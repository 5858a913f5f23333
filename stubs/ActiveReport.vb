Namespace DataDynamics.ActiveReports
    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class
        Public Event DataInitialize As EventHandler
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)
        Public ReadOnly Sections As New Dictionary(Of String, Section)
        Public ReadOnly Fields As New FieldCollection
        Public Sub LoadLayout(ByVal t As Type, ByVal resourceName As String)
        End Sub
    End Class
    Public Class FieldCollection
        Private ReadOnly mItems As New Dictionary(Of String, Field)
        Public Sub Add(ByVal name As String)
            mItems(name) = New Field
        End Sub
        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                Return mItems(name)
            End Get
        End Property
    End Class
    Public Class Field
        Public Value As Object
    End Class
    Public Enum SummaryRunning
        None
        Group
        All
    End Enum
    Public Class Section
        Public Event Format As EventHandler
        Public Event BeforePrint As EventHandler
        Public ReadOnly Controls As New List(Of ARControl)
        Public BackColor As Color = Color.Transparent
        Public Sub AddBookmark(ByVal text As String)
        End Sub
    End Class
    Public Class PageHeader
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class
    Public Class GroupHeader
        Inherits Section
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
    End Class
    Public Class ARControl
        Public Name As String
        Public Left As Single
        Public Visible As Boolean = True
        Public Text As String = ""
    End Class
    Public Class Label
        Inherits ARControl
    End Class
    Public Class TextBox
        Inherits ARControl
        Public SummaryRunning As SummaryRunning
    End Class
    Public Class Line
        Inherits ARControl
    End Class
End Namespace
