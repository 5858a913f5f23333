' Stand-in for the DataDynamics.ActiveReports report engine, which can't be had: a plain engine
' written from the calls of RptYA0210_Out and mFrmRptPrint. It also stands in for the printer.
Namespace DataDynamics.ActiveReports
    ''' <summary>
    ''' An unbound report. LoadLayout reads the sections and controls of an embedded .rpx; Run raises
    ''' DataInitialize, then FetchData until EOF, and lays the printed sections out on Document's pages.
    ''' </summary>
    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class
        Public Event DataInitialize As EventHandler
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)
        Public ReadOnly Sections As New Dictionary(Of String, Section)
        Public ReadOnly Fields As New FieldCollection
        Public Document As Document

        'ページサイズと余白（インチ）
        Friend PageWidth As Single = 8.27
        Friend PageHeight As Single = 11.69
        Friend Margin As Single = 0.4
        Private mobjPage As Page
        Private msngY As Single
        'グループが始まったページ
        Private ReadOnly mdicGroupStart As New Dictionary(Of String, Integer)

        ''' <summary>Reads the layout embedded in t's assembly under resourceName (units are inches).</summary>
        Public Sub LoadLayout(ByVal t As Type, ByVal resourceName As String)
            Dim xml As New XmlDocument
            Using stm As IO.Stream = t.Assembly.GetManifestResourceStream(resourceName)
                xml.Load(stm)
            End Using
            subAttributes_Set(Me, xml.DocumentElement)
            For Each xelSection As XmlElement In xml.DocumentElement.SelectNodes("*")
                Dim sec As Section = fncNew(xelSection)
                For Each xelControl As XmlElement In xelSection.SelectNodes("*")
                    sec.Controls.Add(fncNew(xelControl))
                Next
                Sections.Add(sec.Name, sec)
            Next
        End Sub

        ''' <summary>An object of the element's type, its fields set from the attributes.</summary>
        Private Shared Function fncNew(ByVal xel As XmlElement) As Object
            Dim obj As Object = Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType("DataDynamics.ActiveReports." & xel.Name))
            subAttributes_Set(obj, xel)
            Return obj
        End Function

        Private Shared Sub subAttributes_Set(ByVal obj As Object, ByVal xel As XmlElement)
            For Each xat As XmlAttribute In xel.Attributes
                Dim fld As Reflection.FieldInfo = obj.GetType().GetField(xat.Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
                fld.SetValue(obj, If(fld.FieldType.IsEnum, [Enum].Parse(fld.FieldType, xat.Value),
                                     Convert.ChangeType(xat.Value, fld.FieldType, Globalization.CultureInfo.InvariantCulture)))
            Next
        End Sub

        ''' <summary>
        ''' Runs the report into a new Document. A group header prints when its field's value changes,
        ''' after the footers of the groups it closes; footers pair with headers from the inside out.
        ''' </summary>
        Public Sub Run()
            Dim lstHead As List(Of GroupHeader) = Sections.Values.OfType(Of GroupHeader).ToList()
            Dim lstFoot As List(Of GroupFooter) = Sections.Values.OfType(Of GroupFooter).Reverse().ToList()
            Dim lstSum As List(Of TextBox) = Sections.Values.SelectMany(Function(s) s.Controls).OfType(Of TextBox).Where(Function(t) t.SummaryType = SummaryType.Sum).ToList()
            Dim e As New FetchEventArgs
            Dim intLevel As Integer

            Document = New Document
            For Each objHead As GroupHeader In lstHead
                mdicGroupStart(objHead.Name) = 1
            Next
            ' Only DataInitialize and FetchData are raised here, unlike ActiveReports, which also
            ' raises report and page events such as ReportStart and PageStart.
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            subNewPage()
            Do
                e.EOF = True
                RaiseEvent FetchData(Me, e)
                If e.EOF Then
                    Exit Do
                End If
                intLevel = lstHead.FindIndex(Function(h) Not Equals(h.mobjValue, Fields(h.DataField).Value))
                If intLevel >= 0 Then
                    For k As Integer = lstHead.Count - 1 To intLevel Step -1
                        If lstHead(k).mobjValue IsNot Nothing Then subPrint(lstFoot(k))
                    Next
                    For Each objHead As GroupHeader In lstHead.Skip(intLevel)
                        objHead.mobjValue = Fields(objHead.DataField).Value
                        For Each txt As TextBox In lstSum.Where(Function(t) t.SummaryGroup = objHead.Name AndAlso t.SummaryRunning <> SummaryRunning.All)
                            txt.mdecTotal = 0
                        Next
                        subPrint(objHead)
                        mdicGroupStart(objHead.Name) = Document.Pages.Count
                    Next
                End If
                subPrint(Sections.Values.OfType(Of Detail).First())
                For Each txt As TextBox In lstSum
                    txt.mdecTotal += CDec(Fields(txt.DataField).Value)
                Next
            Loop
            For k As Integer = lstHead.Count - 1 To 0 Step -1
                If lstHead(k).mobjValue IsNot Nothing Then subPrint(lstFoot(k))
            Next
            subPageFooter()
        End Sub

        ''' <summary>
        ''' Prints one section: its texts from Fields and the summaries, then Format and BeforePrint,
        ''' then onto the page, on a new page when it does not fit above the page footer.
        ''' </summary>
        Private Sub subPrint(ByVal sec As Section)
            For Each ctl As ARControl In sec.Controls
                Dim txt As TextBox = TryCast(ctl, TextBox)
                If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.Sum Then
                    txt.Text = Format(txt.mdecTotal, txt.OutputFormat)
                ElseIf txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.PageCount Then
                    txt.Text = Document.Pages.Count - If(txt.SummaryRunning = SummaryRunning.All OrElse txt.SummaryGroup = "", 0, mdicGroupStart(txt.SummaryGroup) - 1)
                ElseIf ctl.DataField <> "" Then
                    ctl.Text = "" & Fields(ctl.DataField).Value
                End If
            Next
            sec.subRaisePrintEvents()
            If TypeOf sec IsNot PageFooter AndAlso msngY + sec.Height > PageHeight - Margin - Sections.Values.OfType(Of PageFooter).First().Height Then
                subNewPage()
            End If
            If sec.BackColor <> Color.Transparent Then
                mobjPage.Items.Add(New PageItem With {.Rect = New RectangleF(Margin, msngY, PageWidth - Margin * 2, sec.Height), .BackColor = sec.BackColor})
            End If
            For Each ctl As ARControl In sec.Controls.Where(Function(c) c.Visible)
                mobjPage.Items.Add(New PageItem With {.IsLine = TypeOf ctl Is Line, .Rect = New RectangleF(Margin + ctl.Left, msngY + ctl.Top, ctl.Width, ctl.Height),
                                                      .Text = ctl.Text, .Alignment = ctl.Alignment, .FontSize = ctl.FontSize})
            Next
            mobjPage.Bookmarks.AddRange(sec.mlstBookmarks)
            sec.mlstBookmarks.Clear()
            ' Each section moves the next one down by its fixed Height, unlike ActiveReports,
            ' where a section can grow or shrink with its content (CanGrow, CanShrink).
            msngY += sec.Height
        End Sub

        Private Sub subNewPage()
            If mobjPage IsNot Nothing Then
                subPageFooter()
            End If
            mobjPage = New Page With {.Width = PageWidth, .Height = PageHeight}
            Document.Pages.Add(mobjPage)
            msngY = Margin
            subPrint(Sections.Values.OfType(Of PageHeader).First())
        End Sub

        Private Sub subPageFooter()
            Dim sec As PageFooter = Sections.Values.OfType(Of PageFooter).First()
            msngY = PageHeight - Margin - sec.Height
            subPrint(sec)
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
End Namespace
