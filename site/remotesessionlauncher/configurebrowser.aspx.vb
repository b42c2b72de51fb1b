' Install and configure the Remote Session Launcher: the install and configure buttons act on the
' client through their scripts; ReturnButton goes back to the hosts home page.
Partial Public Class remotesessionlauncher_configurebrowser
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are tied by ID to the controls in the page's markup, so an ID changed on one
    ''' side must be changed on the other; WithEvents lets the Handles clauses below attach to them.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents InstallLauncherButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents ConfigureBrowserButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents ReturnButton As Global.System.Web.UI.WebControls.LinkButton

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The styling is written only on the first request; on postbacks the literal keeps its
        ' text through view state, so turning view state off for it would drop the styles after
        ' the first postback.
        If Not Page.IsPostBack Then
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()
        End If
    End Sub

    Protected Sub ReturnButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReturnButton.Click
        ' The path is absolute from the site root, and Redirect ends the response at this call.
        Response.Redirect("/hosts/default.aspx")
    End Sub

End Class
