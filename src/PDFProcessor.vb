' Prints and merges PDF documents through the DevExpress PdfDocumentProcessor. Both PrintPDF
' overloads funnel into PrintPDFInternal, which loads from the stream when one is given and
' otherwise from the file name. It then shows a Windows print dialog preset to the document's page
' range. The string MergeFiles overload splits a semicolon-separated list and passes the array to
' the array overload, which appends qualifying files to a new destination document in list order.
' Failures surface only as a False return, plus an error message when merging.
Option Strict On
Option Explicit On

Imports System.IO
Imports DevExpress.Pdf
Imports System.Windows.Forms

Public Class PDFProcessor

    Public Shared Function PrintPDF(Filename As String) As Boolean

        Return PrintPDFInternal(Nothing, Filename)

    End Function

    Public Shared Function PrintPDF(Filestream As IO.Stream) As Boolean

        Return PrintPDFInternal(Filestream)

    End Function

    Private Shared Function PrintPDFInternal(Optional Filestream As IO.Stream = Nothing, Optional FileName As String = "") As Boolean

        Dim bRet As Boolean = False
        Try
            Using PrintDialog1 As New PrintDialog, documentProcessor As New PdfDocumentProcessor
                If Filestream IsNot Nothing Then
                    documentProcessor.LoadDocument(Filestream, True)
                Else
                    documentProcessor.LoadDocument(FileName, True)
                End If
                PrintDialog1.AllowSomePages = True
                PrintDialog1.AllowPrintToFile = True
                PrintDialog1.AllowSelection = True
                PrintDialog1.AllowCurrentPage = True
                PrintDialog1.Document = New Printing.PrintDocument()
                PrintDialog1.Document.PrinterSettings.FromPage = 1
                ' Presets the range to the whole document, for example pages 1 to 12 for a 12-page
                ' PDF.
                PrintDialog1.Document.PrinterSettings.ToPage = documentProcessor.Document.Pages.Count
                PrintDialog1.UseEXDialog = True
                ' A cancelled dialog also yields True, so the result only tells whether loading
                ' and the dialog finished without an exception.
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    ' Create printer settings
                    Dim printerSettings As New PdfPrinterSettings(PrintDialog1.PrinterSettings)
                    ' Print the document
                    documentProcessor.Print(printerSettings)
                    bRet = True
                Else
                    bRet = True
                End If
            End Using

        Catch ex As Exception

        End Try

        Return bRet

    End Function

    Public Shared Function MergeFiles(ByVal FileNames As String, ByVal DestPDFFileName As String, Optional ByRef outErrorString As String = "") As Boolean

        Dim FilesArr() As String
        ' For example, "a.pdf;b.pdf" yields two names, while an empty entry left by a trailing
        ' semicolon fails File.Exists and is skipped.
        FilesArr = Split(FileNames, ";", , CompareMethod.Text)
        Return MergeFiles(FilesArr, DestPDFFileName, outErrorString)

    End Function

    ''' <summary>
    ''' Concatena in un nuovo PDF i PDF specificati nell'ordine in cui sono specificati
    ''' </summary>
    Public Shared Function MergeFiles(ByVal FileNames() As String, ByVal DestPDFFileName As String, Optional ByRef outErrorString As String = "") As Boolean

        Dim bRet As Boolean
        Try
            Using documentProcessor As New PdfDocumentProcessor
                'Specify the destination file name for the new document.
                documentProcessor.CreateEmptyDocument(DestPDFFileName)

                For Each f As String In FileNames
                    ' EndsWith is case-sensitive here, so a name ending in ".PDF" is skipped.
                    If File.Exists(f) AndAlso f.EndsWith(".pdf") Then
                        documentProcessor.AppendDocument(f)
                    End If
                Next

                ' If no file qualifies, the call still returns True.
                documentProcessor.CloseDocument()
            End Using
            bRet = True
        Catch ex As Exception
            outErrorString = ex.Message
            bRet = False
        End Try
        Return bRet

    End Function
End Class
