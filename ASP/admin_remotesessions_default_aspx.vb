' Builds the control tree for the remote session management admin page. The head holds two
' stylesheet links, two script tags, an empty title and a literal placeholder. The form holds a
' script manager and a full-size AJAX panel containing static descriptive HTML, an icon and four
' link buttons. Each builder creates one control, stores it in the matching page field, sets its
' ID and properties, adds its children and returns it to its parent builder. Because children are
' appended through IParserAccessor, the call order in each builder is the order the markup renders
' in.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' The page class that actually runs; it inherits the page's fields and handlers and only adds
    ''' control construction and page settings.
    ''' </summary>
    Public Class admin_remotesessions_default_aspx
        Inherits Global.admin_remotesessions_default

        Public Sub New()
            ' Tells the runtime which virtual path this page answers to, so "~" URLs and relative
            ' references below resolve against it.
            Me.AppRelativeVirtualPath = "~/admin/remotesessions/default.aspx"
            ' ScriptTimeout is in seconds, so 30000000 allows a request to run for roughly 347
            ' days before the server aborts it.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With False, handlers such as Page_Load are not wired up by name; any event handling must
        ''' be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Runs before Init. The controls must exist before the page lifecycle starts so that view
        ''' state and postback data can be matched to them by ID.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' Turns on request validation, so the form, query string and cookies are checked for
            ' markup-like input when they are first read.
            Request.ValidateInput()
        End Sub

        Private Sub BuildControlTree(ctrl As admin_remotesessions_default_aspx)
            ' View state is encrypted on every response, not only when a control asks for it.
            ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            ' Lets the page set its culture before any child control is created, so
            ' culture-dependent formatting applies to the whole tree.
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf &
                "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            ' Head, then body text, then form: this order fixes the order of the rendered HTML.
            parser.AddParsedSubObject(BuildControlHead1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildControlForm1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Private Function BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            ' Stores the control in the page field so page code can reach it after construction.
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            ' The "~" paths are resolved against the application root when the link renders.
            parser.AddParsedSubObject(BuildStylesheetLink("~/App_Themes/stylesheet-8000.css"))
            parser.AddParsedSubObject(BuildStylesheetLink("~/App_Themes/Menu.Metro.css"))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/jquery-1.12.4.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/cs_library-8537.min.js""></script>" & vbCrLf))
            ' The title starts empty and is left to page code to fill in.
            parser.AddParsedSubObject(New HtmlTitle())
            ' The literal lets page code inject extra head markup at run time. It renders nothing
            ' unless its Text is set.
            parser.AddParsedSubObject(BuildControlLitHead())
            Return head
        End Function

        Private Function BuildStylesheetLink(href As String) As HtmlLink
            Dim link As New HtmlLink()
            link.Href = href
            ' HtmlLink has no rel or type properties, so both are written as raw attributes that
            ' render verbatim on the tag.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function BuildControlLitHead() As Literal
            Dim lit As New Literal()
            litHead = lit
            lit.ID = "litHead"
            Return lit
        End Function

        Private Function BuildControlForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     "))
            ' The script manager must come before the AJAX panel in the form, because the panel's
            ' partial postbacks depend on it.
            parser.AddParsedSubObject(BuildControlRadScriptManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "     <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        "))
            parser.AddParsedSubObject(BuildControlMainPanel())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    " & vbCrLf & "    "))
            Return form
        End Function

        Private Function BuildControlRadScriptManager1() As Global.Telerik.Web.UI.RadScriptManager
            Dim manager As New Global.Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = manager
            manager.ID = "RadScriptManager1"
            ' Partial postbacks may take up to 3600 seconds, one hour, before the client gives up.
            manager.AsyncPostBackTimeout = 3600
            Return manager
        End Function

        Private Function BuildControlMainPanel() As Global.Telerik.Web.UI.RadAjaxPanel
            Dim panel As New Global.Telerik.Web.UI.RadAjaxPanel()
            MainPanel = panel
            ' The skin is applied before ID and sizes are set, so the explicit values below
            ' override any skin values.
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "MainPanel"
            ' Width and height of 100% make the panel fill its containing div.
            panel.Width = New Unit(100.0, UnitType.Percentage)
            panel.Height = New Unit(100.0, UnitType.Percentage)
            panel.CssClass = "mainPanel"
            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf &
                "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
                "         <div class=""title"">"))
            ' The icon sits inline at the start of the title, before the heading text that
            ' follows.
            parser.AddParsedSubObject(BuildControlImage2())
            parser.AddParsedSubObject(New LiteralControl(
                "&nbsp;Remote Session Management</div> " & vbCrLf &
                "    <div class=""line"" style=""width: 280px;""></div>  " & vbCrLf &
                "        Passwordstate has two types of Remote Session Launchers available, with the following features:" & vbCrLf &
                "        <br /><br />" & vbCrLf &
                "        <strong>Browser Based Launcher</strong>" & vbCrLf &
                "        <ul style=""padding-bottom: 10px;"">  " & vbCrLf &
                "            <li>Runs from within your Browser - can be used on all Operating Systems</li>" & vbCrLf &
                "            <li>RDP & SSH Sessions</li>            " & vbCrLf &
                "            <li>All sessions are initiated (proxied) from the Passwordstate web server</li>" & vbCrLf &
                "            <li>Session Recording and Playback</li>" & vbCrLf &
                "        </ul>" & vbCrLf &
                vbCrLf &
                "        <strong>Client Based Launcher</strong>" & vbCrLf &
                "        <ul style=""padding-bottom: 10px;"">  " & vbCrLf &
                "            <li>Requires Client Install - Windows Operating Systems only</li>" & vbCrLf &
                "            <li>RDP, SSH, Telnet, VNC, SQL and Teamviewer Sessions</li>" & vbCrLf &
                "            <li>All sessions are initiated from the user's PC</li>" & vbCrLf &
                "            <li>No Session Recording</li>" & vbCrLf &
                "        </ul>" & vbCrLf &
                "                " & vbCrLf &
                "        <br />" & vbCrLf &
                "        By clicking on one of the buttons below you can view any saved Remote Session Credentials or Recordings, or you can configure the Gateway settings for the Browser Based version." & vbCrLf &
                "        <br /><br />" & vbCrLf &
                "        "))
            ' The four buttons render in this order with whitespace between them; their click
            ' handling must be attached by page code.
            parser.AddParsedSubObject(BuildControlCredentialsButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(BuildControlRecordedSessionsButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(BuildControlConfigureGatewayButton())
            parser.AddParsedSubObject(New LiteralControl("            " & vbCrLf & "        "))
            parser.AddParsedSubObject(BuildControlInstallGateway())
            parser.AddParsedSubObject(New LiteralControl("       " & vbCrLf &
                "        <br /><br /><br /> " & vbCrLf &
                "    " & vbCrLf &
                "    </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "    "))
            Return panel
        End Function

        Private Function BuildControlImage2() As Image
            Dim img As New Image()
            Image2 = img
            img.ApplyStyleSheetSkin(Me)
            img.ID = "Image2"
            ' The "~" prefix is resolved to the application root when the image renders.
            img.ImageUrl = "~/images/black-credentials-16.png"
            img.ImageAlign = ImageAlign.Baseline
            Return img
        End Function

        ''' <summary>
        ''' Each button builder follows one pattern: create the button, assign its field, then hand
        ''' the ID and inner HTML to SetUpLinkButton.
        ''' </summary>
        Private Function BuildControlCredentialsButton() As LinkButton
            Dim button As New LinkButton()
            CredentialsButton = button
            SetUpLinkButton(button, "CredentialsButton",
                "<img src=""/images/black-credentials-16.png"" alt="""" style=""vertical-align: text-bottom; padding-right: 8px; padding-top: 4px; border-style: none;"" />Remote Session Credentials")
            Return button
        End Function

        Private Function BuildControlRecordedSessionsButton() As LinkButton
            Dim button As New LinkButton()
            RecordedSessionsButton = button
            SetUpLinkButton(button, "RecordedSessionsButton",
                "<img src=""/images/black-run-16.png"" alt="""" style=""vertical-align: text-bottom; padding-right: 8px; padding-top: 4px; border-style: none;"" />Recorded Sessions")
            Return button
        End Function

        Private Function BuildControlConfigureGatewayButton() As LinkButton
            Dim button As New LinkButton()
            ConfigureGatewayButton = button
            SetUpLinkButton(button, "ConfigureGatewayButton",
                "<img src=""/images/black-internet-16.png"" alt="""" style=""vertical-align: text-bottom; padding-right: 8px; padding-top: 4px; border-style: none;"" />Browser Based Gateway Settings")
            Return button
        End Function

        Private Function BuildControlInstallGateway() As LinkButton
            Dim button As New LinkButton()
            InstallGateway = button
            SetUpLinkButton(button, "InstallGateway",
                "<img src=""/images/black-backups-16.png"" alt="""" style=""vertical-align: text-bottom; padding-right: 8px; padding-top: 4px; border-style: none;"" />Install Browser Based Gateway")
            Return button
        End Function

        ''' <summary>
        ''' Shared setup for the four link buttons, so they render with identical skin, style, size
        ''' and validation behaviour.
        ''' </summary>
        Private Sub SetUpLinkButton(button As LinkButton, id As String, content As String)
            ' Applied first so that the CSS class and height set afterwards take precedence over
            ' the skin.
            button.ApplyStyleSheetSkin(Me)
            button.ID = id
            button.CssClass = "stLink2"
            ' Clicking a button posts back without running page validators, so incomplete fields
            ' elsewhere never block navigation.
            button.CausesValidation = False
            button.Height = New Unit(22.0, UnitType.Pixel)
            ' The content becomes the button's child literal, so the icon markup and the label
            ' render inside the link exactly as given.
            CType(button, IParserAccessor).AddParsedSubObject(New LiteralControl(content))
        End Sub
    End Class
End Namespace
