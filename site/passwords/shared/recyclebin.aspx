<%@ Page Language="VB" AutoEventWireup="false" Inherits="passwords_shared_recyclebin" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <title>Recycle Bin</title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server"></telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600" />
        <telerik:RadCodeBlock ID="RadCodeBlock2" runat="server"></telerik:RadCodeBlock>

        <div id="outerPageContainer" class="outerPageContainer">
            <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" CssClass="mainPanel">
                <div id="innerPageContainer" class="innerPageContainer">
                    <div id="paddingContainer" class="paddingContainer">
                        <div class="title">
                            <asp:Image ID="ViewGuideImage" runat="server" ImageUrl="~/images/black-recyclebin-16.png" ImageAlign="Baseline" />&nbsp;Recycle Bin</div>
                        <div class="line" style="width: 200px;"></div>
                        <br />

                        <telerik:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" PageSize="20" AutoGenerateColumns="False" AllowMultiRowSelection="True">
                            <MasterTableView DataKeyNames="PasswordID">
                                <Columns>
                                    <telerik:GridClientSelectColumn UniqueName="Select" />
                                    <telerik:GridBoundColumn DataField="Title" HeaderText="Title" UniqueName="Title" />
                                    <telerik:GridBoundColumn DataField="UserName" HeaderText="User Name" UniqueName="UserName" />
                                    <telerik:GridBoundColumn DataField="Description" HeaderText="Description" UniqueName="Description" />
                                    <telerik:GridBoundColumn DataField="AccountType" HeaderText="Account Type" UniqueName="AccountType" />
                                    <telerik:GridBoundColumn DataField="URL" HeaderText="URL" UniqueName="URL" />
                                    <telerik:GridBoundColumn DataField="ExpiryDate" HeaderText="Expiry Date" UniqueName="ExpiryDate" DataFormatString="{0:d}" />
                                </Columns>
                            </MasterTableView>
                        </telerik:RadGrid>
                        <br />

                        <div id="ActionsToolbar" runat="server">
                            <span id="ModifyActions" runat="server">
                                <asp:LinkButton ID="ReturnPasswordsButton" runat="server" CssClass="stLink" Text="Return Passwords" />
                                <asp:LinkButton ID="EmptyRecycleBinButton" runat="server" CssClass="stLink" Text="Empty Recycle Bin" OnClientClick="return confirm('Are you sure you want to permanently delete every password in this Recycle Bin?');" />
                            </span>
                            <span id="GridActions" runat="server" style="float: right;">
                                <telerik:RadComboBox ID="GridActionsComboBox" runat="server" Width="200px">
                                    <Items>
                                        <telerik:RadComboBoxItem Text="Grid Layout Actions..." />
                                    </Items>
                                </telerik:RadComboBox>
                            </span>
                        </div>
                    </div>
                </div>
            </telerik:RadAjaxPanel>
        </div>

        <div style="display: none;">
            <asp:CheckBox ID="UserName_Visible" runat="server" />
            <asp:CheckBox ID="Description_Visible" runat="server" />
            <asp:CheckBox ID="GenericField1_Visible" runat="server" />
            <asp:CheckBox ID="GenericField2_Visible" runat="server" />
            <asp:CheckBox ID="GenericField3_Visible" runat="server" />
            <asp:CheckBox ID="GenericField4_Visible" runat="server" />
            <asp:CheckBox ID="GenericField5_Visible" runat="server" />
            <asp:CheckBox ID="GenericField6_Visible" runat="server" />
            <asp:CheckBox ID="GenericField7_Visible" runat="server" />
            <asp:CheckBox ID="GenericField8_Visible" runat="server" />
            <asp:CheckBox ID="GenericField9_Visible" runat="server" />
            <asp:CheckBox ID="GenericField10_Visible" runat="server" />
            <asp:CheckBox ID="AccountType_Visible" runat="server" />
            <asp:CheckBox ID="URL_Visible" runat="server" />
            <asp:CheckBox ID="Password_Visible" runat="server" />
            <asp:CheckBox ID="PasswordStrength_Visible" runat="server" />
            <asp:CheckBox ID="ExpiryDate_Visible" runat="server" />
            <asp:CheckBox ID="Notes_Visible" runat="server" />
            <asp:TextBox ID="GenericField1_Label" runat="server" /><asp:TextBox ID="GenericField1FieldType" runat="server" />
            <asp:TextBox ID="GenericField2_Label" runat="server" /><asp:TextBox ID="GenericField2FieldType" runat="server" />
            <asp:TextBox ID="GenericField3_Label" runat="server" /><asp:TextBox ID="GenericField3FieldType" runat="server" />
            <asp:TextBox ID="GenericField4_Label" runat="server" /><asp:TextBox ID="GenericField4FieldType" runat="server" />
            <asp:TextBox ID="GenericField5_Label" runat="server" /><asp:TextBox ID="GenericField5FieldType" runat="server" />
            <asp:TextBox ID="GenericField6_Label" runat="server" /><asp:TextBox ID="GenericField6FieldType" runat="server" />
            <asp:TextBox ID="GenericField7_Label" runat="server" /><asp:TextBox ID="GenericField7FieldType" runat="server" />
            <asp:TextBox ID="GenericField8_Label" runat="server" /><asp:TextBox ID="GenericField8FieldType" runat="server" />
            <asp:TextBox ID="GenericField9_Label" runat="server" /><asp:TextBox ID="GenericField9FieldType" runat="server" />
            <asp:TextBox ID="GenericField10_Label" runat="server" /><asp:TextBox ID="GenericField10FieldType" runat="server" />
            <asp:TextBox ID="TheValue" runat="server" />
            <asp:TextBox ID="ObjectID" runat="server" />
            <asp:TextBox ID="ObjectValue" runat="server" />
            <asp:TextBox ID="PasswordID" runat="server" />
            <asp:TextBox ID="MinLength" runat="server" />
            <asp:TextBox ID="MaxLength" runat="server" />
            <asp:TextBox ID="SpecialChars" runat="server" />
            <asp:TextBox ID="BracketChars" runat="server" />
            <asp:TextBox ID="PG_NumberOfWords" runat="server" />
            <asp:TextBox ID="PG_MaximumWordLength" runat="server" />
            <asp:TextBox ID="PG_PrefixAppendWords" runat="server" />
            <asp:TextBox ID="PG_SeparateWordsWith" runat="server" />
            <asp:CheckBox ID="PG_IncludeAlphaSpecial" runat="server" />
            <asp:CheckBox ID="PG_IncludeWordPhrases" runat="server" />
            <asp:CheckBox ID="LowerCaseChars" runat="server" />
            <asp:CheckBox ID="UpperCaseChars" runat="server" />
            <asp:CheckBox ID="NumberChars" runat="server" />
            <asp:CheckBox ID="IncludeHigherAlphaRatio" runat="server" />
            <asp:CheckBox ID="IncludeAmbiguousChars" runat="server" />
            <asp:CheckBox ID="IncludeSpecialChars" runat="server" />
            <asp:CheckBox ID="IncludeBrackets" runat="server" />
            <input type="hidden" id="hiddenPasswordField" runat="server" />
            <input type="hidden" id="hiddenDocumentProperties" runat="server" />
            <asp:LinkButton ID="GetValueButton" runat="server" />
            <a id="PasswordViewedLink" runat="server"></a>
            <a id="AddAuditLink" runat="server"></a>
        </div>
    </form>
</body>
</html>
