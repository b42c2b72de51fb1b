' Rules the own data modules carry for the pages: the signed-in check, the licence row read from
' the database, and licence keys that cannot be verified.
<TestFixture>
Public Class DataTests

    <Test>
    Public Sub VisitorWithoutSignInIsSentToSignIn()
        ' A new session carries no cookie, so the edit page is expected to answer with a redirect
        ' instead of rendering.
        Dim b As New WebSession
        b.Get("/admin/licenses/edit.aspx?LicenseType=Annual%20Support")
        Assert.AreEqual(302, b.Status)
        StringAssert.StartsWith("/logins/temppincodead.aspx", b.Location)
    End Sub

    <Test>
    Public Sub LicenceRowComesFromTheDatabase()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/licenses/edit.aspx?LicenseType=Client%20Access%20Licenses")
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("Client Access Licenses", b.Body)
        ' The count is expected as an input value of 5, which shows the form is filled from the
        ' licence row in the database.
        StringAssert.Contains("value=""5""", b.Body)
    End Sub

    <Test>
    Public Sub TrialKeyThatCannotBeDecryptedExtendsNothing()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/licenses/edit.aspx?LicenseType=Client%20Access%20Licenses")
        b.PostBack("SaveButton", New Dictionary(Of String, String) From {{"RegistrationName", "Trial License"}, {"NoLicenses", "5"}, {"SupportExpires", ""}, {"RegistrationKey", ""}, {"TrialKey", "QUJDREVGR0g="}})
        StringAssert.Contains("Trial Key is not in a valid format", b.Body)
        ' The alert alone is not enough, so the trialperiod column is read back to show the save
        ' was refused.
        Assert.AreEqual("", WebSession.Scalar("SELECT trialperiod FROM licenses WHERE licensetype = 'Client Access Licenses'"))
    End Sub

End Class
