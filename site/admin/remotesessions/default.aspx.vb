' Remote session management home, for holders of the 'PS Remote Sessions' role: each button goes
' to the page its caption names.
Partial Public Class admin_remotesessions_default
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Controls from the page markup. Each WithEvents name must match its markup ID for the Handles
    ''' clauses below to bind.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents CredentialsButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents RecordedSessionsButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents ConfigureGatewayButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents InstallGateway As Global.System.Web.UI.WebControls.LinkButton

    ''' <summary>
    ''' The checks run on the first load. The session check redirects and ends the request before
    ''' the role query runs, so the query never looks up a role for user ID "". A signed-in user
    ''' without the role goes to the error page.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            ' Set only on first load. The Literal's Text is carried in view state, so postbacks
            ' keep the styling.
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()

            If Passwordstate.SecurityAdmin.QueryIfSecurityAdminRole("PS Remote Sessions") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If
        End If
    End Sub

    Protected Sub CredentialsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CredentialsButton.Click
        ' These relative paths resolve against this page's folder, so each button leads to a
        ' sibling page under admin/remotesessions. Redirect ends the request here.
        Response.Redirect("credentials.aspx")
    End Sub

    Protected Sub RecordedSessionsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecordedSessionsButton.Click
        Response.Redirect("recordedsessions.aspx")
    End Sub

    Protected Sub ConfigureGatewayButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfigureGatewayButton.Click
        Response.Redirect("gatewaysettings.aspx")
    End Sub

    Protected Sub InstallGateway_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstallGateway.Click
        Response.Redirect("installgateway.aspx")
    End Sub

End Class
