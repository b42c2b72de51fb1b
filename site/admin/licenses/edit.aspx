<%@ Page Language="VB" AutoEventWireup="false" Inherits="admin_licenses_edit" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <title>Edit License Information</title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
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
                            <asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-license-16.png" ImageAlign="Baseline" />&nbsp;Edit License Information</div>
                        <div class="line" style="width: 250px;"></div>
                        <br />
                        <asp:ValidationSummary ID="ValidationSummary1" runat="server" ShowMessageBox="true" ShowSummary="false" />

                        <table style="border: 0px; padding: 0px;">
                            <tr>
                                <td style="width: 160px;"><asp:Label ID="Label2" runat="server" Text="License Type:" /></td>
                                <td><asp:Label ID="LicenseType" runat="server" /></td>
                            </tr>
                            <tr>
                                <td><asp:Label ID="Label5" runat="server" Text="Registration Name:" /></td>
                                <td><asp:TextBox ID="RegistrationName" runat="server" Width="400px" />
                                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="RegistrationName" ErrorMessage="Please specify a Registration Name." Display="None" /></td>
                            </tr>
                            <tr>
                                <td><asp:Label ID="Label1" runat="server" Text="Number of Licenses:" /></td>
                                <td><asp:TextBox ID="NoLicenses" runat="server" Width="150px" />
                                    <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="NoLicenses" ErrorMessage="Please specify the Number of Licenses." Display="None" /></td>
                            </tr>
                            <tr>
                                <td><asp:Label ID="Label4" runat="server" Text="Support Expires:" /></td>
                                <td><asp:TextBox ID="SupportExpires" runat="server" Width="150px" />
                                    <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="SupportExpires" ErrorMessage="Please specify when Support Expires." Display="None" />
                                    <div id="HATrialAlert" runat="server" visible="false" class="alertBox">A High Availability trial license stops working on the date it expires.</div></td>
                            </tr>
                            <tr>
                                <td style="vertical-align: top;"><asp:Label ID="Label3" runat="server" Text="Registration Key:" /></td>
                                <td><asp:TextBox ID="RegistrationKey" runat="server" TextMode="MultiLine" Rows="4" Width="400px" /></td>
                            </tr>
                        </table>

                        <div id="TrialLicenseKey" runat="server" visible="false">
                            <br />
                            <asp:Label ID="Label6" runat="server" Text="Extend Trial License Key:" Width="160px" />
                            <asp:TextBox ID="TrialKey" runat="server" Width="400px" />
                        </div>
                        <br />

                        <asp:LinkButton ID="SaveButton" runat="server" CssClass="stLink2" Text="Save" />
                        <asp:LinkButton ID="CancelButton" runat="server" CssClass="stLink2" Text="Cancel" CausesValidation="false" />
                    </div>
                </div>
            </telerik:RadAjaxPanel>
        </div>
    </form>
</body>
</html>
