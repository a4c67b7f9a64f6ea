<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPDFViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.devPdfViewer = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.SuspendLayout()
        '
        'devPdfViewer
        '
        Me.devPdfViewer.AllowDrop = True
        Me.devPdfViewer.Appearance.BackColor = System.Drawing.SystemColors.HighlightText
        Me.devPdfViewer.Appearance.Options.UseBackColor = True
        Me.devPdfViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.devPdfViewer.Location = New System.Drawing.Point(0, 0)
        Me.devPdfViewer.LookAndFeel.SkinName = "Office 2013 Light Gray"
        Me.devPdfViewer.LookAndFeel.UseDefaultLookAndFeel = False
        Me.devPdfViewer.Name = "devPdfViewer"
        Me.devPdfViewer.NavigationPaneInitialVisibility = DevExpress.XtraPdfViewer.PdfNavigationPaneVisibility.Hidden
        Me.devPdfViewer.NavigationPanePageVisibility = DevExpress.XtraPdfViewer.PdfNavigationPanePageVisibility.None
        Me.devPdfViewer.Size = New System.Drawing.Size(703, 482)
        Me.devPdfViewer.TabIndex = 0
        Me.devPdfViewer.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth
        '
        'ctlPDFViewer
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.devPdfViewer)
        Me.Name = "ctlPDFViewer"
        Me.Size = New System.Drawing.Size(703, 482)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents devPdfViewer As DevExpress.XtraPdfViewer.PdfViewer

End Class
