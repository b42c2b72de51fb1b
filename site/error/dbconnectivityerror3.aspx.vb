' On first load only, refreshes the head styling from the shared CSS helper and shows the
' exception text kept in session, HTML-encoded to render as text.
Imports System.Web.UI

Partial Class error_dbconnectivityerror3
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()  'Must reset the CSS to incorporate any changes the User may have made in their profile

            SQLException.Text = Web.HttpUtility.HtmlEncode(Session("SQLException"))

        End If

    End Sub

End Class
