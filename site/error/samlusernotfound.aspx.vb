' On first load only, this sets the page styling, title and logo from session values, marks the
' session as belonging to an unknown user, and then writes the failed SAML login to the audit log
' and raises the alert.
Imports System.Web
Imports System.Web.SessionState
Imports Passwordstate

Partial Public Class error_samlusernotfound
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then

            ' The CSS string goes into the litHead literal, which the generated page class places
            ' in the head after the stylesheet link.
            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            Page.Title = HttpUtility.HtmlEncode(Session("PageTitle"))

            If Session("CustomLogoFileName").ToString() <> "" Then
                PasswordstateLogo.Attributes("src") = "/images/logos/" & Session("CustomLogoFileName").ToString()
            Else
                PasswordstateLogo.Attributes("src") = "/images/logos/passwordstate_logo.png"
            End If

            ' The audit message below repeats the same literal, so the log entry and the session
            ' agree on the user ID.
            HttpContext.Current.Session("UserID") = "UnknownUserID"

            HttpContext.Current.Session("FirstName") = ""
            HttpContext.Current.Session("Surname") = ""

            Dim hostIP As String = Common.GetIPAddress()
            Audit.AddAuditing("Login Attempt Failed", "Failed 'SAML Authentication' login attempt for UserID 'UnknownUserID' and NameID '" & HttpContext.Current.Session("ReturnedSAMLNameID") & "' from the IP Address '" & hostIP & "'.", 0, 0)
            Authenticate.SendFailedLoginAttemptAlert(Session("UserID"), "SAML Authentication")

        End If

    End Sub

End Class
