' Exposes the application's default MySettings instance as a read-only Settings property on a
' module whose name is hidden, so callers can write My.Settings directly.
Option Strict On
Option Explicit On

Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Diagnostics

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Mellaria.SAF.SAFPDFViewer.My.MySettings
            Get
                Return Global.Mellaria.SAF.SAFPDFViewer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
