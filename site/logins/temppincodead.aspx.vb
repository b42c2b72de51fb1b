' The temporary PIN code sign-in: the user's directory password is checked by the Active Directory
' stand-in and the PIN against the user's temporary PIN. A failed attempt is audited and alerted;
' a good one fills the user's session values and leads on to the page asked for (or the site root).
Partial Public Class logins_temppincodead
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Controls from the sign-in markup. The WithEvents names must match their markup IDs.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents Timer1 As Global.System.Web.UI.Timer
    Protected WithEvents Timer2 As Global.System.Web.UI.Timer
    Protected WithEvents Timer3 As Global.System.Web.UI.Timer
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents DialogTitleLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Logo As Global.System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents LoginLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ShowEmailAddress As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents EmailAddress As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ShowDomains As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UserID As Global.Telerik.Web.UI.RadSearchBox
    Protected WithEvents HideDomains As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UserID2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Password As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PinCode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LogonButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents StatusLabel As Global.System.Web.UI.WebControls.Label

    ' Without both session values the user ID comes from the directory search box, else from the
    ' text box; the other block is only hidden, as a browser may still post its field.
    Private ReadOnly Property DirectoryUserID As Boolean
        Get
            ' Appending "" turns a missing session value into "". So the search box is used unless
            ' both values are non-empty. For example, AutoPopManualUserID "1" with
            ' AuthDisableADUserID missing still gives True.
            Return Session("AutoPopManualUserID") & "" = "" OrElse Session("AuthDisableADUserID") & "" = ""
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Session("PageTitle") was filled by Session_Start. HtmlEncode keeps it as plain text in
        ' the title and the label.
        If Not Page.IsPostBack Then
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()
            Page.Title = Web.HttpUtility.HtmlEncode(Session("PageTitle"))
            DialogTitleLabel.Text = Web.HttpUtility.HtmlEncode(Session("PageTitle"))
            ' Hides whichever block is not in use, so only one user ID field shows.
            If DirectoryUserID Then HideDomains.Style("display") = "none" Else ShowDomains.Style("display") = "none"
        End If
    End Sub

    Protected Sub LogonButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogonButton.Click
        ' Trim drops padding, so ' u1 ' is looked up as 'u1'. The password and PIN are used
        ' exactly as typed.
        Dim LoginUserID As String = If(DirectoryUserID, UserID.Text, UserID2.Text).Trim()

        ' Stops on any empty field before any lookup, so only complete attempts are audited and
        ' alerted.
        If LoginUserID = "" OrElse Password.Text = "" OrElse PinCode.Text = "" Then
            StatusLabel.Text = "Status: Please enter your UserID, Password and Pin Code."
            Exit Sub
        End If

        ' User ID and PIN are matched together in one query, so an unknown user and a wrong PIN
        ' give the same empty result.
        Dim Users As DataTable = Passwordstate.Database.QueryTable("SELECT userid, firstname, surname, emailaddress, screenresolution, usercultureinfo FROM users WHERE userid = @p0 AND temppincode = @p1", LoginUserID, PinCode.Text)
        ' OrElse means the directory password is checked only when the user and PIN row exists.
        If Users.Rows.Count = 0 OrElse ActiveDirectory.DirectoryAuthentication.ValidateUser(LoginUserID, Password.Text) = False Then
            StatusLabel.Text = "Status: Login failed - the UserID, Password or Pin Code is incorrect."
            ' List and password ID 0 mean the row concerns neither. The audit's user column takes
            ' whatever the session holds, which is "" before any sign-in.
            Passwordstate.Audit.AddAuditing("Login Attempt Failed", "Failed 'Temporary Pin Code' login attempt for UserID '" & LoginUserID & "' from the IP Address '" & Passwordstate.Common.GetIPAddress() & "'.", 0, 0)
            Passwordstate.Authenticate.SendFailedLoginAttemptAlert(LoginUserID, "Temporary Pin Code Authentication")
            Exit Sub
        End If

        Dim User As DataRow = Users.Rows(0)
        Session("UserID") = User("userid").ToString
        Session("FirstName") = User("firstname").ToString
        Session("Surname") = User("surname").ToString
        Session("EmailAddress") = User("emailaddress").ToString
        ' An empty stored resolution keeps the site-wide value that Session_Start put in the
        ' session.
        If User("screenresolution").ToString <> "" Then Session("ScreenResolution") = User("screenresolution").ToString
        Session("UserCultureInfo") = User("usercultureinfo").ToString

        ' Appending "" treats a missing ReturnUrl as empty. QuerySessionStatus sends it
        ' URL-encoded and QueryString decodes it, so the redirect gets the path that was first
        ' asked for.
        If Request.QueryString("ReturnUrl") & "" <> "" Then
            Response.Redirect(Request.QueryString("ReturnUrl"), True)
        Else
            Response.Redirect("/", True)
        End If
    End Sub

End Class
