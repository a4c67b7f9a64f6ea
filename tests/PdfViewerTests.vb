Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraPrinting.Localization
Imports Mellaria.SAF.SAFPDFViewer

Public Class PdfViewerTests

    Private ReadOnly _folder As String = TempFolder()
    Private ReadOnly _viewer As New ctlPDFViewer()

    Private ReadOnly Property Inner As PdfViewer
        Get
            Return CType(_viewer.Controls(0), PdfViewer)
        End Get
    End Property

    Private Function Pdf(pages As Integer) As String
        Return MakePdf(Path.Combine(_folder, Guid.NewGuid().ToString() & ".pdf"), pages, 300)
    End Function

    <Fact>
    Public Sub LoadDocumentOpensAtZoomFactorScrolledToTheTop()
        ' Scrolled before loading, so the zero checked below shows that loading resets the
        ' position; the zoom factor is expected to be 90.
        Inner.VerticalScrollPosition = 40
        _viewer.LoadDocument(Pdf(2))
        Assert.True(_viewer.IsDocumentOpened)
        Assert.Equal(90.0F, Inner.ZoomFactor)
        Assert.Equal(0.0F, Inner.VerticalScrollPosition)
        Dim broken As String = Path.Combine(_folder, "broken.pdf")
        File.WriteAllText(broken, "no pdf")
        ' A file that is not a PDF makes the path overload throw, whereas the stream overload
        ' below returns False.
        Assert.ThrowsAny(Of Exception)(Sub() _viewer.LoadDocument(broken))
    End Sub

    <Fact>
    Public Sub LoadDocumentFromStreamReturnsFalseForNoPdf()
        Using document As Stream = File.OpenRead(Pdf(1)), text As New MemoryStream({1, 2, 3})
            Assert.True(_viewer.LoadDocument(document))
            Assert.True(_viewer.IsDocumentOpened)
            ' The first stream stays loaded until the second one fails.
            Assert.False(_viewer.LoadDocument(text))
        End Using
    End Sub

    <Fact>
    Public Sub FirstPageAndLastPageGoToTheEnds()
        _viewer.LoadDocument(Pdf(3))
        ' With three pages, LastPage must land on page 3 and FirstPage on page 1.
        _viewer.LastPage()
        Assert.Equal(3, Inner.CurrentPageNumber)
        _viewer.FirstPage()
        Assert.Equal(1, Inner.CurrentPageNumber)
    End Sub

    <Fact>
    Public Sub CloseDocumentClosesIt()
        _viewer.LoadDocument(Pdf(1))
        _viewer.CloseDocument()
        Assert.False(_viewer.IsDocumentOpened)
    End Sub

    <Fact>
    Public Sub PrintDocumentAsksOnlyWhenToldAndNotOnCancel()
        _viewer.LoadDocument(Pdf(3))
        ' Each of the three pages is printed as a placeholder page without a dialog; with no
        ' argument one dialog opens, and cancelling it makes the call return False.
        Assert.Equal(3, PrintedPages(Sub() Assert.Equal(0, Dialogs(Sub() Assert.True(_viewer.PrintDocument(False))))))
        Assert.Equal(1, Dialogs(Sub() Assert.False(_viewer.PrintDocument())))
    End Sub

    <Fact>
    Public Sub DragOnTheInnerViewerRaisesTheControlsOwnEvents()
        Dim raised As New List(Of String)
        AddHandler _viewer.DragEnter, Sub(sender, e) raised.Add("DragEnter")
        AddHandler _viewer.DragDrop, Sub(sender, e) raised.Add("DragDrop")
        ' Raising the events on the inner viewer must reach the handlers attached to the outer
        ' control, in the order raised.
        Raise(Inner, "DragEnter", Drag())
        Raise(Inner, "DragDrop", Drag())
        Assert.Equal({"DragEnter", "DragDrop"}, raised)
    End Sub

    <Fact>
    Public Sub EitherControlMakesTheLocalizerActive()
        For Each make As Func(Of Control) In New Func(Of Control)() {Function() New ctlPDFViewer(), Function() New ctlExcelViewer()}
            ' Active is reset to a default localizer before each construction, so the assertions
            ' only pass if the constructor itself installs a different one.
            PreviewLocalizer.Active = New PreviewLocalizer()
            make()
            ' The installed localizer is expected to blank the zoom tooltip while leaving the page
            ' text as in the default.
            Assert.Equal("", PreviewLocalizer.Active.GetLocalizedString(PreviewStringId.AS_ZoomTrackBar_ToolTip))
            Assert.Equal(New PreviewLocalizer().GetLocalizedString(PreviewStringId.PageOfPages),
                         PreviewLocalizer.Active.GetLocalizedString(PreviewStringId.PageOfPages))
        Next
    End Sub

End Class
