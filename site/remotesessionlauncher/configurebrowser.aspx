<%@  Page  Language="VB" AutoEventWireup="false" Inherits="remotesessionlauncher_configurebrowser" EnableSessionState="False" EnableViewState="True" ViewStateEncryptionMode="Always" ValidateRequest="True" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <link href="~/App_Themes/Menu.Metro.css" rel="stylesheet" type="text/css" />
    <script type="text/javascript" src="/App_JScript/jquery-1.12.4.min.js"></script>
    <script type="text/javascript" src="/App_JScript/cs_library-8537.min.js"></script>
    <title></title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
        <script type="text/javascript">

            function ConfigureBrowser() {

                var BrowserHeight = screen.height;
                var BrowserWidth = screen.width;
                var URL = 'psrsl://closethiswindow';

                var target = window.open(URL, target, 'toolbar=no,status=no,location=no,menubar=no,scrollbars=no,resizable=no,width=' + BrowserWidth + ', height=' + BrowserHeight)
            }

            function InstallRemoteSessionLauncher() {
                document.location.href = '/downloads/passwordstatelauncher.msi';
            }
        </script>
    </telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600">
            <AjaxSettings>
                <telerik:AjaxSetting AjaxControlID="QueryButton">
                    <UpdatedControls>
                        <telerik:AjaxUpdatedControl ControlID="RadMultiPage1" LoadingPanelID="RadAjaxLoadingPanel1" />
                    </UpdatedControls>
                </telerik:AjaxSetting>
                <telerik:AjaxSetting AjaxControlID="RemoteConnectionType">
                    <UpdatedControls>
                        <telerik:AjaxUpdatedControl ControlID="TeamviewerAlert" />
                    </UpdatedControls>
                </telerik:AjaxSetting>
                <telerik:AjaxSetting AjaxControlID="InstallLauncherButton">
                    <UpdatedControls>
                        <telerik:AjaxUpdatedControl ControlID="InstallLauncherButton" UpdatePanelRenderMode="Inline" />
                    </UpdatedControls>
                </telerik:AjaxSetting>
            </AjaxSettings>
        </telerik:RadAjaxManager>

        <div id="outerPageContainer" class="outerPageContainer">
            <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" Height="100%" CssClass="mainPanel">
                <div id="innerPageContainer" class="innerPageContainer" style="overflow: visible;">
                    <div id="paddingContainer" class="paddingContainer">
                        <div class="title">
                            <asp:Image ID="Image1" runat="server" ImageUrl="~/images/black-internet-16.png" ImageAlign="Baseline" />&nbsp;Install and Configure Remote Session Launcher</div>
                        <div class="line" style="width: 410px;"></div>
                        <br />
                        <strong>Installing and configuring the Remote Session Launcher is a two-step process:</strong><br />
                        <ol style="padding-bottom: 10px;">
                            <li>Click the 'Install Remote Session Launcher' button, and install the utility (<strong>PowerShell 3.0</strong> or above, and <strong>.NET Framework 4.5</strong> or above, is required on your PC)</li>
                            <li>Click the 'Configure Browser' button below</li>
                        </ol>

                        <b>When you click the 'Configure Browser' button, you will be presented with one of the screens below, depending on your browser. Simply do the following:</b><br />
                        <ul style="padding-bottom: 10px;">
                            <li>Check or uncheck the launch option as you see in the screens below, so you don't get this popup everytime</li>
                            <li>Click on the 'Open' or 'Allow' button</li>
                            <li>Close the blank window</li>
                        </ul>
    
                        <table style="border: 0px; padding: 0px;">
                            <tr>
                                <td style="vertical-align: top;">
                                    <div class="title"><img src="/images/rsl_chrome.png" style="vertical-align: top" /><b>  Chrome</b></div>
                                    <img src="/images/rsl_configure_chrome.png" />
                                </td>
                                <td style="vertical-align: top;">
                                    <div class="title"><img src="/images/rsl_ff.png" style="vertical-align: top" /><b>  Firefox</b></div>
                                    <img src="/images/rsl_configure_ff.png" style="width: 275px; height: 300px;" />
                                </td>
                                <td style="vertical-align: top;">
                                    <div class="title"><img src="/images/rsl_ie.png" style="vertical-align: top" /><b>  Internet Explorer</b></div>
                                    <img src="/images/rsl_configure_ie.png" />
                                </td>
                            </tr>
                        </table>

                        <div class="line" style="width: 1250px;"></div>

                        <table style="border: 0px; width: 744px; padding-top: 8px;">
                            <tr>
                                <td>
                                    <asp:LinkButton ID="InstallLauncherButton" runat="server" CssClass="stLink" CausesValidation="false" OnClientClick="InstallRemoteSessionLauncher()">Install Remote Session Launcher</asp:LinkButton>&nbsp;|&nbsp;
                                    <asp:LinkButton ID="ConfigureBrowserButton" runat="server" CssClass="stLink" Text="Configure Browser" OnClientClick="ConfigureBrowser();"></asp:LinkButton>&nbsp;|&nbsp;
                                    <asp:LinkButton ID="ReturnButton" runat="server" CssClass="stLink" Text="Return to Hosts Home" CausesValidation="false" />
                                </td>
                            </tr>
                        </table>
                    </div>
                </div>

            </telerik:RadAjaxPanel>
        </div>

    </form>
</body>
</html>
