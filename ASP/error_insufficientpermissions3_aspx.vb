' Builds the control tree for the insufficient-permissions page and renders it: a head with a
' stylesheet, a title, a placeholder literal and client script, then a form holding a Telerik
' script manager and an AJAX panel with the message. FrameworkInitialize calls __BuildControlTree,
' which calls one builder per element in document order. Each builder creates its control, stores
' it in the matching page field where one exists, attaches its children through
' IParserAccessor.AddParsedSubObject and returns it, so the order of those calls is the order of
' the HTML. The panel holds three alternative message blocks, and NoPasswordsDiv is the only one
' that starts hidden. Each builder function also reports its control to an optional Page Inspector
' helper, which is looked up by reflection once per type and skipped when absent.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class error_insufficientpermissions3_aspx
        Inherits Global.error_insufficientpermissions3

        ''' <summary>
        ''' Shared across all instances of the page. It is set the first time a constructor runs, so
        ''' the dependency list below is built only once per application domain.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped list of the page's markup and code files. Every instance registers
        ''' this list in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object
        ''' <summary>
        ''' Each of these three is resolved once, when the type is first used. They stay Nothing
        ''' when the tracing assembly cannot be loaded, which turns the matching wrapper methods
        ''' into no-ops.
        ''' </summary>
        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")
        Private Shared __PageInspector_BeginRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("BeginRenderTracing")
        Private Shared __PageInspector_EndRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("EndRenderTracing")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Gives the instance its app-relative path, which the framework uses to locate the
            ' page and resolve URLs against it.
            Me.AppRelativeVirtualPath = "~/error/insufficientpermissions3.aspx"
            ' Guarded by the shared flag, so only the first instance builds the dependency list
            ' and later instances reuse __fileDependencies.
            If Not __initialized Then
                ' An upper bound of 1 gives two slots: the markup file and its code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/error/insufficientpermissions3.aspx"
                dependencies(1) = "~/error/insufficientpermissions3.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 is roughly 347 days, which in
            ' effect removes the usual request time limit.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means methods such as Page_Load are not wired up by name. Handlers must
        ''' be attached explicitly, for example with Handles, or they never run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDocumentStart() As System.Web.UI.LiteralControl
            ' Leading markup written before the server-side head. The doctype puts browsers into
            ' standards mode.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            ' Passes the control and its location data to the inspector helper. This does nothing
            ' when the helper was not found.
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 251, 68, True})
            Return ctrl
        End Function

        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            ' Type.GetType with throwOnError False returns Nothing instead of throwing when the
            ' tracing assembly is not installed, so its absence is not an error.
            Dim helperType As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=15.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperType IsNot Nothing Then
                ' GetMethod returns Nothing when no public method of that name exists, which gives
                ' the same no-op behaviour as a missing type.
                Return helperType.GetMethod(helperName)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Every builder funnels its trace call through here, so a missing helper costs only this
        ''' Nothing check.
        ''' </summary>
        Private Sub __PageInspector_SetTraceData(ByVal parameters As Object())
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                ' The target is Nothing because the helper is invoked as a static method. The
                ' array becomes its argument list, so the element count and types must match the
                ' helper's signature.
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        Private Sub __PageInspector_BeginRenderTracing(ByVal parameters As Object())
            ' Called with __PageInspector_EndRenderTracing around each write in
            ' __RenderRadCodeBlock2. Both calls are skipped together when the helper is absent.
            If __PageInspector_BeginRenderTracingMethod IsNot Nothing Then
                __PageInspector_BeginRenderTracingMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        Private Sub __PageInspector_EndRenderTracing(ByVal parameters As Object())
            ' Closes the tracing span opened by the matching begin call on the same writer.
            If __PageInspector_EndRenderTracingMethod IsNot Nothing Then
                __PageInspector_EndRenderTracingMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlStylesheetLink() As System.Web.UI.HtmlControls.HtmlLink
            Dim ctrl As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
            ' The ~ prefix is resolved to the application root when the link renders, so the
            ' stylesheet path does not depend on this page sitting in the error folder.
            ctrl.Href = "~/App_Themes/stylesheet-8000.css"
            ' rel and type are set through IAttributeAccessor as plain attributes and are rendered
            ' verbatim on the link tag.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 355, 81, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As System.Web.UI.HtmlControls.HtmlTitle
            ' An empty HtmlTitle still renders a title element. Because it sits inside a
            ' server-side head, Page.Title can fill it at run time.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 442, 15, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllitHead() As System.Web.UI.WebControls.Literal
            Dim ctrl As System.Web.UI.WebControls.Literal = New System.Web.UI.WebControls.Literal()
            ' Stored in the page's litHead field so page code can set its Text. With no Text, it
            ' renders nothing.
            Me.litHead = ctrl
            ctrl.ID = "litHead"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 459, 43, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScript() As System.Web.UI.LiteralControl
            ' pageLoad is the function the ASP.NET AJAX client runtime calls after the first load
            ' and after every partial postback, so the loading panel is hidden again after each
            ' AJAX update of MainPanel. The script expects a top window that exposes shell_frame
            ' and openMyRadWindow; if the page is opened on its own, those calls raise script
            ' errors. openRequestScreen passes the popup page's path and two numbers to
            ' top.openMyRadWindow.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "<script type=""text/javascript"" language=""javascript"">" & vbCrLf & "    function pageLoad() {" & vbCrLf & "        //Hide the loading panel" & vbCrLf & "        window.top.shell_frame.HideLoadingPanel();" & vbCrLf & "    }" & vbCrLf & "           " & vbCrLf & "    function openRequestScreen() {" & vbCrLf & "        var strURL = '/passwords/shared/requestaccesspopup.aspx';" & vbCrLf & "        top.openMyRadWindow(strURL, 615, 555);" & vbCrLf & "    }" & vbCrLf & "</script>" & vbCrLf & " ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 560, 360, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim ctrl As Telerik.Web.UI.RadCodeBlock = New Telerik.Web.UI.RadCodeBlock()
            ' The script literal becomes this code block's only child, so the script renders
            ' inside the head at this point.
            Me.RadCodeBlock1 = ctrl
            ctrl.ID = "RadCodeBlock1"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlScript())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 504, 439, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As System.Web.UI.HtmlControls.HtmlHead
            ' The head is created server-side with the tag name head, which is what lets themes,
            ' Page.Title and Page.Header work with it.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
            Me.Head1 = ctrl
            ctrl.ID = "Head1"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' Children are added, and later rendered, in this order: stylesheet link, title,
            ' litHead, then the script block. Any markup put into litHead therefore follows the
            ' stylesheet.
            parser.AddParsedSubObject(Me.__BuildControlStylesheetLink())
            parser.AddParsedSubObject(Me.__BuildControlTitle())
            parser.AddParsedSubObject(Me.__BuildControllitHead())
            parser.AddParsedSubObject(Me.__BuildControlRadCodeBlock1())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 319, 633, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBodyStart() As System.Web.UI.LiteralControl
            ' Opens the body. Everything that follows, up to the closing literal in
            ' __BuildControlDocumentEnd, lies inside the form.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 952, 14, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlFormStart() As System.Web.UI.LiteralControl
            ' Whitespace before the script manager. Its only effect is on the layout of the HTML
            ' source.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 998, 6, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim ctrl As Telerik.Web.UI.RadScriptManager = New Telerik.Web.UI.RadScriptManager()
            ' Telerik AJAX controls need the script manager placed ahead of them in the form. It
            ' emits the client runtime that calls pageLoad and that MainPanel uses for partial
            ' updates.
            Me.RadScriptManager1 = ctrl
            ctrl.ID = "RadScriptManager1"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1004, 92, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlOuterContainerStart() As System.Web.UI.LiteralControl
            ' Opens outerPageContainer. The literal from __BuildControlOuterContainerEnd closes it
            ' after MainPanel.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(" " & vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1096, 73, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlInnerContainerStart() As System.Web.UI.LiteralControl
            ' Opens innerPageContainer, paddingContainer and the title div. The title div is
            ' closed by __BuildControlHeading after Image2, and the two outer divs are closed by
            ' __BuildControlInnerContainerEnd.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf & "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf & "         <div class=""title"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1269, 189, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As System.Web.UI.WebControls.Image
            Dim ctrl As System.Web.UI.WebControls.Image = New System.Web.UI.WebControls.Image()
            Me.Image2 = ctrl
            ' The skin is applied before the properties below are set, so those explicit values
            ' override any value from the page's StyleSheetTheme.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Image2"
            ctrl.ImageUrl = "~/images/black-error-16.png"
            ctrl.ImageAlign = System.Web.UI.WebControls.ImageAlign.Baseline
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1458, 101, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHeading() As System.Web.UI.LiteralControl
            ' Finishes the heading, draws a 200px rule and opens a one-cell table whose cell holds
            ' every message block. __BuildControlInnerContainerEnd closes the cell and the table.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl("&nbsp;Insufficient Privileges</div> " & vbCrLf & "    <div class=""line"" style=""width: 200px;""></div>  " & vbCrLf & "        <br />" & vbCrLf & "        <table border=""0"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & "      <tr>" & vbCrLf & "        <td>" & vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1559, 206, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock2() As Telerik.Web.UI.RadCodeBlock
            Dim ctrl As Telerik.Web.UI.RadCodeBlock = New Telerik.Web.UI.RadCodeBlock()
            Me.RadCodeBlock2 = ctrl
            ctrl.ID = "RadCodeBlock2"
            ' SetRenderMethodDelegate makes this block render by calling __RenderRadCodeBlock2
            ' instead of rendering child controls. That is how the session value reaches the
            ' output at render time.
            ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderRadCodeBlock2))
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1765, 268, False})
            Return ctrl
        End Function

        Private Sub __RenderRadCodeBlock2(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Writes the sentence naming the password list in three pieces: fixed text, the
            ' encoded list name, then more fixed text. Each piece is wrapped in its own begin/end
            ' trace pair.
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/error/insufficientpermissions3.aspx", 1821, 100, True})
            __w.Write(vbCrLf & "            Please note your account does not currently have access to the Password List <strong>'")
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/error/insufficientpermissions3.aspx", 1921, 52, False})
            ' Session("PasswordList") is read at render time, so whatever was stored there before
            ' rendering is shown. HtmlEncode turns characters such as < and & into entities, so a
            ' list name containing markup appears as text inside the strong element. When the key
            ' is missing, nothing is written between the quotes.
            __w.Write(System.Web.HttpUtility.HtmlEncode(Session("PasswordList")))
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/error/insufficientpermissions3.aspx", 1973, 37, True})
            __w.Write("'</strong>.<br /><br />" & vbCrLf & "            ")
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSpacer1() As System.Web.UI.LiteralControl
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2033, 14, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequestAccessText() As System.Web.UI.LiteralControl
            ' Explanatory text above the Request Access link. Both are children of
            ' RequestListAccessDiv1, so they show or hide together.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "                If you require access to this Password List, or any individual records within the List, please click on the 'Request Access' button below. " & vbCrLf & "                " & vbCrLf & "                <br /><br />" & vbCrLf & "                ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2094, 223, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequestAccessButton() As System.Web.UI.WebControls.LinkButton
            Dim ctrl As System.Web.UI.WebControls.LinkButton = New System.Web.UI.WebControls.LinkButton()
            ' A LinkButton renders as an anchor that posts back through script. Because it sits
            ' inside MainPanel, that postback is handled by the AJAX panel as a partial update.
            Me.RequestAccessButton = ctrl
            ' The skin is applied first, as for Image2, so the CssClass and Text set below take
            ' precedence.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RequestAccessButton"
            ctrl.CssClass = "stLink2"
            ctrl.Text = "Request Access"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-right: 20px;")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2317, 142, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequestAccessEnd() As System.Web.UI.LiteralControl
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2459, 14, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequestListAccessDiv1() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Visible is not set here, so this block renders by default. Hiding it also removes
            ' its text and the Request Access link.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.RequestListAccessDiv1 = ctrl
            ctrl.ID = "RequestListAccessDiv1"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlRequestAccessText())
            parser.AddParsedSubObject(Me.__BuildControlRequestAccessButton())
            parser.AddParsedSubObject(Me.__BuildControlRequestAccessEnd())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2047, 432, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSpacer2() As System.Web.UI.LiteralControl
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "                      " & vbCrLf & "             ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2479, 39, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlNoPasswordsText() As System.Web.UI.LiteralControl
            ' This image is plain HTML with a root-relative src, so the browser resolves it from
            ' the site root. By contrast, the server resolves Image2's ~ path to the application
            ' root.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "                <img src=""/images/red-info-16.png"" />&nbsp;This Password List does not have any records saved in it, which means it is not possible to Request access to it." & vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2574, 188, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlNoPasswordsDiv() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.NoPasswordsDiv = ctrl
            ctrl.ID = "NoPasswordsDiv"
            ' The only message block hidden at build time. A control with Visible False is not
            ' rendered at all, so this text stays out of the HTML unless Visible becomes True
            ' before rendering.
            ctrl.Visible = False
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlNoPasswordsText())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2518, 250, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSpacer3() As System.Web.UI.LiteralControl
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2768, 16, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlNoMenuAccessText() As System.Web.UI.LiteralControl
            ' Message for accounts that may not use the request screen. It lives in
            ' RequestListAccessDiv2.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "                <br /><br />" & vbCrLf & "                As your account has not been given access to the main 'Request Access to Passwords' menu, you cannot request access here." & vbCrLf & "                <br /><br />" & vbCrLf & "                Please contact one of your Security Administrator(s) of Passwordstate and request access manually if required." & vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2831, 341, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequestListAccessDiv2() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.RequestListAccessDiv2 = ctrl
            ' Like RequestListAccessDiv1, this block renders by default. With every default left
            ' in place, both access messages show and the empty-list message does not.
            ctrl.ID = "RequestListAccessDiv2"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlNoMenuAccessText())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2784, 394, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlInnerContainerEnd() As System.Web.UI.LiteralControl
            ' Closes the message cell, adds two rows holding only non-breaking spaces, closes the
            ' table, then closes paddingContainer and innerPageContainer, which
            ' __BuildControlInnerContainerStart opened.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "           " & vbCrLf & "        </td>" & vbCrLf & "      </tr>" & vbCrLf & "      <tr>" & vbCrLf & "        <td>&nbsp;</td>" & vbCrLf & "      </tr>" & vbCrLf & "      <tr>" & vbCrLf & "        <td>&nbsp;</td>" & vbCrLf & "      </tr>" & vbCrLf & "    </table>" & vbCrLf & "       </div>" & vbCrLf & "            </div>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3178, 196, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
            ' As a RadAjaxPanel, MainPanel handles postbacks from the controls inside it as AJAX
            ' requests that re-render only this panel. The pageLoad script in the head runs again
            ' after each one.
            Dim ctrl As Telerik.Web.UI.RadAjaxPanel = New Telerik.Web.UI.RadAjaxPanel()
            Me.MainPanel = ctrl
            ' The skin is applied first, so the Width, Height and CssClass set below win over the
            ' theme.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "MainPanel"
            ' A width and height of 100% make the panel fill outerPageContainer. Each dimension
            ' gets its own Unit value of 100 percent.
            ctrl.Width = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Percentage)
            ctrl.Height = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Percentage)
            ctrl.CssClass = "mainPanel"
            ' Children are appended in render order: container markup, heading image and text, the
            ' list-name sentence, then RequestListAccessDiv1, NoPasswordsDiv and
            ' RequestListAccessDiv2 with whitespace literals between them, and finally the closing
            ' markup. Opening and closing tags sit in different literals, so the HTML only
            ' balances if this order is kept.
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlInnerContainerStart())
            parser.AddParsedSubObject(Me.__BuildControlImage2())
            parser.AddParsedSubObject(Me.__BuildControlHeading())
            parser.AddParsedSubObject(Me.__BuildControlRadCodeBlock2())
            parser.AddParsedSubObject(Me.__BuildControlSpacer1())
            parser.AddParsedSubObject(Me.__BuildControlRequestListAccessDiv1())
            parser.AddParsedSubObject(Me.__BuildControlSpacer2())
            parser.AddParsedSubObject(Me.__BuildControlNoPasswordsDiv())
            parser.AddParsedSubObject(Me.__BuildControlSpacer3())
            parser.AddParsedSubObject(Me.__BuildControlRequestListAccessDiv2())
            parser.AddParsedSubObject(Me.__BuildControlInnerContainerEnd())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1169, 2228, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlOuterContainerEnd() As System.Web.UI.LiteralControl
            ' Closes outerPageContainer, which __BuildControlOuterContainerStart opened.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3397, 18, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim ctrl As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            ' Web Forms allows one server-side form per page. Postback controls, including
            ' RequestAccessButton, must be inside it.
            Me.form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.__BuildControlFormStart())
            ' The script manager is added before MainPanel, which satisfies the order the Telerik
            ' AJAX controls require.
            parser.AddParsedSubObject(Me.__BuildControlRadScriptManager1())
            parser.AddParsedSubObject(Me.__BuildControlOuterContainerStart())
            parser.AddParsedSubObject(Me.__BuildControlMainPanel())
            parser.AddParsedSubObject(Me.__BuildControlOuterContainerEnd())
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 966, 2456, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDocumentEnd() As System.Web.UI.LiteralControl
            ' Closes the body and html elements. Together with __BuildControlDocumentStart and
            ' __BuildControlBodyStart, it frames the head and form that __BuildControlTree adds.
            Dim ctrl As System.Web.UI.LiteralControl = New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3422, 20, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As error_insufficientpermissions3_aspx)
            ' Always makes the page encrypt its view state, whatever the individual controls
            ' request.
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
            ' Runs before any control is built, so culture-dependent work during construction sees
            ' the request's culture.
            Me.InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The page receives five top-level children in this order: the doctype and html
            ' opening, the head, the body opening, the form, and the closing tags.
            parser.AddParsedSubObject(Me.__BuildControlDocumentStart())
            parser.AddParsedSubObject(Me.__BuildControlHead1())
            parser.AddParsedSubObject(Me.__BuildControlBodyStart())
            parser.AddParsedSubObject(Me.__BuildControlform1())
            parser.AddParsedSubObject(Me.__BuildControlDocumentEnd())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, then the tree is built. The tree must exist before
            ' later lifecycle stages such as Init and Load touch its controls.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            ' Registers the shared dependency list built by the first constructor.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Request validation is switched off for this page, so form and query values reaching
            ' it are not rejected for containing markup.
            Me.ValidateRequestMode = System.Web.UI.ValidateRequestMode.Disabled
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns the same constant for every instance, so the value identifies the page type
            ' rather than any request.
            Return 631877671
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates directly to the base Page. That runs the full lifecycle, including
            ' FrameworkInitialize and the rendering of the tree built here.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
