Option Compare Text

Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraPrinting.Localization
Imports DevExpress.Utils.Localization
Imports DevExpress.Spreadsheet

''' <summary>
''' Visualizzatore Excel mediante devExpress SpreadsheetControl
''' </summary>
Public Class ctlExcelViewer

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Replaces the process-wide PreviewLocalizer, as ctlPDFViewer does.
        DevExpress.XtraPrinting.Localization.PreviewLocalizer.Active = New devPDFViewerLocalizer()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If ZoomFactor = Nothing Then ZoomFactor = 90

    End Sub

    Public Property ZoomFactor As Single

    ''' <summary>
    ''' Chiude il documento correntemente aperto
    ''' </summary>
    Public Sub CloseDocument()
        ' Only clears the flag; the loaded workbook stays in the control.
        _DocumentOpened = False
    End Sub

    Public Sub LastPage()
    End Sub

    Public Sub FirstPage()
    End Sub
    ''' <summary>
    ''' Set only by InitViewer after a load returns, so a load that throws leaves the previous
    ''' value.
    ''' </summary>
    Private _DocumentOpened As Boolean

    ''' <summary>
    ''' Restituisce vero se il documento è aperto
    ''' </summary>
    Public ReadOnly Property IsDocumentOpened As Boolean
        Get
            Return _DocumentOpened
        End Get
    End Property

    ''' <summary>
    ''' Funzione di stampa
    ''' </summary>
    ''' <returns>Restituisce True se stampato</returns>
    Public Function PrintDocument(Optional ShowDialog As Boolean = True) As Boolean

        PrintDocument = False
        ' False when printing is unavailable or the print dialog is cancelled.
        If devExcelViewer.IsPrintingAvailable Then
            Using dialog As New PrintDialog
                If ShowDialog AndAlso dialog.ShowDialog() <> DialogResult.OK Then Return False
                devExcelViewer.Print(dialog.PrinterSettings)
            End Using
            PrintDocument = True
        End If

    End Function

    ''' <summary>
    ''' Carica il documento con nome file specificato
    ''' </summary>
    ''' <param name="path">path completo del documento da caricare</param>
    Public Sub LoadDocument(ByVal path As String)
        devExcelViewer.LoadDocument(path)
        InitViewer()
    End Sub

    ''' <summary>
    ''' Carica il documento di estensione specificata
    ''' </summary>
    ''' <param name="s">Filestream da caricare</param>
    ''' <param name="Extension">Estensione del file da caricare</param>
    Public Sub LoadDocument(ByVal s As System.IO.Stream, ByVal Extension As String)

        Dim DocFormat As DocumentFormat
        ' Option Compare Text makes these matches case-insensitive. "XLSX" matches, but ".xlsx"
        ' with its dot falls through to OpenXml.
        Select Case Extension
            Case "xlsx"
                DocFormat = DocumentFormat.Xlsx
            Case "xls"
                DocFormat = DocumentFormat.Xls
            Case "xlsm"
                DocFormat = DocumentFormat.Xlsm
            Case "txt"
                DocFormat = DocumentFormat.Text
            Case "csv"
                DocFormat = DocumentFormat.Csv
            Case Else
                DocFormat = DocumentFormat.OpenXml
        End Select

        If s.CanSeek Then    ' Check for unseekable streams
            ' Rewinds a stream that was already partly read so the workbook loads from its start.
            s.Seek(0, IO.SeekOrigin.Begin)
        End If
        devExcelViewer.LoadDocument(s, DocFormat)
        InitViewer()

    End Sub

    Private Sub InitViewer()
        _DocumentOpened = True
    End Sub

    Private Sub devExcelViewer_DocumentLoaded(sender As Object, e As EventArgs)
    End Sub
    Private tDragEffect As DragDropEffects
    Private bUseSavedEffect As Boolean

    Private Sub devExcelViewer_DragDrop(sender As Object, e As DragEventArgs) Handles devExcelViewer.DragDrop
        Me.OnDragDrop(e)
    End Sub

    Private Sub devExcelViewer_DragEnter(sender As Object, e As DragEventArgs) Handles devExcelViewer.DragEnter
        Me.OnDragEnter(e)
        ' Keeps the effect the host set in its DragEnter handler so that DragOver can reapply it.
        bUseSavedEffect = True
        tDragEffect = e.Effect
    End Sub

    Private Sub devExcelViewer_DragLeave(sender As Object, e As EventArgs) Handles devExcelViewer.DragLeave
        ' Cleared so a later drag does not reuse this drag's effect.
        bUseSavedEffect = False
        tDragEffect = DragDropEffects.None

    End Sub


    ''' <summary>
    ''' Reapplied on every move so the host's choice holds while the pointer is over the grid.
    ''' </summary>
    Private Sub devExcelViewer_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles devExcelViewer.DragOver
        If bUseSavedEffect Then
            e.Effect = tDragEffect
        End If
    End Sub

End Class
