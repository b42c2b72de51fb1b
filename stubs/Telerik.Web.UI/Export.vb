' Stand-in for the Telerik.Web.UI controls, written from the site's own usage: the export names
' that the site's files import but do not otherwise use.
Namespace Telerik.Web.UI

    Public Class GridExportRenderingEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Telerik.Web.UI.GridExcelBuilder

    ''' <summary>The site imports this namespace and names none of its types; this one makes it exist.</summary>
    Public NotInheritable Class ExcelBuilderNamespace
        Private Sub New()
        End Sub
    End Class

End Namespace
