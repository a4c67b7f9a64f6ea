<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlExcelViewer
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
    Private Sub InitializeComponent()
        Me.devExcelViewer = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.SuspendLayout()
        '
        'devExcelViewer
        '
        Me.devExcelViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.devExcelViewer.Location = New System.Drawing.Point(0, 0)
        Me.devExcelViewer.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.devExcelViewer.LookAndFeel.UseDefaultLookAndFeel = False
        Me.devExcelViewer.Name = "devExcelViewer"
        Me.devExcelViewer.ReadOnly = True
        Me.devExcelViewer.Size = New System.Drawing.Size(703, 482)
        Me.devExcelViewer.TabIndex = 0
        Me.devExcelViewer.Text = "devExcelViewer"
        '
        'ctlExcelViewer
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.devExcelViewer)
        Me.Name = "ctlExcelViewer"
        Me.Size = New System.Drawing.Size(703, 482)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents devExcelViewer As DevExpress.XtraSpreadsheet.SpreadsheetControl
End Class
