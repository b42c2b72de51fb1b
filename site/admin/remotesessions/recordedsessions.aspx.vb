' Shows the recorded remote sessions in a Telerik grid and lets the user act on them. Page_Load
' does the first-request setup, and NeedDataSource and the menu actions refill the grid through
' QueryRecordedSessions. The layout combo box changes paging and stores it. Row menu values and
' Play command arguments are split on "¿", and their first part is passed to SessionRecording or
' to client script. Session state supplies the screen-resolution key for saved grid settings, the
' culture used to format StartTime, and the passive-node flag.
Imports System.Web.UI
Imports Telerik.Web.UI
Imports System.Drawing
Imports System.Globalization
Imports System.Web.UI.WebControls
Imports Passwordstate

Partial Class admin_remotesessions_recordedsessions
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadGrid1 As Global.Telerik.Web.UI.RadGrid
    Protected WithEvents ReturnButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents GridActionsComboBox As Global.Telerik.Web.UI.RadComboBox
    Protected WithEvents GridActions As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Everything in this block runs only on the initial request, not on postbacks raised by
        ' the grid, menu or combo box.
        If Not Page.IsPostBack Then
            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = System.Environment.NewLine + Common.ReturnCSSStyling()

            ' Settings are keyed by "recordedsessions" plus the session's screen resolution, the
            ' same key SaveGridSettings uses when the layout is saved.
            GridSetting.LoadGridSettings("recordedsessions", Session("ScreenResolution"), RadGrid1)

            ' Redirecting with True ends the response, so the steps below never run for a user
            ' without the role.
            If SecurityAdmin.QueryIfSecurityAdminRole("PS Remote Sessions") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            SystemSetting.QueryRemoteSessionLauncherGatewaySettings()

            ' Only the layout combo box is disabled here; the grid and its row menus are left as
            ' they are.
            If System.Web.HttpContext.Current.Session("PassiveNode") = True Then
                GridActionsComboBox.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' "0" turns paging off, "Save" stores the current page size, and any other value is parsed as
    ''' a new page size. For example, choosing "25" sets PageSize to 25 and saves 25, while "Save"
    ''' with PageSize 50 saves 50.
    ''' </summary>
    Protected Sub GridActionsComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.Web.UI.RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox.SelectedIndexChanged
        Dim SelectedValue As String = GridActionsComboBox.SelectedValue

        If SelectedValue = "0" Then
            RadGrid1.AllowPaging = False
        ElseIf SelectedValue = "Save" Then
            ' The Integer page size is converted to a string here and parsed back by CInt when
            ' saving.
            SelectedValue = RadGrid1.PageSize
        Else
            RadGrid1.AllowPaging = True
            RadGrid1.PageSize = CInt(SelectedValue)
        End If
        ' For "0" the stored value is 0, which is saved together with AllowPaging set to False.
        GridSetting.SaveGridSettings("recordedsessions", Session("ScreenResolution"), RadGrid1, CInt(SelectedValue))

        ' Returning to the first page keeps the index valid when a larger page size leaves fewer
        ' pages.
        RadGrid1.CurrentPageIndex = 0
        RadGrid1.Rebind()

        ' Set Combobox Text
        GridActionsComboBox.SelectedValue = "Grid Layout Actions..."

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", "displayPopupMessage('Grid Settings Successfully Saved.');", True)
    End Sub

    ''' <summary>
    ''' The action is chosen by the item's text, not its value; the first "¿"-separated part of the
    ''' value identifies the recording. If the value has no "¿", the whole value becomes that part.
    ''' </summary>
    Protected Sub RadMenu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.Web.UI.RadMenuEventArgs)
        Try
            Dim menuValueArray As String() = e.Item.Value.Split("¿")   ' Using unicode character

            Select Case e.Item.Text
                Case "Mark Recording as Complete"
                    SessionRecording.MarkSessionRecordingComplete(menuValueArray(0))
                    ' Requerying and rebinding makes the grid show the recording's changed state.
                    QueryRecordedSessions()
                    RadGrid1.Rebind()

                    ScriptManager.RegisterStartupScript(Me, Me.GetType(), "OpenWindow", "displayPopupMessage('Remote Session Recording Successfully Updated');", True)

                Case "Delete"
                    If SessionRecording.DeleteSessionRecording(menuValueArray(0)) = True Then
                        QueryRecordedSessions()
                        RadGrid1.Rebind()

                        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "OpenWindow", "displayPopupMessage('Remote Session Recording Successfully Deleted');", True)
                    Else
                        QueryRecordedSessions()
                        RadGrid1.Rebind()
                        RadAjaxManager1.Alert("Could not find the file on the file system. Please check the recording folder is accurate on the previous screen under 'Gateway Settings', and also in the gateway.conf file within the Gateway folder.")
                    End If

            End Select
        Catch ex As Exception

            ' A file in use gets its own alert; any other exception goes to the debug table and is
            ' shown to the user with its message.
            If ex.Message.ToString.ToLower.Contains("used by another process") Then
                RadAjaxManager1.Alert("It appears the recorded session cannot be deleted off the file system, as the file is in use - possibly another user is viewing the session. If this problem persists, you may need to restart the Passwordstate-Gateway Windows Service.")
            Else
                AddDebugInfoData("General Error", "Error Code = " & ex.Message.ToString & ", StackTrace = " & ex.StackTrace.ToString, "Error")
                RadAjaxManager1.Alert("The Remote Session Recording could not be updated: " & ex.Message.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Play hands the first "¿"-separated part of the command argument to the client-side
    ''' PlaySessionRecording function.
    ''' </summary>
    Protected Sub RadGrid1_ItemCommand(source As Object, e As GridCommandEventArgs) Handles RadGrid1.ItemCommand
        If e.CommandName = "PlayRecordedSession" Then

            Dim itemIDArray As String() = e.CommandArgument.ToString.Split("¿")  ' Using unicode character
            Dim itemID As String = itemIDArray(0)

            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "OpenWindow", "PlaySessionRecording('" & itemID & "');", True)
        End If
    End Sub

    ''' <summary>
    ''' Telerik raises this event whenever the grid needs data again, including after Rebind.
    ''' </summary>
    Protected Sub RadGrid1_NeedDataSource(source As Object, e As GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        QueryRecordedSessions()
    End Sub

    ''' <summary>
    ''' Sets the data source and the StartTime format from the user's culture, falling back to the
    ''' session's CultureInfo. For en-US the format becomes "{0:M/d/yyyy h:mm:ss tt}".
    ''' </summary>
    Public Sub QueryRecordedSessions()

        RadGrid1.DataSource = SessionRecording.QuerySessionRecordings("")

        Dim dateColumn As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("StartTime"), GridBoundColumn)

        If Session("UserCultureInfo").ToString <> "" Then
            ' Passing False ignores user overrides of the culture on the server, so the culture's
            ' default patterns are used.
            Dim dtfi As DateTimeFormatInfo = New System.Globalization.CultureInfo(Session("UserCultureInfo").ToString, False).DateTimeFormat
            dateColumn.DataFormatString = "{0:" & dtfi.ShortDatePattern & " " & dtfi.LongTimePattern & "}"
        Else
            Dim dtfi As DateTimeFormatInfo = New System.Globalization.CultureInfo(Session("CultureInfo").ToString, False).DateTimeFormat
            dateColumn.DataFormatString = "{0:" & dtfi.ShortDatePattern & " " & dtfi.LongTimePattern & "}"
        End If

    End Sub

    Private Sub ReturnButton_Click(sender As Object, e As EventArgs) Handles ReturnButton.Click
        ' The relative URL leads to default.aspx in the same remotesessions folder.
        Response.Redirect("default.aspx")
    End Sub

    ''' <summary>
    ''' Puts each row's recording ID into the values of its menu items, which RadMenu1_ItemClick
    ''' reads back.
    ''' </summary>
    Protected Sub RadGrid1_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridItemEventArgs) Handles RadGrid1.ItemDataBound
        If TypeOf e.Item Is GridDataItem Then
            Dim RadMenu1 As RadMenu = DirectCast(e.Item.FindControl("RadMenu1"), RadMenu)
            Dim RecordingID As String = e.Item.OwnerTableView.DataKeyValues(e.Item.ItemIndex).Item("SessionRecordingID").ToString()

            RadMenu1.FindItemByText("Mark Recording as Complete").Value = RecordingID
            RadMenu1.FindItemByText("Delete").Value = RecordingID
        End If
    End Sub

End Class

' Public, so that the page class compiled from the markup can inherit it.
Partial Public Class admin_remotesessions_recordedsessions
End Class
