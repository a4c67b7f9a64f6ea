Imports System.Reflection
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

' The controls share the process-wide localizer and the default printer.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    Function TempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Function Data(name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
    End Function

    ''' <summary>Writes a PDF whose pages are all width points wide.</summary>
    Function MakePdf(file As String, pages As Integer, width As Double) As String
        Using document As New PdfDocument()
            For i As Integer = 1 To pages
                document.AddPage().Width = PdfSharp.Drawing.XUnit.FromPoint(width)
            Next
            document.Save(file)
        End Using
        Return file
    End Function

    Function PageWidths(file As String) As Double()
        Using document As PdfDocument = PdfReader.Open(file, PdfDocumentOpenMode.Import)
            Return document.Pages.Cast(Of PdfPage)().Select(Function(page) page.Width.Point).ToArray()
        End Using
    End Function

    ''' <summary>Runs print and reads the page count of the PDF that CUPS-PDF writes under ~/PDF.</summary>
    Function PrintedPages(print As Action) As Integer
        Dim folder As New DirectoryInfo(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"))
        Dim start As DateTime = DateTime.Now
        print()
        For attempt As Integer = 1 To 150
            Threading.Thread.Sleep(200)
            folder.Refresh()
            Dim printed As FileInfo = If(folder.Exists, folder.GetFiles("*.pdf").FirstOrDefault(Function(f) f.LastWriteTime > start), Nothing)
            Try
                If printed IsNot Nothing Then Return PageWidths(printed.FullName).Length
            Catch ex As Exception
                ' Still being written.
            End Try
        Next
        Throw New TimeoutException("Nothing was printed to " & folder.FullName)
    End Function

    ''' <summary>Runs show, cancelling each dialog that it opens, and returns how many it opened.</summary>
    Function Dialogs(show As Action) As Integer
        Dim opened As New HashSet(Of Form)
        Using timer As New Timer() With {.Interval = 300}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(form) form.Modal).ToArray()
                        opened.Add(dialog)
                        dialog.DialogResult = DialogResult.Cancel
                    Next
                End Sub
            timer.Start()
            show()
        End Using
        Return opened.Count
    End Function

    ''' <summary>Raises an event of target as Windows Forms does, through its On method.</summary>
    Sub Raise(target As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Function Drag() As DragEventArgs
        Return New DragEventArgs(New DataObject(), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

End Module
