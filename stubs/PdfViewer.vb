' Stand-in for the DevExpress PDF viewer control (see README): it opens PDF files with PDFsharp,
' keeps the view settings as set, and shows and prints each page as a placeholder.
Imports System.IO
Imports PdfSharp.Pdf
Imports DevExpress.Pdf
Imports PdfSharp.Pdf.IO

Namespace DevExpress.XtraPdfViewer

    Public Enum PdfZoomMode
        Custom = 0
        FitToWidth = 3
    End Enum

    Public Enum PdfContentMarginMode
        MinMargin = 1
    End Enum

    Public Enum PdfNavigationPaneVisibility
        Hidden = 1
    End Enum

    Public Enum PdfNavigationPanePageVisibility
        None = 0
    End Enum

    Public Class PdfViewer
        Inherits Control

        Private _document As PdfDocument
        Private _currentPageNumber As Integer

        Public ReadOnly Property Appearance As New Appearance()
        Public ReadOnly Property LookAndFeel As New LookAndFeel()
        ''' <summary>
        ''' Zoom, scroll, margin and navigation-pane settings are only stored in this stub and never
        ''' change what OnPaint draws, unlike the DevExpress viewer, which lays out and scrolls its
        ''' pages by them.
        ''' </summary>
        Public Property ZoomMode As PdfZoomMode
        Public Property ZoomFactor As Single
        Public Property VerticalScrollPosition As Single
        Public Property HorizontalScrollPosition As Single
        Public Property ContentMinMargin As Integer
        Public Property ContentMarginMode As PdfContentMarginMode
        Public Property NavigationPaneInitialVisibility As PdfNavigationPaneVisibility
        Public Property NavigationPanePageVisibility As PdfNavigationPanePageVisibility
        Public Property ShowPrintStatusDialog As Boolean = True

        Public ReadOnly Property IsDocumentOpened As Boolean
            Get
                Return _document IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return If(_document Is Nothing, 0, _document.PageCount)
            End Get
        End Property

        ''' <summary>Kept within 1 and PageCount.</summary>
        Public Property CurrentPageNumber As Integer
            Get
                Return _currentPageNumber
            End Get
            Set(value As Integer)
                _currentPageNumber = Math.Max(1, Math.Min(value, PageCount))
                Invalidate()
            End Set
        End Property

        Public Sub LoadDocument(path As String)
            Open(PdfReader.Open(path, PdfDocumentOpenMode.Import))
        End Sub

        Public Sub LoadDocument(stream As Stream)
            Open(PdfReader.Open(stream, PdfDocumentOpenMode.Import))
        End Sub

        Private Sub Open(document As PdfDocument)
            CloseDocument()
            _document = document
            CurrentPageNumber = 1
        End Sub

        Public Sub CloseDocument()
            If _document IsNot Nothing Then _document.Dispose()
            _document = Nothing
            _currentPageNumber = 0
            Invalidate()
        End Sub

        Public Sub Print(settings As PdfPrinterSettings)
            PagePrinter.PrintPlaceholders(settings.Settings, PageCount, ShowPrintStatusDialog)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Appearance.Options.UseBackColor Then e.Graphics.Clear(Appearance.BackColor)
            If IsDocumentOpened Then PagePrinter.DrawPlaceholder(e.Graphics, ClientRectangle, CurrentPageNumber, PageCount)
        End Sub

    End Class

End Namespace
