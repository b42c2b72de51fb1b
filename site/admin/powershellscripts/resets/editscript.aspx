<%@ Page Language="VB" AutoEventWireup="false" Inherits="admin_powershellscripts_resets_editscript" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <title>Edit Password Reset Script</title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
        <script type="text/javascript">
            function CloseWindow(text) {
                alert(text);
                window.close();
            }

            function CopyScript() {
                document.getElementById('<%= UpdatedScript.ClientID %>').value = document.getElementById('<%= editor.ClientID %>').innerText;
            }
        </script>
    </telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadCodeBlock ID="RadCodeBlock2" runat="server">
            <script type="text/javascript">
                function InsertVariable(combo) {
                    var editor = document.getElementById('<%= editor.ClientID %>');
                    if (combo.selectedIndex > 0) editor.innerText += combo.value;
                    combo.selectedIndex = 0;
                }
            </script>
        </telerik:RadCodeBlock>

        <div id="outerPageContainer" class="outerPageContainer">
            <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" CssClass="mainPanel">
                <div id="innerPageContainer" class="innerPageContainer">
                    <div id="paddingContainer" class="paddingContainer">
                        <div class="title">
                            <asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-powershell-16.png" ImageAlign="Baseline" />&nbsp;Edit Password Reset Script</div>
                        <div class="line" style="width: 250px;"></div>
                        <br />

                        Script Name:&nbsp;<asp:TextBox ID="ScriptName" runat="server" Width="400px" />
                        &nbsp;
                        <telerik:RadComboBox ID="ScriptVariables" runat="server" Width="200px" onchange="InsertVariable(this);">
                            <Items>
                                <telerik:RadComboBoxItem Text="Insert Variable..." Value="" />
                                <telerik:RadComboBoxItem Text="$HostName" />
                                <telerik:RadComboBoxItem Text="$UserName" />
                                <telerik:RadComboBoxItem Text="$NewPassword" />
                            </Items>
                        </telerik:RadComboBox>
                        <br /><br />

                        <pre id="editor" runat="server" contenteditable="true" style="border: 1px solid #ccc; min-height: 300px; padding: 5px;"></pre>
                        <asp:HiddenField ID="UpdatedScript" runat="server" />
                        <br />

                        <asp:LinkButton ID="SaveButton" runat="server" CssClass="stLink2" Text="Save" OnClientClick="CopyScript();" />
                        <asp:LinkButton ID="CancelButton" runat="server" CssClass="stLink2" Text="Cancel" OnClientClick="window.close(); return false;" />
                        &nbsp;<asp:Label ID="PermissionLabel" runat="server" Visible="false" ForeColor="Red" />
                    </div>
                </div>
            </telerik:RadAjaxPanel>
        </div>
    </form>
</body>
</html>
