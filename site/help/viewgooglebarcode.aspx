<%@ Page Language="VB" AutoEventWireup="false" Inherits="help_viewgooglebarcode" ViewStateEncryptionMode="Always" %>

<%@ Import Namespace="System.Globalization" %>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server" id="Head1">
  <link rel="shortcut icon" type="image/x-icon" href="~/images/favicon.ico" />
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" /> 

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
        width: 470px;
        position: fixed;
        top: 50%;
        left: 50%;
        transform: translate(-50%, -50%);
    }

    .titleHeader {
        text-align: right; 
        vertical-align: top; 
        width: 440px; /* needs to be 30px less than the #centered width above so it displays right aligned, cross browser*/
    }
</style>
</head>
<body class="BaseColor">
<form id="form1" runat="server">
<telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600">
        <AjaxSettings>
            <telerik:AjaxSetting AjaxControlID="LogonButton">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel" />
                </UpdatedControls>
            </telerik:AjaxSetting>
            <telerik:AjaxSetting AjaxControlID="LogonButton2">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="StatusLabel" />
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
                            <td class="BaseColor" style="vertical-align: top; height: 30px; color: white; font-size: 14px; padding-top: 4px; padding-left: 8px;">
                                <asp:Label ID="DialogTitleLabel" runat="server"></asp:Label>
                            </td>
                        </tr>
                     </table>
                    <div style="float: left; padding: 10px 15px 10px 15px;">
                         <table cellspacing="0" cellpadding="0" style="width: 100%;">
                            <tr>
                                <td class="titleHeader">
                                    <div style="float: right;" class="title2">
                                    <img runat="server" id="Logo" src="/images/logos/dialog_logo.png" alt="" border="0" /><br />
                                    Google Authenticator</div>
                                </td>
                            </tr>
                            <tr>
                                <td style="vertical-align: top;">
                                    <div class="titleUnderline" style="width: 100%; margin-top: 10px;">&nbsp;Login</div>
                                    <div style="text-align: left; padding-top: 5px; padding-left: 0px;">
                                        Below is your Google Authenticator barcode which you must scan into your mobile/cell device. Alternatively, you can manually type in the Secret Key.
                                        <br />
                                        <br />
                                        <br />
                                        <table cellpadding="0" cellspacing="0">
                                        <tr>
                                            <td style="width: 75px; height: 30px;"><strong>Secret Key</strong></td>
                                            <td><asp:Label ID="SecretKey" runat="server" style="padding-left: 18px;"></asp:Label></td>
                                        </tr>
                                             
                                         <tr>
                                            <td style="width: 75px; height: 30px; vertical-align: top;"><strong>Barcode</strong></td>
                                            <td><telerik:RadBarcode ID="RadBarcode1" runat="server" Type="QRCode" Width="220" Height="220" Style="margin-top: -10px;">
<QRCodeSettings />
</telerik:RadBarcode><br /><br /><br /></td>
                                        </tr>                                       
                                        <tr>
                                            <td style="width: 75px; height: 30px;"></td>
                                            <td style="text-align: right;"><asp:LinkButton ID="LoginButton" runat="server" CssClass="stLink2" Text="Login to Passwordstate"></asp:LinkButton></td>
                                        </tr>
                                        </table>
                                    </div>
                                </td>
                            </tr>
                        </table>
                    </div>
                </td>
            </tr>
        </table>
    </div>
    <asp:TextBox ID="HiddenGoogleSecretKey" runat="server" style="display: none;"></asp:TextBox>
</form>            
</body>
</html>
