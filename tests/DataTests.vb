' Rules the own data modules carry for the pages: the signed-in check, the security administrator
' role check and the way back after signing in, licence keys that cannot be verified, and the
' failed sign-in alert kept in the database.
<TestFixture>
Public Class DataTests

    <Test>
    Public Sub VisitorWithoutSignInIsSentToSignIn()
        Dim b As New WebSession
        b.Get("/admin/licenses/edit.aspx?LicenseType=Annual%20Support")
        Assert.AreEqual(302, b.Status)
        StringAssert.StartsWith("/logins/temppincodead.aspx", b.Location)
    End Sub

    <Test>
    Public Sub UserWithoutTheRoleIsSentToTheRoleErrorPage()
        Dim b As New WebSession
        b.Get("/logins/temppincodead.aspx")
        b.PostBack("LogonButton", New Dictionary(Of String, String) From {{"UserID2", "user1"}, {"UserID", "user1"}, {"Password", "Passw0rd!"}, {"PinCode", "654321"}})
        Assert.AreEqual(302, b.Status, "sign-in should redirect")
        b.Get("/admin/licenses/edit.aspx?LicenseType=Annual%20Support")
        Assert.AreEqual(302, b.Status)
        StringAssert.StartsWith("/error/nonsecurityadmin.aspx", b.Location)
    End Sub

    <Test>
    Public Sub LicenceRowComesFromTheDatabase()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/licenses/edit.aspx?LicenseType=Client%20Access%20Licenses")
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("Client Access Licenses", b.Body)
        StringAssert.Contains("value=""5""", b.Body)
    End Sub

    <Test>
    Public Sub TrialKeyThatCannotBeDecryptedExtendsNothing()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/licenses/edit.aspx?LicenseType=Client%20Access%20Licenses")
        b.PostBack("SaveButton", New Dictionary(Of String, String) From {{"RegistrationName", "Trial License"}, {"NoLicenses", "5"}, {"SupportExpires", ""}, {"RegistrationKey", ""}, {"TrialKey", "QUJDREVGR0g="}})
        StringAssert.Contains("Trial Key is not in a valid format", b.Body)
        Assert.AreEqual("", WebSession.Scalar("SELECT trialperiod FROM licenses WHERE licensetype = 'Client Access Licenses'"))
    End Sub

    <Test>
    Public Sub FailedSignInIsAlertedWithoutMail()
        Dim alerts = CLng(WebSession.Scalar("SELECT count(*) FROM failedloginalerts WHERE userid = 'user1' AND authenticationmethod = 'Temporary Pin Code Authentication'"))
        Dim b As New WebSession
        b.Get("/logins/temppincodead.aspx")
        b.PostBack("LogonButton", New Dictionary(Of String, String) From {{"UserID2", "user1"}, {"UserID", "user1"}, {"Password", "Passw0rd!"}, {"PinCode", "000000"}})
        Assert.AreEqual(alerts + 1, CLng(WebSession.Scalar("SELECT count(*) FROM failedloginalerts WHERE userid = 'user1' AND authenticationmethod = 'Temporary Pin Code Authentication'")))
        Assert.AreEqual("127.0.0.1", WebSession.Scalar("SELECT ipaddress FROM failedloginalerts WHERE userid = 'user1' ORDER BY alertid DESC LIMIT 1"))
    End Sub

    <Test>
    Public Sub SignInLeadsBackToTheAskedPage()
        Dim b As New WebSession
        b.Get("/admin/emailtemplates/notificationgroups.aspx")
        Assert.AreEqual("/logins/temppincodead.aspx?ReturnUrl=%2fadmin%2femailtemplates%2fnotificationgroups.aspx", b.Location)
        b.Get(b.Location)
        b.PostBack("LogonButton", New Dictionary(Of String, String) From {{"UserID2", "admin"}, {"UserID", "admin"}, {"Password", "Passw0rd!"}, {"PinCode", "123456"}})
        Assert.AreEqual("/admin/emailtemplates/notificationgroups.aspx", b.Location)
    End Sub

End Class
