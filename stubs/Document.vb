' The pages of a run report, and the three ways out of the stand-in engine: the viewer, the PDF and
' the printer, which is a folder of PDF files.
Namespace DataDynamics.ActiveReports
    Public Class Document
        Public ReadOnly Pages As New List(Of Page)

        ''' <summary>Writes the pages to strFile as a PDF, the text in IPA Gothic.</summary>
        Public Sub ExportPdf(ByVal strFile As String)
            If GlobalFontSettings.FontResolver Is Nothing Then
                GlobalFontSettings.FontResolver = New IpaFontResolver
            End If
            Using pdf As New PdfDocument
                For Each objPage As Page In Pages
                    Dim pdfPage As PdfPage = pdf.AddPage()
                    pdfPage.Width = XUnit.FromInch(objPage.Width)
                    pdfPage.Height = XUnit.FromInch(objPage.Height)
                    Using g As XGraphics = XGraphics.FromPdfPage(pdfPage)
                        For Each itm As PageItem In objPage.Items
                            Dim rct As New XRect(itm.Rect.X * 72, itm.Rect.Y * 72, itm.Rect.Width * 72, itm.Rect.Height * 72)
                            If itm.IsLine Then
                                g.DrawLine(XPens.Black, rct.Left, rct.Top, rct.Right, rct.Bottom)
                            ElseIf Not itm.BackColor.IsEmpty Then
                                g.DrawRectangle(New XSolidBrush(XColor.FromArgb(itm.BackColor.ToArgb())), rct)
                            ElseIf itm.Text <> "" Then
                                g.DrawString(itm.Text, New XFont(IpaFontResolver.Family, itm.FontSize), XBrushes.Black, rct,
                                             New XStringFormat With {.Alignment = CType(itm.Alignment, XStringAlignment), .LineAlignment = XLineAlignment.Center})
                            End If
                        Next
                    End Using
                Next
                pdf.Save(strFile)
            End Using
        End Sub

        ''' <summary>
        ''' Prints on strPrinter, or on the default printer when it is empty: the pages go as a PDF into
        ''' the folder named after the printer under the temporary folder.
        ''' </summary>
        Public Sub Print(ByVal strPrinter As String)
            If strPrinter = "" Then
                strPrinter = New Printing.PrinterSettings().PrinterName
            End If
            If strPrinter = "" Then
                strPrinter = "既定のプリンター"
            End If
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), strPrinter)
            IO.Directory.CreateDirectory(strDir)
            ExportPdf(IO.Path.Combine(strDir, Format(Now, "yyyyMMddHHmmssfff") & ".pdf"))
        End Sub
    End Class

    ''' <summary>A page of Width by Height inches: what its sections printed, and their bookmarks.</summary>
    Public Class Page
        Public Width As Single
        Public Height As Single
        Public ReadOnly Items As New List(Of PageItem)
        Public ReadOnly Bookmarks As New List(Of String)

        ''' <summary>Draws the page on g with its corner at x, y pixels, at sngDpi pixels to the inch.</summary>
        Public Sub Draw(ByVal g As Graphics, ByVal x As Single, ByVal y As Single, ByVal sngDpi As Single)
            g.FillRectangle(Brushes.White, x, y, Width * sngDpi, Height * sngDpi)
            For Each itm As PageItem In Items
                Dim rct As New RectangleF(x + itm.Rect.X * sngDpi, y + itm.Rect.Y * sngDpi, itm.Rect.Width * sngDpi, itm.Rect.Height * sngDpi)
                If itm.IsLine Then
                    g.DrawLine(Pens.Black, rct.Left, rct.Top, rct.Right, rct.Bottom)
                ElseIf Not itm.BackColor.IsEmpty Then
                    g.FillRectangle(New SolidBrush(itm.BackColor), rct)
                Else
                    g.DrawString(itm.Text, New Font(IpaFontResolver.Family, itm.FontSize * sngDpi / 72, GraphicsUnit.Pixel), Brushes.Black, rct,
                                 New StringFormat With {.Alignment = itm.Alignment, .LineAlignment = StringAlignment.Center})
                End If
            Next
        End Sub
    End Class

    ''' <summary>A line, a background or a text of a page; Rect in inches from the page's corner.</summary>
    Public Class PageItem
        Public IsLine As Boolean
        Public Rect As RectangleF
        Public BackColor As Color
        Public Text As String
        Public Alignment As StringAlignment
        Public FontSize As Single
    End Class

    ''' <summary>Shows the pages of Document one below the other, at screen size, scrolling.</summary>
    Public Class Viewer
        Inherits Panel
        Private mobjDocument As Document

        Public Sub New()
            AutoScroll = True
            DoubleBuffered = True
            BackColor = Color.Gray
        End Sub

        Public Property Document As Document
            Get
                Return mobjDocument
            End Get
            Set(ByVal value As Document)
                mobjDocument = value
                AutoScrollMinSize = New Size(CInt(value.Pages.Max(Function(p) p.Width) * 96) + 20, CInt(value.Pages.Sum(Function(p) p.Height * 96 + 10)) + 10)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim sngY As Single = 10
            For Each objPage As Page In mobjDocument.Pages
                objPage.Draw(e.Graphics, AutoScrollPosition.X + 10, AutoScrollPosition.Y + sngY, 96)
                sngY += objPage.Height * 96 + 10
            Next
        End Sub
    End Class

    ''' <summary>Gives PDFsharp Debian's IPA Gothic (package fonts-ipafont-gothic) for every font.</summary>
    Public Class IpaFontResolver
        Implements IFontResolver
        Public Const Family As String = "IPAGothic"

        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(Family)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return IO.File.ReadAllBytes("/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf")
        End Function
    End Class
End Namespace
