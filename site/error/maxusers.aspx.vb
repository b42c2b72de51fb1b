' On first load, writes the shared CSS into the head literal, then makes visible the one licence
' notice whose control name matches the LicenseType query value.
Imports Telerik.Web.UI
Imports Passwordstate

Public Partial Class error_maxusers
    Inherits System.Web.UI.Page

#Region "Standard Code for all Pages"

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

#End Region

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Everything below runs only on the first request, not on postbacks.
        If Not Page.IsPostBack Then

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()


            ' The three checks are independent, but at most one can match because the values
            ' differ; a missing or unrecognised LicenseType reveals no notice.
            If Request.QueryString("LicenseType") = "PasswordstateCALS" Then
                PasswordstateCALS.Visible = True
            End If

            If Request.QueryString("LicenseType") = "ResetPortalCALS" Then
                ResetPortalCALS.Visible = True
            End If

            If Request.QueryString("LicenseType") = "SiteLocationCALS" Then
                SiteLocationCALS.Visible = True
            End If
        End If

    End Sub

End Class
