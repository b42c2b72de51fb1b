' Lists email notification groups in a grid for security administrators and routes each action to
' its own page or handler. Page_Load runs its checks and setup only on the first request; after
' that, Telerik grid events drive the page. NeedDataSource supplies the rows on every rebind, and
' ItemDataBound puts each row's group ID into that row's context menu. RadMenu1_ItemClick then
' reads that ID back to open or delete a group. Session("PassiveNode") disables the add, layout
' and delete controls in two places.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports Telerik.Web.UI.GridExportRenderingEventArgs
Imports System.Web.Mail
Imports Passwordstate


Partial Class admin_emailtemplates_notificationgroups
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only on the first load; later postbacks keep the grid settings and control states from
        ' view state.
        If Page.IsPostBack = False Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()
            GridSetting.LoadGridSettings("EmailNotificationGroups", Session("ScreenResolution"), RadGrid1)

            ' do some security checking first
            If SecurityAdmin.QueryIfSecurityAdminRole("PS Email Notification Groups") = False Then
                ' Passing True ends the response, so the passive-node setup below never runs for
                ' users without the role.
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            If Session("PassiveNode") = True Then
                AddButton.Enabled = False
                ' Clearing the client script stops the link from running its script while it is
                ' disabled.
                AddButton.OnClientClick = Nothing
                AddButton.CssClass = "stLink_Disabled"

                GridActionsComboBox.Enabled = False
            End If

        End If

    End Sub


    Protected Sub RadGrid1_ItemCommand(ByVal source As Object, ByVal e As GridCommandEventArgs) Handles RadGrid1.ItemCommand

        If e.CommandName = "EditGroup" Then
            Response.Redirect("editnotificationgroup.aspx?EmailNotificationGroupID=" & e.CommandArgument)
        End If

    End Sub


    Protected Sub GridActionsComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.Web.UI.RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox.SelectedIndexChanged

        Dim PageSizeSelected As String = GridActionsComboBox.SelectedValue
        ' In this one-line If, the colon statements belong only to the last Else. "0" turns paging
        ' off, "Save" keeps the current page size (20 gives "20"), and any other value such as
        ' "50" turns paging on with size 50.
        If PageSizeSelected = "0" Then RadGrid1.AllowPaging = False Else If PageSizeSelected = "Save" Then PageSizeSelected = RadGrid1.PageSize Else RadGrid1.AllowPaging = True : RadGrid1.PageSize = PageSizeSelected
        GridSetting.SaveGridSettings("EmailNotificationGroups", Session("ScreenResolution"), RadGrid1, PageSizeSelected)

        ' Going back to the first page keeps the index in range after the page size changes.
        RadGrid1.CurrentPageIndex = 0
        RadGrid1.Rebind()

        ' Puts the prompt text back so the same action can be picked again.
        GridActionsComboBox.SelectedValue = "Grid Layout Actions..."
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", "displayPopupMessage('Grid Settings Successfully Saved.');", True)

    End Sub


    Protected Sub RadMenu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.Web.UI.RadMenuEventArgs)

        ' ItemDataBound stores only the group ID, so element 0 holds the whole value.
        Dim ValuePairs() = e.Item.Value.Split("¿")

        Select Case e.Item.Text

            Case "View Notifications"
                Response.Redirect("viewnotifications.aspx?EmailNotificationGroupID=" & ValuePairs(0))

            Case "View Permissions"
                Response.Redirect("notificationgrouppermissions.aspx?EmailNotificationGroupID=" & ValuePairs(0))

            Case "Delete"
                EmailTemplate.DeleteEmailNotificationGroup(ValuePairs(0))
                ' Rebind raises NeedDataSource, which reloads the list without the deleted group.
                RadGrid1.Rebind()

        End Select

    End Sub


    Protected Sub RadGrid1_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridItemEventArgs) Handles RadGrid1.ItemDataBound

        If TypeOf e.Item Is GridDataItem Then

            Dim RadMenu1 As RadMenu = DirectCast(e.Item.FindControl("RadMenu1"), RadMenu)

            ' Reads the group ID from the grid's data keys at this row's index.
            Dim EmailNotificationGroupID As String = e.Item.OwnerTableView.DataKeyValues(e.Item.ItemIndex).Item("EmailNotificationGroupID").ToString()

            RadMenu1.FindItemByText("View Notifications").Value = EmailNotificationGroupID
            RadMenu1.FindItemByText("View Permissions").Value = EmailNotificationGroupID
            RadMenu1.FindItemByText("Delete").Value = EmailNotificationGroupID

            If Session("PassiveNode") = True Then
                ' On a passive node the row can still be viewed but not deleted, as in Page_Load.
                RadMenu1.FindItemByText("Delete").Enabled = False
            End If

        End If

    End Sub


    Protected Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        ' Called by the grid whenever it needs data, including every Rebind.
        RadGrid1.DataSource = EmailTemplate.QueryEmailNotificationGroups("")
    End Sub


    Protected Sub AddButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Response.Redirect("addnotificationgroup.aspx")
    End Sub


    Protected Sub RadGrid1_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles RadGrid1.PreRender

        For Each item As GridItem In RadGrid1.MasterTableView.GetItems(GridItemType.NestedView)

            Dim nestedViewItem As GridNestedViewItem = DirectCast(item, GridNestedViewItem)
            Dim Label1 As Label = DirectCast(nestedViewItem.FindControl("Label1"), Label)

            ' An empty label means the nested view has nothing to show, so the row's expand
            ' control is removed.
            If Label1.Text = "" Then
                ' hide ExpandColumn
                nestedViewItem.ParentItem("ExpandColumn").Controls.Clear()
            End If

        Next

    End Sub

End Class
