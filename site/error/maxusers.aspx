<%@ Page Language="VB" AutoEventWireup="false" Inherits="error_maxusers" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <title>Maximum Users Reached</title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
</head>
<body class="PageBackground">
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
        <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server"></telerik:RadCodeBlock>

        <div id="outerPageContainer" class="outerPageContainer">
            <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" CssClass="mainPanel">
                <div id="innerPageContainer" class="innerPageContainer">
                    <div id="paddingContainer" class="paddingContainer">
                        <div class="title">
                            <asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-error-16.png" ImageAlign="Baseline" />&nbsp;Maximum Number of Users Reached</div>
                        <div class="line" style="width: 280px;"></div>
                        <br />
                        <div id="PasswordstateCALS" runat="server" visible="false">
                            All of the Client Access Licenses for this site are in use, so no further users can sign in. Please ask your administrator to add licenses on the License Information screen.
                        </div>
                        <div id="ResetPortalCALS" runat="server" visible="false">
                            All of the Password Reset Portal licenses are in use, so no further users can reset their passwords. Please ask your administrator to add Password Reset Portal licenses.
                        </div>
                        <div id="SiteLocationCALS" runat="server" visible="false">
                            All of the Remote Site Location licenses are in use, so no further sites can connect. Please ask your administrator to add Remote Site Location licenses.
                        </div>
                    </div>
                </div>
            </telerik:RadAjaxPanel>
        </div>
    </form>
</body>
</html>
