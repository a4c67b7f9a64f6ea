Imports Mellaria.SAF.SAFPDFViewer

Public Class ExcelViewerTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with a fresh control.
    ''' </summary>
    Private ReadOnly _viewer As New ctlExcelViewer()

    Private ReadOnly Property Grid As DataGridView
        Get
            ' The grid is taken to be the control's first child; the cast fails if it is not.
            Return CType(_viewer.Controls(0), DataGridView)
        End Get
    End Property

    Private Function Cell(row As Integer, column As Integer) As Object
        Return Grid.Rows(row).Cells(column).Value
    End Function

    <Fact>
    Public Sub LoadDocumentShowsTheWorkbooksCells()
        _viewer.LoadDocument(Data("stock.xlsx"))
        Assert.True(_viewer.IsDocumentOpened)
        ' Row 1 is the grid's second row; a numeric cell comes back from ExcelDataReader as a
        ' Double, hence 42.0.
        Assert.Equal("bolts", Cell(1, 0))
        Assert.Equal(42.0, Cell(1, 1))
    End Sub

    <Fact>
    Public Sub LoadDocumentFromStreamRewindsAndPicksTheFormatByExtension()
        Using csv As Stream = File.OpenRead(Data("stock.csv"))
            ' Leaving the stream at its end means the load only finds rows if the viewer rewinds
            ' first; "CSV" without a dot and ".xlsx" with one check that either form of format
            ' name is accepted.
            csv.Seek(0, SeekOrigin.End)
            _viewer.LoadDocument(csv, "CSV")
        End Using
        Assert.Equal("nuts", Cell(1, 0))
        Using workbook As Stream = File.OpenRead(Data("stock.xlsx"))
            _viewer.LoadDocument(workbook, ".xlsx")
        End Using
        Assert.Equal("bolts", Cell(1, 0))
    End Sub

    <Fact>
    Public Sub CloseDocumentClearsOnlyTheFlag()
        _viewer.LoadDocument(Data("stock.xlsx"))
        _viewer.CloseDocument()
        Assert.False(_viewer.IsDocumentOpened)
        ' The rows remain after closing, which pins that only IsDocumentOpened changes.
        Assert.Equal("bolts", Cell(1, 0))
    End Sub

    <Fact>
    Public Sub PrintDocumentAsksOnlyWhenToldAndNotOnCancel()
        _viewer.LoadDocument(Data("stock.xlsx"))
        ' PrintDocument(False) must print straight to the default printer without a dialog and
        ' give one page; with no argument it must open one dialog and return False once that
        ' dialog is cancelled.
        Assert.Equal(1, PrintedPages(Sub() Assert.Equal(0, Dialogs(Sub() Assert.True(_viewer.PrintDocument(False))))))
        Assert.Equal(1, Dialogs(Sub() Assert.False(_viewer.PrintDocument())))
    End Sub

    <Fact>
    Public Sub DragOverKeepsTheHostsEffectUntilDragLeave()
        Dim dropped As Boolean = False
        AddHandler _viewer.DragEnter, Sub(sender, e) e.Effect = DragDropEffects.Copy
        AddHandler _viewer.DragDrop, Sub(sender, e) dropped = True
        Raise(Grid, "DragEnter", Drag())
        ' Drag gives args whose Effect starts as None, so Copy here can only come from the effect
        ' that the host's DragEnter handler set.
        Dim over As DragEventArgs = Drag()
        Raise(Grid, "DragOver", over)
        Assert.Equal(DragDropEffects.Copy, over.Effect)
        Raise(Grid, "DragDrop", Drag())
        Assert.True(dropped)
        Raise(Grid, "DragLeave", EventArgs.Empty)
        over = Drag()
        ' After DragLeave, an effect already set on the args must be left as it is.
        over.Effect = DragDropEffects.Move
        Raise(Grid, "DragOver", over)
        Assert.Equal(DragDropEffects.Move, over.Effect)
    End Sub

End Class
