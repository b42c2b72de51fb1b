' Insufficient privileges for a password list: shows the one message block that fits - no records
' in the list (PasswordListID query value), no access to the request-access menu, or the
' Request Access button, which opens the request screen for the list in Session("PasswordList").
Partial Public Class error_insufficientpermissions3
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadCodeBlock2 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents RequestAccessButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents RequestListAccessDiv1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents NoPasswordsDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents RequestListAccessDiv2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ' The compiled page sets ValidateRequestMode, which Mono's Page does not have.
    Public Shadows Property ValidateRequestMode As System.Web.UI.ValidateRequestMode

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()

            RequestListAccessDiv1.Visible = False
            RequestListAccessDiv2.Visible = False
            If Passwordstate.Database.QueryTable("SELECT 1 FROM passwords WHERE passwordlistid = @p0 AND recyclebin = FALSE", Val(Request.QueryString("PasswordListID"))).Rows.Count = 0 Then
                NoPasswordsDiv.Visible = True
            ElseIf Passwordstate.Database.QueryTable("SELECT 1 FROM users WHERE userid = @p0 AND requestaccess", Session("UserID") & "").Rows.Count = 0 Then
                RequestListAccessDiv2.Visible = True
            Else
                RequestListAccessDiv1.Visible = True
            End If
        End If
    End Sub

    Protected Sub RequestAccessButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RequestAccessButton.Click
        System.Web.UI.ScriptManager.RegisterStartupScript(Page, Me.GetType(), "RequestAccess", "openRequestScreen();", True)
    End Sub

End Class
