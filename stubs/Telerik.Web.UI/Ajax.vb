' Stand-in for the Telerik.Web.UI controls, written from the site's own usage: the page plumbing
' (script manager, code block, AJAX panel, loading panel and AJAX manager). Postbacks stay full
' postbacks; the AJAX settings are read from the markup and otherwise left alone.
Namespace Telerik.Web.UI

    ''' <summary>The page's script manager; AsyncPostBackTimeout comes from ScriptManager.</summary>
    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ''' <summary>Renders its children, inline code blocks included.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

    ''' <summary>A panel whose contents post back as usual.</summary>
    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    ''' <summary>Shown only during AJAX requests, which the stand-in never makes: renders nothing.</summary>
    Public Class RadAjaxLoadingPanel
        Inherits Panel

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        End Sub
    End Class

    <ParseChildren(True), PersistChildren(False)>
    Public Class RadAjaxManager
        Inherits Control

        Public Property AsyncPostBackTimeout As Integer

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property AjaxSettings As New Collection(Of AjaxSetting)

        ''' <summary>Shows text in a browser alert box once the response has loaded.</summary>
        Public Sub Alert(ByVal text As String)
            Page.ClientScript.RegisterStartupScript(GetType(RadAjaxManager), "alert:" & text, "alert(" & HttpUtility.JavaScriptStringEncode(text, True) & ");", True)
        End Sub
    End Class

    <ParseChildren(True)>
    Public Class AjaxSetting
        Public Property AjaxControlID As String

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property UpdatedControls As New Collection(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
        Public Property LoadingPanelID As String
        Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
    End Class

End Namespace
