' The signed-in user's authenticator secret, as text and as a QR code of its otpauth:// URI; a
' user without a secret gets a message instead. LoginButton leads on to the site.
Imports Telerik.Web.UI
Imports Telerik.Web.UI.Barcode
Imports System.Web.UI

Partial Public Class help_viewgooglebarcode
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents DialogTitleLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Logo As Global.System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents SecretKey As Global.System.Web.UI.WebControls.Label
    Protected WithEvents RadBarcode1 As Global.Telerik.Web.UI.RadBarcode
    Protected WithEvents LoginButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents HiddenGoogleSecretKey As Global.System.Web.UI.WebControls.TextBox

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setup runs only on the first request, so a postback such as the LoginButton click skips
        ' the database read and relies on the controls' saved state.
        If Not Page.IsPostBack Then
            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()
            Page.Title = Web.HttpUtility.HtmlEncode(Session("PageTitle"))
            DialogTitleLabel.Text = Web.HttpUtility.HtmlEncode(Session("PageTitle"))

            ' The user id is appended to an empty string so a missing session value becomes empty
            ' text. With no matching row nothing is assigned, and with several rows the last one
            ' wins.
            For Each row As DataRow In Passwordstate.Database.QueryTable("SELECT googleauthsecret FROM users WHERE userid = @p0", Session("UserID") & "").Rows
                HiddenGoogleSecretKey.Text = row("googleauthsecret").ToString
            Next

            ' An empty secret hides the barcode, so the QR code appears only when a secret exists.
            If HiddenGoogleSecretKey.Text = "" Then
                SecretKey.Text = "No Google Authenticator secret key has been set up for your account."
                RadBarcode1.Visible = False
            Else
                SecretKey.Text = HiddenGoogleSecretKey.Text
                ' The user id is percent-escaped as the URI label, so "jo smith" becomes
                ' "jo%20smith". The secret is appended as stored.
                RadBarcode1.Text = "otpauth://totp/" & Uri.EscapeDataString(Session("UserID")) & "?secret=" & HiddenGoogleSecretKey.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the click handler runs on postback, and it sends the browser to the site root.
    ''' </summary>
    Protected Sub LoginButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoginButton.Click
        Response.Redirect("/")
    End Sub

End Class
