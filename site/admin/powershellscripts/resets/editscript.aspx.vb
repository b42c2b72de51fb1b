' Lets a security administrator edit the name and text of the password-reset script picked by the
' ScriptID query string. On first load, Page_Load checks the session and role, then PopulateFields
' fills the form and disables SaveButton for inbuilt scripts, the ScriptModifications restriction
' or a passive node. SaveButton_Click repeats those checks through QuerySaveAllowed before saving,
' so the rules hold even when the click event is raised.
Imports System.Web
Imports System.Web.UI
Imports Passwordstate

Partial Class admin_powershellscripts_resets_editscript
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            If Not SecurityAdmin.QueryIfSecurityAdminRole("PS PowerShell Scripts") Then
                ' Passing True ends the response here, so PopulateFields never runs for users
                ' without the role.
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            PopulateFields()

            If Session("PassiveNode") = True Then
                SaveButton.Enabled = False
                SaveButton.OnClientClick = Nothing
                SaveButton.CssClass = "stLink2_Disabled"
            End If
        End If
    End Sub

    Sub PopulateFields()
        Dim dt As DataTable = Script.QueryScripts(Request.QueryString("ScriptID"), False, False, False)

        If dt.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod().Name
            ' Passing False lets the method carry on, so dt.Dispose below still runs.
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else

            For Each row As DataRow In dt.Rows

                ScriptName.Text = row("ScriptName").ToString
                ' InnerText HTML-encodes the script, so markup inside it shows as text rather than
                ' being parsed.
                editor.InnerText = row("Script").ToString

                If row("Inbuilt").ToString = "True" Then
                    PermissionLabel.Text = "You cannot make changes to Inbuilt scripts"
                    PermissionLabel.Visible = True

                    SaveButton.Enabled = False
                    SaveButton.OnClientClick = Nothing
                    SaveButton.CssClass = "stLink2_Disabled"
                End If


                ' The Inbuilt = "False" test keeps this message from replacing the inbuilt one; an
                ' Inbuilt value other than "True" or "False" passes both checks.
                If RestrictedFeatures.QueryRestrictedFeature("ScriptModifications") And row("Inbuilt").ToString = "False" Then
                    SaveButton.Enabled = False
                    SaveButton.OnClientClick = Nothing
                    SaveButton.ToolTip = "A Restricted Feature setting is preventing access to this menu, which can be found on the Administration -> Feature Access screen."
                    SaveButton.CssClass = "stLink2_Disabled"

                    PermissionLabel.Text = "A Restricted Feature setting has disabled this button"
                    PermissionLabel.Visible = True
                End If

            Next
        End If
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' True needs at least one row with none failing; an empty result stays False, so a missing
    ''' record cannot be saved.
    ''' </summary>
    Private Function QuerySaveAllowed() As Boolean
        If Session("PassiveNode") = True Then
            Return False
        End If

        Dim allowed As Boolean = False
        Dim dt As DataTable = Script.QueryScripts(Request.QueryString("ScriptID"), False, False, False)

        For Each row As DataRow In dt.Rows
            allowed = True
            If row("Inbuilt").ToString = "True" Then
                allowed = False
                Exit For
            End If
            If RestrictedFeatures.QueryRestrictedFeature("ScriptModifications") And row("Inbuilt").ToString = "False" Then
                allowed = False
                Exit For
            End If
        Next
        dt.Dispose()

        Return allowed
    End Function

    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        If Not QuerySaveAllowed() Then
            Exit Sub
        End If

        ' The text saved comes from the UpdatedScript hidden field, not from editor; CInt throws
        ' if ScriptID is not numeric.
        Script.UpdatePasswordResetScript(CInt(Request.QueryString("ScriptID")), ScriptName.Text, "", UpdatedScript.Value, True)

        ' Runs in the browser once the postback returns, passing the confirmation text to
        ' CloseWindow.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "OpenWindow", "CloseWindow('Reset Script Successfully Saved');", True)
    End Sub
End Class
