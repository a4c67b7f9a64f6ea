' Stand-in for the DevExpress spreadsheet control (see README): a read-only grid of the first
' sheet of a workbook read with ExcelDataReader, printed as shown.
Imports System.IO
Imports DevExpress.Spreadsheet
Imports ExcelDataReader

Namespace DevExpress.Spreadsheet

    Public Enum DocumentFormat
        Xlsx
        Xls
        Xlsm
        Text
        Csv
        OpenXml
    End Enum

End Namespace

Namespace DevExpress.XtraSpreadsheet

    Public Class SpreadsheetControl
        Inherits DataGridView

        Public Sub New()
            AllowDrop = True
            AllowUserToAddRows = False
        End Sub

        Public ReadOnly Property LookAndFeel As New LookAndFeel()

        Public ReadOnly Property IsPrintingAvailable As Boolean
            Get
                Return PrinterSettings.InstalledPrinters.Count > 0
            End Get
        End Property

        ''' <summary>Reads csv and txt files as text, any other as a workbook.</summary>
        Public Sub LoadDocument(path As String)
            Dim extension As String = IO.Path.GetExtension(path).ToLowerInvariant()
            Using stream As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                LoadDocument(stream, If(extension = ".csv" OrElse extension = ".txt", DocumentFormat.Csv, DocumentFormat.OpenXml))
            End Using
        End Sub

        Public Sub LoadDocument(stream As Stream, format As DocumentFormat)
            Dim configuration As New ExcelReaderConfiguration() With {.LeaveOpen = True}
            Using reader As IExcelDataReader = If(format = DocumentFormat.Csv OrElse format = DocumentFormat.Text,
                                                  ExcelReaderFactory.CreateCsvReader(stream, configuration),
                                                  ExcelReaderFactory.CreateReader(stream, configuration))
                Rows.Clear()
                ColumnCount = 0
                ' Only the first sheet is read, since NextResult is never called, unlike
                ' DevExpress, which loads every worksheet of the workbook.
                Do While reader.Read()
                    ColumnCount = Math.Max(ColumnCount, reader.FieldCount)
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    Rows.Add(values)
                Loop
            End Using
        End Sub

        ''' <summary>Prints the grid as shown.</summary>
        Public Sub Print(settings As PrinterSettings)
            ' Prints one page holding the control's visible area, unlike DevExpress, which
            ' paginates the worksheet's content.
            Using image As New Bitmap(Width, Height)
                DrawToBitmap(image, New Rectangle(Point.Empty, Size))
                PagePrinter.Print(settings, 1, 1, False, Sub(g, bounds, page) g.DrawImage(image, bounds.Location))
            End Using
        End Sub

    End Class

End Namespace
