' Sections and controls of the stand-in report engine; their fields are set from the .rpx attributes.
Namespace DataDynamics.ActiveReports
    ''' <summary>How far a summary runs: over its group (None, Group) or over the whole report (All).</summary>
    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    ''' <summary>What a text box shows instead of its field: the total of its field, or the page number.</summary>
    Public Enum SummaryType
        None
        Sum
        PageCount
    End Enum

    Public Class Section
        Public Event Format As EventHandler
        Public Event BeforePrint As EventHandler
        Public Name As String
        Public Height As Single
        Public ReadOnly Controls As New List(Of ARControl)
        Public BackColor As Color = Color.Transparent
        Friend ReadOnly mlstBookmarks As New List(Of String)

        ''' <summary>Keeps text with the page that this section prints on.</summary>
        Public Sub AddBookmark(ByVal text As String)
            mlstBookmarks.Add(text)
        End Sub

        Friend Sub subRaisePrintEvents()
            RaiseEvent Format(Me, EventArgs.Empty)
            RaiseEvent BeforePrint(Me, EventArgs.Empty)
        End Sub
    End Class
    Public Class PageHeader
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class
    ''' <summary>Starts a group when the value of the field DataField changes.</summary>
    Public Class GroupHeader
        Inherits Section
        Public DataField As String
        Friend mobjValue As Object
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
    End Class

    ''' <summary>A control of a section; Left, Top, Width and Height in inches from the section's corner.</summary>
    Public Class ARControl
        Public Name As String
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
        Public Visible As Boolean = True
        Public Text As String = ""
        'テキストを取る Fields の名前
        Public DataField As String = ""
        Public Alignment As StringAlignment = StringAlignment.Near
        Public FontSize As Single = 9
    End Class
    Public Class Label
        Inherits ARControl
    End Class
    ''' <summary>A text box; with a SummaryType it sums DataField over SummaryGroup or counts pages.</summary>
    Public Class TextBox
        Inherits ARControl
        Public SummaryType As SummaryType
        Public SummaryGroup As String = ""
        Public SummaryRunning As SummaryRunning
        Public OutputFormat As String = ""
        Friend mdecTotal As Decimal
    End Class
    ''' <summary>A line from (Left, Top) to (Left + Width, Top + Height).</summary>
    Public Class Line
        Inherits ARControl
    End Class
End Namespace
