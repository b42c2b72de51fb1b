' The recycle bin (002) and the admin pages 004, 007, 008, 009, 015 through the live site.
<TestFixture>
Public Class PagesBTests

    Private Const Bin As String = "/passwords/shared/recyclebin.aspx?PasswordListID="

    ' A new password list with recycled rows of these titles.
    Private Shared Function NewList(ParamArray titles() As String) As Integer
        ' Each call draws a new value from the passwords id sequence and offsets it by 100000, so
        ' every call gets its own list id.
        Dim list = CInt(WebSession.Scalar("SELECT 100000 + nextval('passwords_passwordid_seq')::int"))
        For Each title In titles
            ' Every row goes straight into the recycle bin; the title is bound to @p0 and the list
            ' to @p1.
            WebSession.Scalar("INSERT INTO passwords (title, passwordlistid, recyclebin) VALUES (@p0, @p1, TRUE)", title, list)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Returns the raw recyclebin column, so callers compare against boxed True or False; when no
    ''' row matches, ExecuteScalar gives Nothing.
    ''' </summary>
    Private Shared Function Recycled(list As Integer, title As String) As Object
        Return WebSession.Scalar("SELECT recyclebin FROM passwords WHERE passwordlistid = @p0 AND title = @p1", list, title)
    End Function

    ' The unique name of the row menu after the text.
    Private Shared Function MenuAfter(body As String, text As String) As String
        ' A lazy match across lines runs from the text to the first postback target ending in
        ' RadMenu1, so it finds that row's menu; the quotes around the name are HTML-encoded as
        ' &#39;.
        Dim m = Regex.Match(body, Regex.Escape(text) & ".*?__doPostBack\(&#39;([^&]*RadMenu1)&#39;", RegexOptions.Singleline)
        Assert.IsTrue(m.Success, "no menu after " & text)
        Return m.Groups(1).Value
    End Function

    <Test> Public Sub RecycleBinListsTheListsDeletedPasswords()
        Dim list = NewList("Alpha mail", "Beta firewall")
        Dim b = WebSession.SignedIn()
        b.Get(Bin & list)
        Assert.AreEqual(200, b.Status)
        StringAssert.Contains("Alpha mail", b.Body)
        StringAssert.Contains("Beta firewall", b.Body)
        StringAssert.DoesNotContain("Web server", b.Body)
    End Sub

    <Test> Public Sub ReturnPasswordsRestoresTheSelectedRow()
        Dim list = NewList("Alpha", "Beta")
        Dim b = WebSession.SignedIn()
        b.Get(Bin & list)
        ' RadGrid1$sel set to 0 selects the first grid row, which the test expects to be Alpha.
        b.PostBack("ReturnPasswordsButton", New Dictionary(Of String, String) From {{"RadGrid1$sel", "0"}})
        Assert.AreEqual(False, Recycled(list, "Alpha"))
        Assert.AreEqual(True, Recycled(list, "Beta"))
        StringAssert.DoesNotContain(">Alpha<", b.Body)
        ' Exactly one audit row is expected for this list, one entry for the one restored row.
        Assert.AreEqual(1L, WebSession.Scalar("SELECT count(*) FROM auditing WHERE passwordlistid = @p0", list))
    End Sub

    <Test> Public Sub ReturnPasswordsWithNothingSelectedAlerts()
        Dim list = NewList("Alpha")
        Dim b = WebSession.SignedIn()
        b.Get(Bin & list)
        ' No selection field is posted, which should only alert and leave the row in the bin.
        b.PostBack("ReturnPasswordsButton")
        StringAssert.Contains("Please select one or more passwords", b.Body)
        Assert.AreEqual(True, Recycled(list, "Alpha"))
    End Sub

    <Test> Public Sub EmptyRecycleBinDeletesOnlyThisBin()
        Dim list = NewList("Alpha", "Beta")
        ' A row outside the bin in the same list checks that emptying touches only recycled rows.
        WebSession.Scalar("INSERT INTO passwords (title, passwordlistid) VALUES ('Kept', @p0)", list)
        Dim b = WebSession.SignedIn()
        b.Get(Bin & list)
        b.PostBack("EmptyRecycleBinButton")
        Assert.AreEqual(0L, WebSession.Scalar("SELECT count(*) FROM passwords WHERE passwordlistid = @p0 AND recyclebin", list))
        Assert.AreEqual(False, Recycled(list, "Kept"))
    End Sub

    <Test> Public Sub NotificationGroupDeleteRemovesIt()
        ' A GUID suffix makes the name unique, so the menu lookup and the absence check cannot hit
        ' another group.
        Dim name = "Group " & Guid.NewGuid().ToString("N")
        Dim id = WebSession.Scalar("INSERT INTO emailnotificationgroups (groupname) VALUES (@p0) RETURNING emailnotificationgroupid", name)
        Dim b = WebSession.SignedIn()
        b.Get("/admin/emailtemplates/notificationgroups.aspx")
        StringAssert.Contains("Help Desk", b.Body)
        ' The event argument 0:2 picks a menu item by position, here expected to be the delete
        ' entry; Help Desk is checked before and after to show the other groups survive.
        b.PostBack(MenuAfter(b.Body, name), New Dictionary(Of String, String) From {{"__EVENTARGUMENT", "0:2"}})
        Assert.AreEqual(0L, WebSession.Scalar("SELECT count(*) FROM emailnotificationgroups WHERE emailnotificationgroupid = @p0", id))
        StringAssert.DoesNotContain(name, b.Body)
        StringAssert.Contains("Help Desk", b.Body)
    End Sub

    <Test> Public Sub TrialKeyWithoutEqualsSignAlertsAndSavesNothing()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/licenses/edit.aspx?LicenseType=Client%20Access%20Licenses")
        ' Only TrialKey is posted over the page's own fields; a key without an equals sign is
        ' expected to be rejected before anything is saved.
        b.PostBack("SaveButton", New Dictionary(Of String, String) From {{"TrialKey", "abc"}})
        StringAssert.Contains("to Extend the Trial of Passwordstate is invalid", b.Body)
        Assert.AreEqual("", WebSession.Scalar("SELECT trialperiod FROM licenses WHERE licensetype = 'Client Access Licenses'"))
    End Sub

    <Test> Public Sub DeletingARecordingWhoseFileIsGoneAlerts()
        Dim host = "gone-" & Guid.NewGuid().ToString("N") & ".example.com"
        ' The row names a recording file the server is not expected to have, so deleting must
        ' fail.
        Dim id = WebSession.Scalar("INSERT INTO sessionrecordings (hostname, userid, recordingfile) VALUES (@p0, 'admin', 'gone.rec') RETURNING sessionrecordingid", host)
        Dim b = WebSession.SignedIn()
        b.Get("/admin/remotesessions/recordedsessions.aspx")
        StringAssert.Contains("web01.example.com", b.Body)
        b.PostBack(MenuAfter(b.Body, host), New Dictionary(Of String, String) From {{"__EVENTARGUMENT", "0:1"}})
        StringAssert.Contains("Could not find the file on the file system", b.Body)
        Assert.AreEqual(1L, WebSession.Scalar("SELECT count(*) FROM sessionrecordings WHERE sessionrecordingid = @p0", id))
    End Sub

    <Test> Public Sub EditScriptWithUnknownIdGoesToRecordNotFound()
        Dim b = WebSession.SignedIn()
        ' No script row is expected to have this id, so the page should redirect instead of
        ' showing an empty form.
        b.Get("/admin/powershellscripts/resets/editscript.aspx?ScriptID=987654")
        Assert.AreEqual(302, b.Status)
        StringAssert.EndsWith("/error/recordnotfound.aspx", b.Location)
    End Sub

    <Test> Public Sub EditScriptSavesNameAndText()
        Dim id = WebSession.Scalar("INSERT INTO scripts (scriptname, script) VALUES ('Old name', 'Write-Output 1') RETURNING scriptid")
        Dim b = WebSession.SignedIn()
        b.Get("/admin/powershellscripts/resets/editscript.aspx?ScriptID=" & id)
        StringAssert.Contains("Write-Output 1", b.Body)
        ' Both fields are overridden in the posted form, and the database is then read back column
        ' by column.
        b.PostBack("SaveButton", New Dictionary(Of String, String) From {{"ScriptName", "New name"}, {"UpdatedScript", "Write-Output 2"}})
        Assert.AreEqual("New name", WebSession.Scalar("SELECT scriptname FROM scripts WHERE scriptid = @p0", id))
        Assert.AreEqual("Write-Output 2", WebSession.Scalar("SELECT script FROM scripts WHERE scriptid = @p0", id))
    End Sub

    <Test> Public Sub UserWithoutTheRoleIsSentAway()
        Dim b As New WebSession
        b.Get("/logins/temppincodead.aspx")
        ' Signs in by hand without the status check SignedIn makes, since only the later redirect
        ' matters here.
        b.PostBack("LogonButton", New Dictionary(Of String, String) From {{"UserID", "user1"}, {"Password", "Passw0rd!"}, {"PinCode", "654321"}})
        b.Get("/admin/emailtemplates/notificationgroups.aspx")
        Assert.AreEqual(302, b.Status)
        StringAssert.EndsWith("/error/nonsecurityadmin.aspx", b.Location)
    End Sub

    <Test> Public Sub MaxUsersShowsTheNoticeOfTheLicenseType()
        Dim b As New WebSession
        ' The LicenseType value selects which notice is rendered, and the other notice must be
        ' absent.
        b.Get("/error/maxusers.aspx?LicenseType=PasswordstateCALS")
        StringAssert.Contains("Client Access Licenses for this site are in use", b.Body)
        StringAssert.DoesNotContain("Password Reset Portal licenses are in use", b.Body)
    End Sub

    <Test> Public Sub GridLayoutChoiceIsSaved()
        Dim b = WebSession.SignedIn()
        b.Get("/admin/remotesessions/recordedsessions.aspx")
        ' The combo box is both the event target and the posted value, and 50 is expected to
        ' become the stored page size.
        b.PostBack("GridActionsComboBox", New Dictionary(Of String, String) From {{"GridActionsComboBox", "50"}})
        StringAssert.Contains("Grid Settings Successfully Saved.", b.Body)
        Assert.AreEqual(50, WebSession.Scalar("SELECT pagesize FROM gridsettings WHERE userid = 'admin' AND gridname = 'recordedsessions'"))
    End Sub

End Class
