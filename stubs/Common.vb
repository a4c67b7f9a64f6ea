' Stand-in for DevExpress (see README): the settings that its controls keep as set, and the one
' path by which they print, page by page, through System.Drawing.Printing.
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraPrinting.Localization

Namespace DevExpress

    Public Class LookAndFeel
        Public Property SkinName As String
        Public Property UseDefaultLookAndFeel As Boolean
    End Class

    Public Class Appearance
        Public Property BackColor As Color
        Public ReadOnly Property Options As New AppearanceOptions()
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
    End Class

    Friend Module PagePrinter

        ''' <summary>
        ''' Prints the pages first to last on the printer of settings; drawPage draws one page
        ''' into the bounds it is given.
        ''' </summary>
        Sub Print(settings As PrinterSettings, first As Integer, last As Integer, showStatus As Boolean,
                  drawPage As Action(Of Graphics, Rectangle, Integer))
            Using document As New PrintDocument()
                document.PrinterSettings = settings
                If Not showStatus Then document.PrintController = New StandardPrintController()
                Dim page As Integer = first
                AddHandler document.PrintPage,
                    Sub(sender, e)
                        drawPage(e.Graphics, e.MarginBounds, page)
                        page += 1
                        e.HasMorePages = page <= last
                    End Sub
                document.Print()
            End Using
        End Sub

        ''' <summary>Prints all count pages as placeholders, or FromPage to ToPage when the range is SomePages.</summary>
        Sub PrintPlaceholders(settings As PrinterSettings, count As Integer, showStatus As Boolean)
            Dim first As Integer = 1, last As Integer = count
            If settings.PrintRange = PrintRange.SomePages Then first = settings.FromPage : last = settings.ToPage
            Print(settings, first, last, showStatus, Sub(g, bounds, page) DrawPlaceholder(g, bounds, page, count))
        End Sub

        ''' <summary>
        ''' Rendering PDF pages is not rebuilt: a page is shown and printed as its number and the
        ''' page count.
        ''' </summary>
        Sub DrawPlaceholder(g As Graphics, bounds As Rectangle, page As Integer, count As Integer)
            Dim text As String = String.Format(PreviewLocalizer.Active.GetLocalizedString(PreviewStringId.PageOfPages), page, count)
            ' Drawn as a path, since Mono misplaces text drawn on a printed page.
            Using path As New GraphicsPath(), format As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                path.AddString(text, FontFamily.GenericSansSerif, FontStyle.Regular, 24, bounds, format)
                g.FillPath(Brushes.Black, path)
            End Using
        End Sub

    End Module

End Namespace
