Imports DevExpress.Pdf
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Localization
Imports DevExpress.XtraPrinting.Localization

''' <summary>
''' Visualizzatore PDF mediante devExpressPdfViewer
''' </summary>
Public Class ctlPDFViewer

    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' PreviewLocalizer.Active is process-wide, so this affects every DevExpress print preview
        ' and not only this control.
        DevExpress.XtraPrinting.Localization.PreviewLocalizer.Active = New devPDFViewerLocalizer()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If ZoomFactor = Nothing Then ZoomFactor = 90
    End Sub

    ''' <summary>
    ''' Starts at 90, because its unset value 0 equals Nothing in the constructor. Only InitViewer
    ''' reads it, so a change applies from the next load.
    ''' </summary>
    Public Property ZoomFactor As Single

    ''' <summary>
    ''' Chiude il documento correntemente aperto
    ''' </summary>
    Public Sub CloseDocument()
        devPdfViewer.CloseDocument()
    End Sub

    ''' <summary>
    ''' Va all'ultima pagina del Viewer
    ''' </summary>
    Public Sub LastPage()
        ' Page numbers are 1-based, so PageCount is the last page.
        devPdfViewer.CurrentPageNumber = devPdfViewer.PageCount
    End Sub

    ''' <summary>
    ''' Va alla prima pagina del Viewer
    ''' </summary>
    Public Sub FirstPage()
        devPdfViewer.CurrentPageNumber = 1
    End Sub

    ''' <summary>
    ''' Restituisce vero se il documento è aperto
    ''' </summary>
    Public ReadOnly Property IsDocumentOpened As Boolean
        Get
            Return devPdfViewer.IsDocumentOpened
        End Get
    End Property

    ''' <summary>
    ''' Funzione di stampa pdf 
    ''' </summary>
    ''' <returns>Restituisce True se stampato</returns>
    Public Function PrintDocument(Optional ShowDialog As Boolean = True) As Boolean

        Dim pSettings As PdfPrinterSettings = Nothing
        devPdfViewer.ShowPrintStatusDialog = False
        Using dialog As New PrintDialog
            If ShowDialog AndAlso dialog.ShowDialog() <> DialogResult.OK Then Return False
            pSettings = New PdfPrinterSettings(dialog.PrinterSettings)
        End Using
        devPdfViewer.Print(pSettings)
        PrintDocument = True
    End Function

    ''' <summary>
    ''' Carica il documento con nome file specificato
    ''' </summary>
    ''' <param name="path">path completo del documento da caricare</param>
    Public Sub LoadDocument(path As String)

        ' Load errors propagate to the caller, unlike the stream overload, which returns False.
        devPdfViewer.LoadDocument(path)
        InitViewer()

    End Sub

    ''' <summary>
    ''' Carica il documento PDF dal Filestream specificato
    ''' </summary>
    ''' <param name="s">Filestream da caricare</param>
    Public Function LoadDocument(ByVal s As System.IO.Stream) As Boolean

        Try
            devPdfViewer.LoadDocument(s)
            InitViewer()
            LoadDocument = True
        Catch
            LoadDocument = False
        End Try

    End Function

    ''' <summary>
    ''' Runs after every load so each document opens at ZoomFactor, scrolled to the top-left.
    ''' </summary>
    Private Sub InitViewer()
        devPdfViewer.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth
        devPdfViewer.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.Custom
        devPdfViewer.ZoomFactor = ZoomFactor
        devPdfViewer.VerticalScrollPosition = 0
        devPdfViewer.HorizontalScrollPosition = 0
        devPdfViewer.ContentMinMargin = 3
        devPdfViewer.ContentMarginMode = DevExpress.XtraPdfViewer.PdfContentMarginMode.MinMargin
    End Sub

    ''' <summary>
    ''' The inner viewer fills the control and receives the drag. Forwarding raises this control's
    ''' own DragEnter and DragDrop for the host form.
    ''' </summary>
    Private Sub devPdfViewer_DragDrop(sender As Object, e As DragEventArgs) Handles devPdfViewer.DragDrop
        Me.OnDragDrop(e)
    End Sub

    Private Sub devPdfViewer_DragEnter(sender As Object, e As DragEventArgs) Handles devPdfViewer.DragEnter
        Me.OnDragEnter(e)
    End Sub

End Class
