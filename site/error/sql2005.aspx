<%@ Page Language="vb" Inherits="error_sql2005"  AutoEventWireup="false" %>
<%@ Register tagprefix="telerik" Namespace="Telerik.Web.UI" Assembly="Telerik.Web.UI" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link rel="shortcut icon"  type="image/x-icon" href="~/images/favicon.ico" />
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <title></title>
    <asp:Literal ID="litHead" runat="server" />

    <style type="text/css">
    html, body, form 
    {
	    height:100%;
	    margin:0;
	    padding:0;
	    overflow:hidden;
    }

    #wrapper {
	    width: 100%;
	    height: 100%;
	    margin: auto;
        position: relative;
    }

    #header {
	    height: 72px !important;
    }

    #headerTable {
        height: 36px !important; /* 36 pixels less than #header  */
    }

    #content {
	    position:absolute;
	    top: 74px !important;
	    bottom: 40px !important;
	    width:100%;
	    overflow: none;
    }

    #footer {
	    height: 40px !important;
	    width:100%;
	    position:absolute;
	    bottom:0;
	    color: #fff;
    }       
    </style>
</head>
<body class="PageBackground">
<form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600" ></telerik:RadScriptManager>
    <div style="height: 100%;" class="PageBackground">
        <div id="wrapper">
            <!-- Header -->
            <div id="header" class="BaseColor">
                <table style="width: 100%; border-style: none;">
                    <tr>
                        <td style="padding-top: 3px; vertical-align: top;">
                            <a href="/" title="Passwordstate Home Page">
                                <img id="PasswordstateLogo" runat="server" src="/images/logos/passwordstate_logo.png" alt="Passwordstate Home Page" style="float: left; border-style: none; margin-left: -3px; padding-right: 10px;" />
                            </a>
                        </td>
                    </tr>
                </table>
                <div style="height: 35px; background-color: #f5f6f7; padding-top: 7px;">
                    <div id="NavTitle" class="panelTitle" style="float: left; width: 270px; margin-left: 7px;">SQL Server 2005 Issue</div>
                </div>
            </div>

            <!-- Content -->
            <div id="content">
                <div id="pageContainer" class="pageContainer" style="height: 100%">
                    <div class="title"><asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-error-16.png" ImageAlign="Baseline" />&nbsp;SQL Server 2005 Issue</div> 
                    <div class="line" style="width: 220px;"></div>
                    <table border="0" cellpadding="0" cellspacing="0">
                      <tr>
                        <td>It appears you are currently using SQL Server 2005 for Passwordstate, which is unsupported.</td>
                      </tr>
                      <tr>
                        <td>&nbsp;</td>
                      </tr>
                      <tr>
                        <td>Prior to attempting to upgrade Passwordstate, you must either upgrade your database server to SQL Server 2008 or above, or move your Passwordstate Database to a different supported SQL Server. Your Passwordstate database is currently unchanged.</td>
                      </tr>
                      <tr>
                        <td>&nbsp;</td>
                      </tr>
                      <tr>
                        <td>To move your database to a different SQL Server host, you can follow these instructions - <a href="https://www.vendor.example/documentation/move-new-database-server.html">Moving Passwordstate to a New Database Server</a></td>
                      </tr>
         
                    </table>
                   <br /><br />
                </div>
            </div>
        </div>
    </div>
</form>            
</body>
</html>
