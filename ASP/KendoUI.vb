' Supplies an ASP.NET Web Forms page theme that defines no control skins and only contributes four
' Kendo UI stylesheets, which pages using the theme link in. Each instance returns its own empty
' skin dictionary and fixed stylesheet array through overridden read-only properties.
Option Strict Off
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
Public Class KendoUI
    Inherits System.Web.UI.PageTheme
    
    Private Shared __initialized As Boolean
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New
        If (KendoUI.__initialized = False) Then
            KendoUI.__initialized = True
        End If
    End Sub
    
    Protected Overrides ReadOnly Property AppRelativeTemplateSourceDirectory() As String
        Get
            ' Base directory against which the theme resolves its relative template paths.
            Return "/Passwordstate8/App_Themes/KendoUI/"
        End Get
    End Property
    
    ''' <summary>
    ''' Created with zero capacity and never filled, so ControlSkins is always empty.
    ''' </summary>
    Private __controlSkins As Global.System.Collections.Specialized.HybridDictionary = New Global.System.Collections.Specialized.HybridDictionary(0)
    
    Private __linkedStyleSheets() As String = New String() {"~/App_Themes/KendoUI/2018.2.516/kendo.common.min.css", "~/App_Themes/KendoUI/2018.2.516/kendo.flat.min.css", "~/App_Themes/KendoUI/2018.2.516/kendo.mobile.nova.min.css", "~/App_Themes/KendoUI/2018.2.516/kendo.nova.min.css"}
    
    Protected Overrides ReadOnly Property ControlSkins() As Global.System.Collections.IDictionary
        Get
            Return Me.__controlSkins
        End Get
    End Property
    
    Protected Overrides ReadOnly Property LinkedStyleSheets() As String()
        Get
            Return Me.__linkedStyleSheets
        End Get
    End Property
End Class
End Namespace
