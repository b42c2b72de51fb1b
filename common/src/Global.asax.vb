' The site's application class (site/Global.asax). Session_Start fills the session values the pages
' read before anyone signs in from the settings table; the sign-in page later sets the user's own.
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Protected Sub Session_Start(ByVal sender As Object, ByVal e As System.EventArgs)
        Session("PageTitle") = ""
        Session("CustomLogoFileName") = ""
        Session("CultureInfo") = ""
        Session("UserCultureInfo") = ""
        Session("ScreenResolution") = ""
        Session("PassiveNode") = False
        Session("FIPSMode") = False
        For Each row As DataRow In Passwordstate.Database.QueryTable("SELECT pagetitle, customlogofilename, cultureinfo, screenresolution, passivenode, fipsmode FROM settings").Rows
            Session("PageTitle") = row("pagetitle").ToString
            Session("CustomLogoFileName") = row("customlogofilename").ToString
            Session("CultureInfo") = row("cultureinfo").ToString
            Session("ScreenResolution") = row("screenresolution").ToString
            Session("PassiveNode") = CBool(row("passivenode"))
            Session("FIPSMode") = CBool(row("fipsmode"))
        Next
    End Sub

End Class

Namespace ASP

    ' The application class under the name the compiled pages cast Context.ApplicationInstance to.
    Public Class global_asax
        Inherits Global.Global_asax
    End Class

End Namespace
