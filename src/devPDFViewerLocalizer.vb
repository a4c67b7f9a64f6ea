' Blanks the zoom track bar tooltip and defers every other preview string to the base localizer;
' both viewer controls make it the active preview localizer.
Imports DevExpress.XtraPrinting.Localization
Public Class devPDFViewerLocalizer
    Inherits DevExpress.XtraPrinting.Localization.PreviewLocalizer

    Public Overrides Function GetLocalizedString(ByVal id As DevExpress.XtraPrinting.Localization.PreviewStringId) As String
        Select Case id
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.AS_ZoomTrackBar_ToolTip
                Return ""
            Case Else
                Return MyBase.GetLocalizedString(id)
        End Select
    End Function
End Class
