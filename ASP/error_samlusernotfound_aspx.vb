' Builds the control tree and rendered output for the SAML user-not-found page as a subclass of
' the code-behind class, so the designer fields it assigns are the same ones Page_Load uses.
' FrameworkInitialize points the page at a string resource, and BuildControlTree then adds the
' html opening, the head, the body opening, the form and the closing tags, with each Build
' function creating one control and storing it in its field. The first constructor loads the
' string resource and file dependencies into shared fields that later instances reuse. The form
' renders through RenderForm1, which interleaves its three child controls with slices of that
' resource and the encoded NameID.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class error_samlusernotfound_aspx
        Inherits Global.error_samlusernotfound

        ''' <summary>
        ''' These are filled by the first instance constructed and then read by every later
        ''' instance, so the resource and dependency list are built once per type.
        ''' </summary>
        Private Shared isInitialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/error/samlusernotfound.aspx"
            If Not isInitialized Then
                stringResource = Me.ReadStringResource()
                ' The VB array bound is an upper index, so dependencies(1) holds two elements,
                ' indexes 0 and 1, one for the markup file and one for the code-behind.
                Dim dependencies(1) As String
                dependencies(0) = "~/error/samlusernotfound.aspx"
                dependencies(1) = "~/error/samlusernotfound.aspx.vb"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                isInitialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops ASP.NET from wiring Page_ methods by name, so the code-behind
        ''' Page_Load runs only because it declares Handles Me.Load.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildHtmlStartLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        End Function

        Private Function BuildFaviconLink() As HtmlLink
            Dim link As New HtmlLink()
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "image/x-icon")
            link.Href = "~/images/favicon.ico"
            Return link
        End Function

        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function BuildScriptLiteral() As LiteralControl
            ' jQuery is added to the head ahead of the inline script from BuildStyleLiteral, whose
            ' resizeHeader uses $.
            Return New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.12.4.min.js""></script>" & vbCrLf & "    ")
        End Function

        Private Function BuildTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        ''' <summary>
        ''' Assigning the designer field here, during FrameworkInitialize, means litHead is not
        ''' Nothing when Page_Load sets its Text.
        ''' </summary>
        Private Function BuildLitHead() As Literal
            Dim litControl As New Literal()
            litHead = litControl
            litControl.ID = "litHead"
            Return litControl
        End Function

        ''' <summary>
        ''' pageLoad is the function name the ASP.NET AJAX client runtime calls after the page
        ''' loads, which the RadScriptManager in the form brings in.
        ''' </summary>
        Private Function BuildStyleLiteral() As LiteralControl
            Dim lines As String() = {
                "",
                "<style type=""text/css"">",
                "html, body, form ",
                "{",
                "height:100%;",
                "margin:0;",
                "padding:0;",
                "overflow:hidden;",
                "}",
                "",
                "#wrapper {",
                "width: 100%;",
                "height: 100%;",
                "margin: auto;",
                "position: relative;",
                "}",
                "",
                "#content {",
                "position:absolute;",
                "bottom: 40px !important;",
                "width:100%;",
                "overflow: none;",
                "}",
                "",
                "#footer {",
                "height: 40px !important;",
                "width:100%;",
                "position:absolute;",
                "bottom:0;",
                "color: #fff;",
                "}   ",
                "        ",
                "</style>",
                "<script type=""text/javascript"">",
                "",
                "    function pageLoad() {",
                "",
                "        //Resize the header based on logo size",
                "        resizeHeader();",
                "    }",
                "",
                "    //The following function will resize the height of the header based on the logo size, and also position the various text items at the bottom of the logo",
                "    function resizeHeader() {",
                "",
                "        //Set the css top property for Content to be the same as the header height",
                "        var contentTop = parseInt($(""#header"").css(""height""));",
                "        $(""#content"").css(""top"", contentTop);",
                "",
                "        //Set the width of the TD the logo sits in, so that the following TD is left aligned to it",
                "        $(""#logoTD"").css(""width"", $(""#PasswordstateLogo"").width());",
                "    }",
                "</script>",
                ""
            }
            ' Joining with CRLF makes the empty first and last elements a leading and trailing
            ' line break around the style and script block.
            Return New LiteralControl(String.Join(vbCrLf, lines))
        End Function

        ''' <summary>
        ''' Children render in the order they are added, so the title comes before litHead, and the
        ''' CSS from Page_Load follows the stylesheet link. The empty HtmlTitle is what Page.Title
        ''' fills in Page_Load.
        ''' </summary>
        Private Function BuildHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(Me.BuildFaviconLink())
            parser.AddParsedSubObject(Me.BuildStylesheetLink())
            parser.AddParsedSubObject(Me.BuildScriptLiteral())
            parser.AddParsedSubObject(Me.BuildTitle())
            parser.AddParsedSubObject(Me.BuildLitHead())
            parser.AddParsedSubObject(Me.BuildStyleLiteral())
            Return head
        End Function

        Private Function BuildBodyStartLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "<body class=""PageBackground"">" & vbCrLf)
        End Function

        Private Function BuildRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim manager As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = manager
            manager.ID = "RadScriptManager1"
            manager.AsyncPostBackTimeout = 3600
            Return manager
        End Function

        Private Function BuildPasswordstateLogo() As HtmlImage
            Dim logo As New HtmlImage()
            PasswordstateLogo = logo
            logo.ID = "PasswordstateLogo"
            ' This is only the default source, because Page_Load overwrites the src attribute with
            ' either the custom logo path or the same default.
            logo.Src = "/images/logos/passwordstate_logo.png"
            logo.Alt = "Passwordstate Home Page"
            DirectCast(logo, IAttributeAccessor).SetAttribute("style", "float: left; border-style: none; margin-left: -3px; padding-right: 10px;")
            Return logo
        End Function

        Private Function BuildImage2() As Image
            Dim errorImage As New Image()
            Image2 = errorImage
            ' The skin is applied before ID, ImageUrl and ImageAlign are set, so those explicit
            ' values override any the skin sets.
            errorImage.ApplyStyleSheetSkin(Me)
            errorImage.ID = "Image2"
            errorImage.ImageUrl = "~/images/black-error-16.png"
            errorImage.ImageAlign = ImageAlign.Baseline
            Return errorImage
        End Function

        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(Me.BuildRadScriptManager1())
            parser.AddParsedSubObject(Me.BuildPasswordstateLogo())
            parser.AddParsedSubObject(Me.BuildImage2())
            ' With a render delegate, the form no longer renders its children in sequence.
            ' RenderForm1 instead reaches them by index, and those indexes depend on the add order
            ' above: 0 is the script manager, 1 the logo and 2 the error image.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.RenderForm1))
            Return form
        End Function

        Private Sub RenderForm1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "    ")
            parameterContainer.Controls(0).RenderControl(writer)
            ' Each slice starts where the previous one ended: 0 plus 468 gives 468, 468 plus 602
            ' gives 1070, and 1070 plus 685 ends at 1755, so changing one length shifts every
            ' later offset.
            Me.WriteUTF8ResourceString(writer, 0, 468, True)
            parameterContainer.Controls(1).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 468, 602, True)
            parameterContainer.Controls(2).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 1070, 685, True)
            ' HtmlEncode on the session value makes any markup in the returned NameID show as
            ' text, and a missing session value encodes to an empty string.
            Response.Write(HttpUtility.HtmlEncode(Session("ReturnedSAMLNameID")))
            writer.Write(vbCrLf & "                    <br /><br /><br />" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf)
        End Sub

        Private Function BuildHtmlEndLiteral() As LiteralControl
            Return New LiteralControl("            " & vbCrLf & "</body>" & vbCrLf & "</html>")
        End Function

        Private Sub BuildControlTree(ByVal ctrl As error_samlusernotfound_aspx)
            ' View state is always encrypted for this page, and the culture is initialized before
            ' any child control is created.
            ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            Me.InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.BuildHtmlStartLiteral())
            parser.AddParsedSubObject(Me.BuildHead1())
            parser.AddParsedSubObject(Me.BuildBodyStartLiteral())
            parser.AddParsedSubObject(Me.BuildForm1())
            parser.AddParsedSubObject(Me.BuildHtmlEndLiteral())
        End Sub

        ''' <summary>
        ''' The string resource pointer is set before the tree is built so that RenderForm1 can
        ''' later read its slices. ValidateInput then turns on request validation for form, query
        ''' string and cookie values when they are next read.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            Me.BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1667421360
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
