Imports Mellaria.SAF.SAFPDFViewer

Public Class PDFProcessorTests

    ''' <summary>
    ''' Each test instance gets its own new temporary folder.
    ''' </summary>
    Private ReadOnly _folder As String = TempFolder()
    Private ReadOnly _merged As String = Path.Combine(_folder, "merged.pdf")

    Private Function Pdf(name As String, pages As Integer, width As Double) As String
        Return MakePdf(Path.Combine(_folder, name), pages, width)
    End Function

    <Fact>
    Public Sub MergeFilesWritesThePagesInOrder()
        ' The widths tell the sources apart: 100 and 100 are a.pdf's two pages, 200 is b.pdf's
        ' page, in that order.
        Assert.True(PDFProcessor.MergeFiles({Pdf("a.pdf", 2, 100), Pdf("b.pdf", 1, 200)}, _merged))
        Assert.Equal({100.0, 100.0, 200.0}, PageWidths(_merged))
    End Sub

    <Fact>
    Public Sub MergeFilesSkipsMissingFilesAndOtherNames()
        ' Of the five names, the empty one, the missing file and b.PDF with its upper-case
        ' extension are expected to be skipped, leaving 100 and 300.
        Dim names As String = String.Join(";", Pdf("a.pdf", 1, 100), "", Path.Combine(_folder, "missing.pdf"), Pdf("b.PDF", 1, 200), Pdf("c.pdf", 1, 300))
        Assert.True(PDFProcessor.MergeFiles(names, _merged))
        Assert.Equal({100.0, 300.0}, PageWidths(_merged))
        ' A list with no usable file still succeeds and gives a merged file with no pages.
        Assert.True(PDFProcessor.MergeFiles(Path.Combine(_folder, "missing.pdf"), _merged))
        Assert.Empty(PageWidths(_merged))
    End Sub

    <Fact>
    Public Sub MergeFilesReportsADestinationThatCannotBeWritten()
        Dim message As String = ""
        ' The folder "none" does not exist, so creating the destination fails; False and a
        ' non-empty message are expected.
        Assert.False(PDFProcessor.MergeFiles({Pdf("a.pdf", 1, 100)}, Path.Combine(_folder, "none", "merged.pdf"), message))
        Assert.NotEmpty(message)
    End Sub

    <Fact>
    Public Sub PrintPDFReturnsFalseWhenTheDocumentDoesNotLoad()
        Assert.False(PDFProcessor.PrintPDF(Path.Combine(_folder, "missing.pdf")))
        ' Three arbitrary bytes do not parse as a PDF.
        Using text As New MemoryStream({1, 2, 3})
            Assert.False(PDFProcessor.PrintPDF(text))
        End Using
    End Sub

End Class
