<%@ Page Language="VB" AutoEventWireup="false" Inherits="admin_emailtemplates_notificationgroups" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <title>Email Notification Groups</title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
        <script type="text/javascript">
            function displayPopupMessage(text) {
                alert(text);
            }
        </script>
    </telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600" />

        <div id="outerPageContainer" class="outerPageContainer">
            <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" CssClass="mainPanel">
                <div id="innerPageContainer" class="innerPageContainer">
                    <div id="paddingContainer" class="paddingContainer">
                        <div class="title">
                            <asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-email-16.png" ImageAlign="Baseline" />&nbsp;Email Notification Groups</div>
                        <div class="line" style="width: 250px;"></div>
                        <br />

                        <telerik:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" PageSize="20" AutoGenerateColumns="False">
                            <MasterTableView DataKeyNames="EmailNotificationGroupID">
                                <Columns>
                                    <telerik:GridTemplateColumn UniqueName="GroupName" HeaderText="Notification Group">
                                        <ItemTemplate>
                                            <asp:LinkButton ID="EditLink" runat="server" CommandName="EditGroup" CommandArgument='<%# Eval("EmailNotificationGroupID") %>' Text='<%# Eval("GroupName") %>' />
                                        </ItemTemplate>
                                    </telerik:GridTemplateColumn>
                                    <telerik:GridTemplateColumn UniqueName="Actions" HeaderText="Actions">
                                        <ItemTemplate>
                                            <telerik:RadMenu ID="RadMenu1" runat="server" OnItemClick="RadMenu1_ItemClick">
                                                <Items>
                                                    <telerik:RadMenuItem Text="Actions">
                                                        <Items>
                                                            <telerik:RadMenuItem Text="View Notifications" />
                                                            <telerik:RadMenuItem Text="View Permissions" />
                                                            <telerik:RadMenuItem Text="Delete" />
                                                        </Items>
                                                    </telerik:RadMenuItem>
                                                </Items>
                                            </telerik:RadMenu>
                                        </ItemTemplate>
                                    </telerik:GridTemplateColumn>
                                </Columns>
                                <NestedViewTemplate>
                                    <div style="padding: 5px;">
                                        <asp:Label ID="Label1" runat="server" Text='<%# Eval("Description") %>' />
                                    </div>
                                </NestedViewTemplate>
                            </MasterTableView>
                        </telerik:RadGrid>
                        <br />

                        <asp:LinkButton ID="AddButton" runat="server" CssClass="stLink" Text="Add" />
                        <div id="GridActions" runat="server" style="float: right;">
                            <telerik:RadComboBox ID="GridActionsComboBox" runat="server" AutoPostBack="true" Width="200px">
                                <Items>
                                    <telerik:RadComboBoxItem Text="Grid Layout Actions..." Value="Grid Layout Actions..." />
                                    <telerik:RadComboBoxItem Text="Show 10 Rows per Page" Value="10" />
                                    <telerik:RadComboBoxItem Text="Show 20 Rows per Page" Value="20" />
                                    <telerik:RadComboBoxItem Text="Show 50 Rows per Page" Value="50" />
                                    <telerik:RadComboBoxItem Text="Show All Rows" Value="0" />
                                    <telerik:RadComboBoxItem Text="Save Grid Layout" Value="Save" />
                                </Items>
                            </telerik:RadComboBox>
                        </div>
                    </div>
                </div>
            </telerik:RadAjaxPanel>
        </div>
    </form>
</body>
</html>
