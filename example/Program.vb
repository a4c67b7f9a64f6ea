' The library's short example: opens the file named on the command line in the matching viewer
' control, and loads a file dropped on it.
Imports Mellaria.SAF.SAFPDFViewer

Module Program

    Sub Main(args() As String)
        Dim viewer As UserControl
        If args(0).EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then viewer = New ctlPDFViewer() Else viewer = New ctlExcelViewer()
        viewer.Dock = DockStyle.Fill
        AddHandler viewer.DragEnter, Sub(sender, e) e.Effect = DragDropEffects.Copy
        AddHandler viewer.DragDrop, Sub(sender, e) CObj(viewer).LoadDocument(CType(e.Data.GetData(DataFormats.FileDrop), String())(0))
        CObj(viewer).LoadDocument(args(0))
        Dim form As New Form() With {.Text = args(0), .Size = New Size(800, 600)}
        form.Controls.Add(viewer)
        Application.Run(form)
    End Sub

End Module
