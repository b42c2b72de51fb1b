<%@ Page Language="VB" AutoEventWireup="false" Inherits="logins_temppincodead" ViewStateEncryptionMode="Always" ValidateRequest="false" %>


<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server" id="Head1">
  <link rel="shortcut icon" type="image/x-icon" href="~/images/favicon.ico" />
  <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-1.12.4.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8537.min.js"></script>
    <title></title>
  <asp:Literal ID="litHead" runat="server" />
<style type="text/css">
    html, body, form
    {
        height: 100%;
        margin: 0;
        padding: 0;
        overflow: hidden;
    }
    
    #centered
    {
        width: 530px;
        position: absolute;
        top: 50%;
        left: 50%;
        background-color: #cdcdcd;
        padding: 1px;
        margin: -200px auto auto -250px; /* text-align: center; */
    }

    .titleHeader {
        text-align: right; 
        vertical-align: top; 
        width: 500px; /* needs to be 30px less than the #centered width above so it displays right aligned, cross browser*/
    }

    .RadSearchDisabled {
        background-color: rgb(235, 235, 228) !important;
    }
</style>
<telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript">
    function pageLoad(sender, args) {      
        //Change the CSS if needed to make the RadSearchbox look disabled
        var AutoPopManualUserID = '<%=Session("AutoPopManualUserID")%>';
        var AuthDisableADUserID = '<%=Session("AuthDisableADUserID")%>';

        //We need to handle the 3 stages, when using AD Authentication, when using Auto Discovery in Passwordstate, and when using Manual Auth in Passwordstate
        if (AutoPopManualUserID == null || AutoPopManualUserID == "" || AuthDisableADUserID == null || AuthDisableADUserID == "") {
            //We are using AD Authentication, so we need to disable the "Domain" RadSearchBox control and Hide the <div id="ShowDomains>"
            $find("UserID")._sb._resultsContainer.style.display = 'none';
        }
        else {
            //We are using Auth Discovery or Manual Auth in Passwordstate
            $find("UserID")._sb._resultsContainer.style.display = 'none';
        }

        $('#UserID2').autocomplete().off(); //Not Sure if this actually works
        $("#Password").autocomplete().off(); //Not Sure if this actually works
        $("#PinCode").autocomplete().off(); //Not Sure if this actually works

        //Need this so the cursor goes straight into the UserID textbox
        if (AutoPopManualUserID == null || AutoPopManualUserID == "" || AuthDisableADUserID == null || AuthDisableADUserID == "") { 
            $find("UserID").focus();
        }
        else {
            $find("UserID2").focus();
        }
    }
</script>
</telerik:RadCodeBlock>
</head>
<body class="LoginBaseColor">
<form id="form1" runat="server">
<telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <asp:Timer ID="Timer1" runat="server" Interval="60000" Enabled="False" />
    <asp:Timer ID="Timer2" runat="server" Interval="5000" Enabled="False" />
    <asp:Timer ID="Timer3" runat="server" Interval="2000" Enabled="False" />
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600">
        <AjaxSettings>
            <telerik:AjaxSetting AjaxControlID="Timer1">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel"></telerik:AjaxUpdatedControl>
                </UpdatedControls>
            </telerik:AjaxSetting>
            <telerik:AjaxSetting AjaxControlID="Timer2">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel"></telerik:AjaxUpdatedControl>
                </UpdatedControls>
            </telerik:AjaxSetting>
            <telerik:AjaxSetting AjaxControlID="Timer3">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel"></telerik:AjaxUpdatedControl>
                </UpdatedControls>
            </telerik:AjaxSetting>
            <telerik:AjaxSetting AjaxControlID="LogonButton">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel"></telerik:AjaxUpdatedControl>
                </UpdatedControls>
            </telerik:AjaxSetting>
        </AjaxSettings>
    </telerik:RadAjaxManager>
<div id="centered">
        <table cellspacing="0" cellpadding="0" style="width: 100%; background-color: white; border-style: none;">
            <tr>
                <td style="vertical-align: top;">
                    <table cellspacing="0" cellpadding="0" style="width: 100%;">
                        <tr>
                            <td class="LoginDialogTitleBaseColor" style="vertical-align: top; height: 30px; color: white; font-size: 14px; padding-top: 4px; padding-left: 8px;">
                                <asp:Label ID="DialogTitleLabel" runat="server"></asp:Label>
                            </td>
                        </tr>
                     </table>
                    <div style="float: left; padding: 10px 15px 10px 15px;">
                         <table cellspacing="0" cellpadding="0" style="width: 100%;">
                            <tr>
                                <td class="titleHeader">
                                    <div style="float: right;" class="title2">
                                    <img id="Logo" runat="server" src="/images/logos/dialog_logo.png" alt="" border="0" /><br />
                                    Temporary Pin Code Authentication</div>
                                </td>
                            </tr>
                             <tr>
                            <td valign="top" style="height: 15px;">
                                <div class="titleUnderline" style="width: 100%; margin-top: 20px;">&nbsp;Login</div>
                                <div style="text-align: left; padding-top: 5px; padding-left: 10px;">
                                    <asp:Label ID="LoginLabel" runat="server" Visible="true" Text="" Height="15"></asp:Label>
                                    <br />
                                    <br />
                                    <div id="ShowEmailAddress" runat="server" visible="false">
                                        <table cellpadding="0" cellspacing="0" style="padding-left: 10px;">
                                            <tr>
                                            <td style="vertical-align: top; width: 135px ;height: 27px;"><strong>Email Address</strong>&nbsp;:&nbsp;</td>
                                            <td style="vertical-align: top;"><asp:TextBox ID="EmailAddress" runat="server" Width="248px"></asp:TextBox>&nbsp;
                                            </td>
                                            <td>&nbsp;</td>
                                        </tr>
                                        </table>
                                    </div>
                                    <table cellpadding="0" cellspacing="0" style="padding-left: 10px;">
                                    
                                    <tr>
                                        <td style="vertical-align: top; width: 85px; height: 27px;"><strong>Username</strong>&nbsp;:&nbsp;</td>
                                        <td style="vertical-align: top;">
                                            <div id="ShowDomains" runat="server">
                                                <telerik:RadSearchBox ID="UserID" runat="server" Skin="Metro" Width="314px" DropDownSettings-Height="314px" ShowSearchButton="false" SearchContext-ShowDefaultItem="false" ShowLoadingIcon="false" EnableAutoComplete="False" onkeydown="if (event.keyCode == 13) { clickLogonButton(); return false; }"></telerik:RadSearchBox>
                                            </div>
                                            <div id="HideDomains" runat="server">
                                                <asp:TextBox ID="UserID2" runat="server" Width="310px" TextMode="SingleLine" onkeydown="if (event.keyCode == 13) { clickLogonButton(); return false; }"></asp:TextBox>
                                            </div>
                                        </td>
                                        <td>&nbsp;</td>
                                    </tr>

                                    <tr>
                                        <td style="vertical-align: top; width: 85px ;height: 27px;"><strong>Password</strong>&nbsp;:&nbsp;</td>
                                        <td style="vertical-align: top;"><asp:TextBox ID="Password" runat="server" Width="310px" TextMode="Password" AutoCompleteType="Disabled" autocomplete="off" onkeydown="if (event.keyCode == 13) { clickLogonButton(); return false; }"></asp:TextBox></td>
                                        <td>&nbsp;</td>
                                    </tr>
                                    <tr>
                                        <td style="width: 85px; height: 27px;"><strong>Pin Code</strong></td>
                                        <td><asp:TextBox ID="PinCode" runat="server" Width="310px" TextMode="Password" AutoCompleteType="Disabled" autocomplete="off" onkeydown="if (event.keyCode == 13) { clickLogonButton(); return false; }"></asp:TextBox>&nbsp; 
                                        <asp:LinkButton ID="LogonButton" runat="server" CssClass="stLink2" Text="Logon" /></td>
                                    </tr>
                                    </table>
                                </div>
                            </td>
                        </tr>
                        <tr>
                            <td valign="top" style="text-align: center; padding-top: 15px;">
                                <asp:Label ID="StatusLabel" runat="server" Visible="true" Text="" Height="15">Status: Awaiting Login</asp:Label>
                                <br />
                            </td>
                        </tr>
                        </table>
                    </div>
                </td>
            </tr>
        </table>
    </div>
</form>            
</body>
</html>
