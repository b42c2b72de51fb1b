' The sign-in page, the remote session and launcher pages, the insufficient-permissions page, the
' authenticator barcode page and the SQL error page, through the live site.
<TestFixture>
Public Class PagesATests

    ''' <summary>
    ''' Loads the page first so its hidden form fields are captured, then posts the three values
    ''' through LogonButton; the session comes back unchecked, so each caller asserts its own
    ''' outcome.
    ''' </summary>
    Private Shared Function SignIn(user As String, password As String, pin As String, Optional path As String = "/logins/temppincodead.aspx") As WebSession
        Dim b As New WebSession
        b.Get(path)
        b.PostBack("LogonButton", New Dictionary(Of String, String) From {{"UserID", user}, {"Password", password}, {"PinCode", pin}})
        Return b
    End Function

    <Test>
    Public Sub SignInLeadsToTheAskedPage()
        ' The ReturnUrl query holds the escaped target path, and a successful sign-in is expected
        ' to redirect to it unescaped.
        Dim b = SignIn("admin", "Passw0rd!", "123456", "/logins/temppincodead.aspx?ReturnUrl=%2fadmin%2fremotesessions%2fdefault.aspx")
        Assert.AreEqual(302, b.Status)
        Assert.AreEqual("/admin/remotesessions/default.aspx", b.Location)
        ' Redirects are never followed automatically, so the target is fetched by hand.
        b.Get(b.Location)
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("Remote Session Management", b.Body)
    End Sub

    <Test>
    Public Sub EmptyPinIsAskedFor()
        ' An empty pin is expected to re-render the page with a prompt instead of failing the
        ' sign-in.
        Dim b = SignIn("admin", "Passw0rd!", "")
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("Please enter your UserID, Password and Pin Code", b.Body)
    End Sub

    <Test>
    Public Sub WrongPinFailsAndIsAudited()
        Dim sql = "SELECT count(*) FROM auditing WHERE activitytype = 'Login Attempt Failed' AND description LIKE '%''Temporary Pin Code''%''user1''%'"
        Dim alerts = "SELECT count(*) FROM failedloginalerts WHERE userid = 'user1'"
        ' Counts are read before the attempt so the checks test a rise of exactly one, however
        ' many rows earlier runs left.
        Dim before = CLng(WebSession.Scalar(sql)), alertsBefore = CLng(WebSession.Scalar(alerts))
        Dim b = SignIn("user1", "Passw0rd!", "000000")
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("Login failed", b.Body)
        Assert.AreEqual(before + 1, CLng(WebSession.Scalar(sql)))
        Assert.AreEqual(alertsBefore + 1, CLng(WebSession.Scalar(alerts)))
    End Sub

    <Test>
    Public Sub WrongDirectoryPasswordFails()
        ' The pin matches here, so the failure must come from the password.
        StringAssert.Contains("Login failed", SignIn("admin", "wrong", "123456").Body)
    End Sub

    <Test>
    Public Sub ConfigureBrowserReturnsToHostsHome()
        Dim b As New WebSession
        b.Get("/remotesessionlauncher/configurebrowser.aspx")
        Assert.AreEqual(200, b.Status)
        b.PostBack("ReturnButton")
        Assert.AreEqual(302, b.Status)
        Assert.AreEqual("/hosts/default.aspx", b.Location)
    End Sub

    <Test>
    Public Sub RemoteSessionsButtonOpensRecordedSessions()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/remotesessions/default.aspx")
        b.PostBack("RecordedSessionsButton")
        Assert.AreEqual(302, b.Status)
        Assert.AreEqual("/admin/remotesessions/recordedsessions.aspx", b.Location)
    End Sub

    <Test>
    Public Sub InsufficientPermissionsShowsTheFittingBlock()
        Dim b = WebSession.SignedIn()
        b.Get("/error/insufficientpermissions3.aspx?PasswordListID=1")
        ' The block shown depends on list and user: list 1 gives the admin block 1, list 99 gives
        ' the no-passwords block, and list 1 for user1 gives block 2.
        StringAssert.Contains("id=""RequestListAccessDiv1""", b.Body)
        StringAssert.DoesNotContain("id=""NoPasswordsDiv""", b.Body)
        b.PostBack("RequestAccessButton")
        ' The request button answers with a script call in the page, not with a redirect.
        StringAssert.Contains("openRequestScreen();", b.Body)
        b.Get("/error/insufficientpermissions3.aspx?PasswordListID=99")
        StringAssert.Contains("id=""NoPasswordsDiv""", b.Body)
        StringAssert.DoesNotContain("id=""RequestListAccessDiv1""", b.Body)
        ' SignIn builds a new session, so the admin cookie is gone and later requests run as
        ' user1.
        b = SignIn("user1", "Passw0rd!", "654321")
        b.Get("/error/insufficientpermissions3.aspx?PasswordListID=1")
        StringAssert.Contains("id=""RequestListAccessDiv2""", b.Body)
        StringAssert.DoesNotContain("id=""RequestListAccessDiv1""", b.Body)
    End Sub

    <Test>
    Public Sub BarcodeShowsTheUsersSecret()
        Dim b = WebSession.SignedIn()
        b.Get("/help/viewgooglebarcode.aspx")
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("JBSWY3DPEHPK3PXP", b.Body)
        ' The image must be an inline PNG data URI on the RadBarcode1 element, not a link to a
        ' separate file.
        StringAssert.IsMatch("<img src=""data:image/png;base64,[^""]+""[^>]*id=""RadBarcode1""", b.Body)
    End Sub

    <Test>
    Public Sub UserWithoutSecretGetsAMessage()
        Dim b = SignIn("user1", "Passw0rd!", "654321")
        b.Get("/help/viewgooglebarcode.aspx")
        Assert.AreEqual(200, b.Status)
        ' For user1 the message is expected in place of the barcode element.
        StringAssert.Contains("No Google Authenticator secret key", b.Body)
        StringAssert.DoesNotContain("id=""RadBarcode1""", b.Body)
    End Sub

    <Test>
    Public Sub SqlErrorPageCarriesTheStyling()
        Dim b As New WebSession
        b.Get("/error/sql2005.aspx")
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("""Segoe UI""", b.Body)
    End Sub

    <Test>
    Public Sub UnknownSamlUserIsAudited()
        Dim sql = "SELECT count(*) FROM auditing WHERE activitytype = 'Login Attempt Failed' AND description LIKE '%''SAML Authentication''%'"
        ' No sign-in is needed: loading the page alone is expected to write one audit row.
        Dim before = CLng(WebSession.Scalar(sql))
        Dim b As New WebSession
        b.Get("/error/samlusernotfound.aspx")
        Assert.AreEqual(200, b.Status)
        Assert.AreEqual(before + 1, CLng(WebSession.Scalar(sql)))
    End Sub

End Class
