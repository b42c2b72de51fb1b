' Shows one licence row, chosen by the LicenseType query string value, in editable fields on the
' first request, after the session and security-administrator checks pass, and turns off saving
' when the session marks this server as the passive node. On save, a non-empty trial key must end
' with "=" and decrypt from Base64. Only then is the Client Access Licenses trial period updated,
' the "Trial Days" notifications deleted, the keys revalidated and the registration stored. With
' no trial key, type-specific steps run and the fields are registered directly. Each database
' write opens its own OLE DB connection, built by prefixing the SQLNCLI11 provider to the
' configured connection string.
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Globalization
Imports System.Web
Imports Telerik.Web.UI
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Passwordstate

Partial Public Class admin_licenses_edit
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading happens only on the first request, so on postback the boxes keep the values the
        ' user typed, which SaveButton_Click then reads.
        If Not Page.IsPostBack Then
            QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & ReturnCSSStyling()
            RegistrationName.Focus()

            ' Check if they're a security admin - if not, kick them out
            If QueryIfSecurityAdminRole("PS License Information") = False Then
                ' Passing True ends the response here, so none of the licence data is loaded for a
                ' user without the role.
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            Dim objDataTable As DataTable
            Dim objDataRow As DataRow
            Dim strSQL As String = ""

            objDataTable = New DataTable
            ' Each returned row overwrites the same fields, so if several rows match, the last one
            ' is shown; if none match, the fields stay empty.
            objDataTable = QueryLicenses(Request.QueryString("LicenseType"))
            For Each objDataRow In objDataTable.Rows
                LicenseType.Text = Server.HtmlEncode(objDataRow("LicenseType").ToString)
                RegistrationName.Text = Server.HtmlEncode(objDataRow("RegistrationName").ToString)
                ' A stored count of "0" is shown as the row's DisplayLabel text instead of a
                ' number.
                If objDataRow("NoLicenses").ToString = "0" Then
                    NoLicenses.Text = Server.HtmlEncode(objDataRow("DisplayLabel").ToString)
                Else
                    NoLicenses.Text = objDataRow("NoLicenses").ToString
                End If

                ' The trial key section appears only for a Client Access Licenses row whose count
                ' is exactly "5".
                If objDataRow("NoLicenses").ToString = "5" And objDataRow("LicenseType").ToString = "Client Access Licenses" Then
                    TrialLicenseKey.Visible = True
                End If

                If objDataRow("SupportExpires").ToString = "" Then
                    SupportExpires.Text = "Not Applicable"
                Else
                    Dim objDateTimeFormat As DateTimeFormatInfo
                    objDateTimeFormat = New CultureInfo(Session("CultureInfo").ToString, False).DateTimeFormat
                    SupportExpires.Text = objDataRow("SupportExpires").ToString
                End If
                RegistrationKey.Text = objDataRow("RegistrationKey").ToString
                ' Only these three types, and a High Availability row named "" or "Trial License",
                ' keep the expiry box editable; every other type disables it. For these types the
                ' raw value is copied again, so an empty expiry replaces "Not Applicable" with "".
                If objDataRow("LicenseType") = "Annual Support" Or objDataRow("LicenseType") = "Password Reset Portal" Or objDataRow("LicenseType") = "Remote Site Locations" Then
                    SupportExpires.Text = objDataRow("SupportExpires").ToString
                ElseIf objDataRow("LicenseType") = "High Availability" And (RegistrationName.Text = "" Or RegistrationName.Text = "Trial License") Then
                    SupportExpires.Text = objDataRow("SupportExpires").ToString
                    HATrialAlert.Visible = True
                Else
                    SupportExpires.Enabled = False
                End If
            Next
            objDataTable.Dispose()

            ' Disable Save button if on NLB passive server
            If Session("PassiveNode") = True Then
                SaveButton.Enabled = False
                SaveButton.OnClientClick = Nothing
                SaveButton.CssClass = "stLink2_Disabled"
            End If
        End If
    End Sub

    Protected Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' A filled trial key takes the trial-extension path; otherwise the fields are saved as
        ' typed.
        If TrialKey.Text <> "" Then
            Dim lastChar As String = ""
            ' This is a quick format check: "abc=" passes on to decryption, while "abc" is
            ' rejected with an alert and nothing is saved.
            lastChar = TrialKey.Text.Chars(TrialKey.Text.Length - 1)

            If lastChar <> "=" Then
                RadAjaxManager1.Alert("It appears the License Key you've entered to Extend the Trial of Passwordstate is invalid. Please check your key and try again.")
            Else
                ' The trial period is written before the keys are revalidated and the registration
                ' is stored, so both later steps see the extended trial.
                If ValidateTrialKeyExtension() = True Then
                    ExtendTrial()
                    ValidateLicenseKeys()
                    RegisterPasswordstate(Trim(LicenseType.Text), Trim(RegistrationName.Text), Trim(NoLicenses.Text), Trim(SupportExpires.Text), Trim(RegistrationKey.Text), False)
                Else
                    RadAjaxManager1.Alert("It appears the Trial Key is not in a valid format. Please contact Fabrikam Software for further assistance.")
                End If
            End If
        Else
            ' Password Reset Portal and Remote Site Locations run their key validation before
            ' registering, and Annual Support deletes the "Maintenance" notifications.
            If Request.QueryString("LicenseType") = "Password Reset Portal" Then
                Dim _retValue As Integer = PasswordResetPortal.License.ValidateLicenseKey()
            End If

            If Request.QueryString("LicenseType") = "Remote Site Locations" Then
                Dim _retValue As Integer = ValidateRemoteSiteLicenseKey()
            End If

            If Request.QueryString("LicenseType") = "Annual Support" Then
                ClearNotifications("Maintenance")
            End If

            RegisterPasswordstate(Trim(LicenseType.Text), Trim(RegistrationName.Text), Trim(NoLicenses.Text), Trim(SupportExpires.Text), Trim(RegistrationKey.Text), False)

        End If
    End Sub

    Protected Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Response.Redirect("/admin/licenses/default.aspx")
    End Sub

    Sub ExtendTrial()
        ' Local variables
        Dim strSQL As String = ""
        Dim strResults As String = ""
        Dim objValue As Object = Nothing

        Try
            Dim numAffected As Int32
            ' The connection is disposed only on success; on an exception it is left to the catch
            ' block's logging path.
            Dim oleDBConnection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            Dim oleDBCommand As OleDbCommand

            ' Only the Client Access Licenses row is changed, and the key text itself is stored as
            ' TrialPeriod through a parameter.
            strSQL = "UPDATE [Licenses] SET TrialPeriod = ? "
            strSQL &= "WHERE (LicenseType = 'Client Access Licenses')"

            oleDBCommand = New OleDbCommand(strSQL, oleDBConnection)
            oleDBCommand.Parameters.AddWithValue("TrialPeriod", TrialKey.Text)

            oleDBConnection.Open()
            numAffected = oleDBCommand.ExecuteNonQuery()
            oleDBCommand.Dispose()
            oleDBConnection.Dispose()

            ' This runs only if the update did not throw. A failure is recorded in the session and
            ' the debug table instead of being shown to the user.
            ClearNotifications("Trial Days")

        Catch ex As Exception
            ' Send Error Info to debug table
            HttpContext.Current.Session.Item("ErrorCode") = ex.Message.ToString
            HttpContext.Current.Session.Item("stacktrace") = ex.StackTrace.ToString
            AddDebugInfoData("General Error", "Error Code = " & ex.Message.ToString & ", StackTrace = " & ex.StackTrace.ToString, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' Returns True when Base64 decoding and decryption both finish without an exception; any
    ''' exception gives False.
    ''' </summary>
    Function ValidateTrialKeyExtension() As Boolean
        Dim blnRetValue As Boolean = False

        Try
            Dim regkey_bytes As Byte()
            Dim objValue As Object = Nothing
            regkey_bytes = Convert.FromBase64String(TrialKey.Text)
            ' The session's FIPSMode flag selects which decryption routine tests the key.
            If HttpContext.Current.Session("FIPSMode") = True Then
                objValue = DecryptRegKey_FIPS_Test(regkey_bytes)
            Else
                objValue = DecryptRegKey_Test(regkey_bytes)
            End If

            blnRetValue = True

        Catch ex As Exception
            blnRetValue = False
            Return blnRetValue
        End Try

        Return blnRetValue
    End Function

    ''' <summary>
    ''' Deletes every notification of the given type. There is no Try block, so errors reach the
    ''' caller: ExtendTrial catches them, but the Annual Support path in SaveButton_Click does not.
    ''' </summary>
    Sub ClearNotifications(ByVal NotificationType As String)
        ' Local variables
        Dim strSQL As String = ""
        Dim strResults As String = ""
        Dim oleDBConnection As OleDbConnection
        Dim oleDbCommand As OleDbCommand
        Dim intNumAffected As Int32 = 0

        oleDBConnection = New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
        strSQL = "DELETE FROM [Notifications] WHERE NotificationType = ?"

        oleDbCommand = New OleDbCommand(strSQL, oleDBConnection)
        oleDbCommand.Parameters.AddWithValue("NotificationType", NotificationType)

        oleDBConnection.Open()
        intNumAffected = oleDbCommand.ExecuteNonQuery()
        oleDBConnection.Close()
        oleDbCommand.Dispose()
        oleDBConnection.Dispose()

    End Sub

End Class
