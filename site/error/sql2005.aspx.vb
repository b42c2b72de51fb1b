' On the first request only, writes shared CSS styling, preceded by a newline, into the page's
' head literal.
Public Partial Class error_sql2005
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()
        End If
    End Sub
End Class
