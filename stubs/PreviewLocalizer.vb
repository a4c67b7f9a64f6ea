' Stand-in for the DevExpress print-preview localizer (see README): the texts that the stand-in
' shows and prints, each with its default, replaceable through Active.
Namespace DevExpress.XtraPrinting.Localization

    Public Enum PreviewStringId
        AS_ZoomTrackBar_ToolTip
        PageOfPages
    End Enum

    Public Class PreviewLocalizer

        Public Shared Property Active As PreviewLocalizer = New PreviewLocalizer()

        Public Overridable Function GetLocalizedString(id As PreviewStringId) As String
            Select Case id
                Case PreviewStringId.AS_ZoomTrackBar_ToolTip
                    Return "Zoom"
                Case Else
                    Return "Page {0} of {1}"
            End Select
        End Function

    End Class

End Namespace
