' Builds this error page's control tree in code: a head holding a stylesheet link, a title, a
' literal for per-user CSS and a script, then a body whose form holds a script manager and an AJAX
' panel around the error text. Each Build function creates one control, assigns it to the matching
' protected field declared in the partial class, and returns it so its parent can add it in order
' through IParserAccessor. FrameworkInitialize runs the whole build before the page life cycle, so
' Page_Load in the base class finds litHead and SQLException already set. File dependencies are
' computed once and shared by all instances.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class error_dbconnectivityerror3_aspx
        Inherits Global.error_dbconnectivityerror3

        ''' <summary>
        ''' Shared across all instances of the page; marks that the dependency list has been built.
        ''' </summary>
        Private Shared _initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped dependency list that FrameworkInitialize registers on every instance.
        ''' </summary>
        Private Shared _fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/error/dbconnectivityerror3.aspx"
            ' Only the first instance builds the list; later instances reuse the shared value.
            If Not _initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/error/dbconnectivityerror3.aspx"
                dependencies(1) = "~/error/dbconnectivityerror3.aspx.vb"
                _fileDependencies = GetWrappedFileDependencies(dependencies)
                _initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means Page_Load runs through its Handles clause in the base class rather
        ''' than through wiring by method name.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildDoctypeLiteral() As LiteralControl
            ' Emitted verbatim as text before the head control.
            Return New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        End Function

        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            ' HtmlLink has no rel or type properties, so they are written as raw attributes
            ' through IAttributeAccessor.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function BuildTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        Private Function BuildLitHead() As Literal
            Dim lit As New Literal()
            ' Assigning the field before returning lets Page_Load write the per-user CSS into this
            ' literal.
            litHead = lit
            lit.ID = "litHead"
            Return lit
        End Function

        Private Function BuildScriptLiteral() As LiteralControl
            ' pageLoad runs on the client after each full or partial load and calls into a parent
            ' frame named shell_frame, so the page assumes it is shown inside that frame.
            Return New LiteralControl(vbCrLf & "<script type=""text/javascript"" language=""javascript"">" & vbCrLf & "    function pageLoad() {" & vbCrLf & "        //Hide the loading panel" & vbCrLf & "        window.top.shell_frame.HideLoadingPanel();" & vbCrLf & "    }" & vbCrLf & "</script>" & vbCrLf)
        End Function

        Private Function BuildHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            ' Children render in the order added: stylesheet link, title, per-user CSS literal,
            ' then script.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(BuildStylesheetLink())
            parser.AddParsedSubObject(BuildTitle())
            parser.AddParsedSubObject(BuildLitHead())
            parser.AddParsedSubObject(BuildScriptLiteral())
            Return head
        End Function

        Private Function BuildBodyOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
        End Function

        Private Function BuildFormOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "    ")
        End Function

        Private Function BuildRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim manager As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = manager
            manager.ID = "RadScriptManager1"
            ' Partial postbacks may run up to 3600 seconds before timing out.
            manager.AsyncPostBackTimeout = 3600
            Return manager
        End Function

        Private Function BuildOuterContainerLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "    ")
        End Function

        Private Function BuildInnerContainerLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "    <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf & "        <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf & "         <div class=""title"">")
        End Function

        Private Function BuildImage2() As Image
            Dim img As New Image()
            Image2 = img
            ' The page theme's skin is applied before the ID and image properties are set, so
            ' these explicit values take precedence over the skin.
            img.ApplyStyleSheetSkin(Me)
            img.ID = "Image2"
            img.ImageUrl = "~/images/black-error-16.png"
            img.ImageAlign = ImageAlign.Baseline
            Return img
        End Function

        Private Function BuildErrorIntroLiteral() As LiteralControl
            ' Starts with a non-breaking space and closes the title div opened by the inner
            ' container literal, so the icon and heading share one line.
            Return New LiteralControl("&nbsp;Database Connectivity Error</div> " & vbCrLf & "    <div class=""line"" style=""width: 300px;""></div>  " & vbCrLf & "        <br />" & vbCrLf & "                There appears there is an issue with the Passwordstate web site communicating with the database. Below is the exception raised for this connectivity issue. <br /><br />" & vbCrLf & vbCrLf & "                <strong>Exception</strong><br />" & vbCrLf & "                ")
        End Function

        Private Function BuildSQLExceptionLabel() As Label
            Dim lbl As New Label()
            SQLException = lbl
            ' The label starts empty; Page_Load fills it with the encoded exception on first load.
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "SQLException"
            Return lbl
        End Function

        Private Function BuildTroubleshootingLiteral() As LiteralControl
            ' Static help text that also closes the padding and inner container divs opened
            ' earlier, leaving the outer container to the literal after the panel.
            Return New LiteralControl(vbCrLf & "                " & vbCrLf & vbCrLf & "                <br /><br /><br />" & vbCrLf &
                "                To troubleshoot this issue, please check the 'PasswordstateConnectionString' database connection string in the web.config file, to confirm if the login details are correct - you can confirm this by using SQL Server Management Studio tool.<br /><br />" & vbCrLf & vbCrLf &
                "                If this problem persists, please contact CybeNex for support, or you could reset the installer and try again using the following instructions as guidance.<br /><br />                    " & vbCrLf &
                "                " & vbCrLf &
                "                <strong>Reset Passwordstate Setup Process</strong><br />" & vbCrLf &
                "                " & vbCrLf &
                "                <ul style=""padding-bottom: 10px;"">" & vbCrLf &
                "                    <li>Using SQL Server Management Studio, delete the passwordstate database, and passwordstate_user SQL Account as per the screenshots below</li>" & vbCrLf &
                "                    <li>Copy the file c:\inetpub\passwordstate\setup\scripts\master_files\web.config to the location c:\inetpub\passwordstate, overwriting the file which exists there</li>" & vbCrLf &
                "                    <li>Now point your browser the UR" & ChrW(&HFEFF) & "L you specified during the initial install</li>" & vbCrLf &
                "                </ul>" & vbCrLf &
                "                                        " & vbCrLf &
                "                <img src=""/images/dbsetuphelp1.png"" /> <img src=""/images/dbsetuphelp2.png"" /> " & vbCrLf &
                "            " & vbCrLf &
                "            <br />" & vbCrLf &
                "        </div>" & vbCrLf &
                "        </div>" & vbCrLf &
                "    ")
        End Function

        Private Function BuildMainPanel() As Telerik.Web.UI.RadAjaxPanel
            Dim panel As New Telerik.Web.UI.RadAjaxPanel()
            MainPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "MainPanel"
            ' 100 percent width and height make the panel fill the outer container.
            panel.Width = New Unit(100.0R, UnitType.Percentage)
            panel.Height = New Unit(100.0R, UnitType.Percentage)
            panel.CssClass = "mainPanel"
            ' Order sets the visible layout: container markup, icon, intro text, exception label,
            ' help text.
            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(BuildInnerContainerLiteral())
            parser.AddParsedSubObject(BuildImage2())
            parser.AddParsedSubObject(BuildErrorIntroLiteral())
            parser.AddParsedSubObject(BuildSQLExceptionLabel())
            parser.AddParsedSubObject(BuildTroubleshootingLiteral())
            Return panel
        End Function

        Private Function BuildOuterContainerCloseLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "    </div>" & vbCrLf)
        End Function

        Private Function BuildForm1() As HtmlForm
            Dim frm As New HtmlForm()
            form1 = frm
            frm.ID = "form1"
            Dim parser As IParserAccessor = frm
            parser.AddParsedSubObject(BuildFormOpenLiteral())
            parser.AddParsedSubObject(BuildRadScriptManager1())
            parser.AddParsedSubObject(BuildOuterContainerLiteral())
            ' The panel sits between the outer container's opening and closing literals, so its
            ' HTML nests inside that div.
            parser.AddParsedSubObject(BuildMainPanel())
            parser.AddParsedSubObject(BuildOuterContainerCloseLiteral())
            Return frm
        End Function

        Private Function BuildBodyCloseLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Function

        Private Sub BuildControlTree(ByVal ctrl As error_dbconnectivityerror3_aspx)
            ' View state for this page is always encrypted.
            ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            ' Culture is set before any child control is created.
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            ' Top-level order follows the document structure: doctype and html opening, head, body
            ' opening, form, then closing body and html.
            parser.AddParsedSubObject(BuildDoctypeLiteral())
            parser.AddParsedSubObject(BuildHead1())
            parser.AddParsedSubObject(BuildBodyOpenLiteral())
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(BuildBodyCloseLiteral())
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first; building the tree here ensures the controls exist
            ' before Init and Load.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' Registers the shared list so a change to the markup or code file invalidates the
            ' compiled page.
            AddWrappedFileDependencies(_fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked
            ' when read.
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 616063445
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
