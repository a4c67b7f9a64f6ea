' Stand-in for the DevExpress PDF document processor (see README): it loads and merges PDF files
' with PDFsharp, and prints each page as a placeholder, as the viewer's stand-in does.
Imports System.IO
Imports System.Text
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Namespace DevExpress.Pdf

    Public Class PdfDocumentProcessor
        Implements IDisposable

        Private _output As Stream

        Public ReadOnly Property Document As PdfDocument

        ''' <summary>inMemory is accepted and has no effect here.</summary>
        Public Sub LoadDocument(path As String, inMemory As Boolean)
            _Document = PdfReader.Open(path, PdfDocumentOpenMode.Import)
        End Sub

        Public Sub LoadDocument(stream As Stream, inMemory As Boolean)
            _Document = PdfReader.Open(stream, PdfDocumentOpenMode.Import)
        End Sub

        ''' <summary>Starts a new document that CloseDocument writes to path.</summary>
        Public Sub CreateEmptyDocument(path As String)
            _output = File.Create(path)
            _Document = New PdfDocument()
        End Sub

        Public Sub AppendDocument(path As String)
            Using source As PdfDocument = PdfReader.Open(path, PdfDocumentOpenMode.Import)
                For Each page As PdfPage In source.Pages
                    Document.AddPage(page)
                Next
            End Using
        End Sub

        ''' <summary>Writes the document that CreateEmptyDocument started, then releases it.</summary>
        Public Sub CloseDocument()
            If _output IsNot Nothing Then
                If Document.PageCount = 0 Then WriteEmptyDocument(_output) Else Document.Save(_output, False)
            End If
            Dispose()
        End Sub

        ''' <summary>
        ''' PDFsharp saves no document without pages, so that one is written plainly: a catalog,
        ''' an empty page tree and their cross-reference table.
        ''' </summary>
        Private Shared Sub WriteEmptyDocument(output As Stream)
            Dim objects() As String = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [] /Count 0 >>"}
            Dim body As New StringBuilder("%PDF-1.4" & vbLf)
            Dim xref As New StringBuilder("xref" & vbLf & "0 3" & vbLf & "0000000000 65535 f " & vbLf)
            For i As Integer = 0 To objects.Length - 1
                xref.Append(body.Length.ToString("D10") & " 00000 n " & vbLf)
                body.Append(i + 1 & " 0 obj " & objects(i) & " endobj" & vbLf)
            Next
            Dim start As Integer = body.Length
            body.Append(xref).Append("trailer << /Size 3 /Root 1 0 R >>" & vbLf & "startxref" & vbLf & start & vbLf & "%%EOF" & vbLf)
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(body.ToString())
            output.Write(bytes, 0, bytes.Length)
        End Sub

        Public Sub Print(settings As PdfPrinterSettings)
            PagePrinter.PrintPlaceholders(settings.Settings, Document.PageCount, False)
        End Sub

        ''' <summary>Releases the document, and the file of CreateEmptyDocument unwritten when CloseDocument was not reached.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If _output IsNot Nothing Then _output.Dispose()
            _output = Nothing
            If Document IsNot Nothing Then Document.Dispose()
            _Document = Nothing
        End Sub

    End Class

    Public Class PdfPrinterSettings

        Public Sub New(settings As PrinterSettings)
            Me.Settings = settings
        End Sub

        Public ReadOnly Property Settings As PrinterSettings

    End Class

End Namespace
