' Helpers every page uses: the signed-in check, the site's styling block for the page head, the
' visitor's address, and the debug log.
Namespace Passwordstate

    Public Module Common

        ''' <summary>
        ''' Sends a visitor without a signed-in user in the session to the sign-in page, passing the
        ''' asking page's path as ReturnUrl so that the sign-in can lead back to it.
        ''' </summary>
        Public Sub QuerySessionStatus(ByVal pagePath As String)
            Dim context As System.Web.HttpContext = System.Web.HttpContext.Current
            If Convert.ToString(context.Session("UserID")) = "" Then
                context.Response.Redirect("/logins/temppincodead.aspx?ReturnUrl=" & System.Web.HttpUtility.UrlEncode(pagePath), True)
            End If
        End Sub

        ''' <summary>
        ''' The site's CSS styling setting as a style block for the head, or "" when none is set.
        ''' </summary>
        Public Function ReturnCSSStyling() As String
            Dim css As String = ""
            For Each row As DataRow In QueryTable("SELECT cssstyling FROM settings").Rows
                css = row("cssstyling").ToString
            Next
            If css = "" Then Return ""
            Return "<style type=""text/css"">" & Environment.NewLine & css & Environment.NewLine & "</style>"
        End Function

        Public Function GetIPAddress() As String
            Return System.Web.HttpContext.Current.Request.UserHostAddress
        End Function

        Public Sub AddDebugInfoData(ByVal debugType As String, ByVal debugText As String, ByVal debugLevel As String)
            Execute("INSERT INTO debuginfo (debugtype, debugtext, debuglevel, userid) VALUES (@p0, @p1, @p2, @p3)",
                    debugType, debugText, debugLevel, Convert.ToString(System.Web.HttpContext.Current.Session("UserID")))
        End Sub

    End Module

End Namespace
