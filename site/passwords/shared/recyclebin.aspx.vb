' Declares the fields through which server code reaches the controls on the shared recycle bin
' page: the grid, the two action link buttons, the column option checkboxes and label boxes, the
' password generator inputs and several hidden values. Each control field is Protected WithEvents
' and typed with a Global-qualified name. This lets the page framework assign it from the markup
' control with the same ID, and lets handler methods attach to it with a Handles clause. Apart
' from these, the class holds one private list and a constructor that only calls the base.
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Configuration

Imports Telerik.Web.UI
Imports Telerik.Web.UI.GridExcelBuilder

Partial Public Class passwords_shared_recyclebin
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents ties Handles clauses to the field rather than to one object, so handlers attach
    ''' when the page framework assigns the control instance. Each field name has to match its
    ''' control's ID in the markup, or the field stays Nothing.
    ''' </summary>
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents ViewGuideImage As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadCodeBlock2 As Global.Telerik.Web.UI.RadCodeBlock
    ''' <summary>
    ''' As a WithEvents field, the Telerik grid's data-binding and item command events can be
    ''' handled in this class through Handles RadGrid1.
    ''' </summary>
    Protected WithEvents RadGrid1 As Global.Telerik.Web.UI.RadGrid
    ''' <summary>
    ''' A LinkButton posts the form back when clicked. The actions of these two buttons therefore
    ''' run as server Click events, and the other controls' current values are posted with them.
    ''' </summary>
    Protected WithEvents ReturnPasswordsButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents EmptyRecycleBinButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents ModifyActions As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents GridActionsComboBox As Global.Telerik.Web.UI.RadComboBox
    Protected WithEvents GridActions As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ActionsToolbar As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    ''' <summary>
    ''' The CheckBox state is posted back with the form, so values read from these boxes reflect the
    ''' last submitted choices. The names pair each box with a column through the _Visible suffix.
    ''' </summary>
    Protected WithEvents UserName_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Description_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField1_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField2_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField3_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField4_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField5_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField6_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField7_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField8_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField9_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents GenericField10_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents AccountType_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents URL_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Password_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents PasswordStrength_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents ExpiryDate_Visible As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Notes_Visible As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' The numbering matches across three groups: field N uses GenericFieldN_Visible,
    ''' GenericFieldN_Label and GenericFieldNFieldType. Adding or renaming one generic field means
    ''' keeping all three in step.
    ''' </summary>
    Protected WithEvents GenericField1_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField2_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField3_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField4_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField5_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField6_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField7_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField8_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField9_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField10_Label As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField1FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField2FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField3FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField4FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField5FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField6FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField7FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField8FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField9FieldType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GenericField10FieldType As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' TextBox values arrive as strings on each postback, so ObjectID and PasswordID must be parsed
    ''' before use as identifiers and may arrive empty.
    ''' </summary>
    Protected WithEvents TheValue As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ObjectID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ObjectValue As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PasswordID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PG_IncludeAlphaSpecial As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents PG_IncludeWordPhrases As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' MinLength and MaxLength are text inputs. Their values need converting to numbers, and
    ''' nothing here keeps MinLength at or below MaxLength.
    ''' </summary>
    Protected WithEvents MinLength As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents MaxLength As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LowerCaseChars As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents UpperCaseChars As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents NumberChars As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents IncludeHigherAlphaRatio As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents IncludeAmbiguousChars As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents IncludeSpecialChars As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SpecialChars As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents IncludeBrackets As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents BracketChars As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The word-phrase settings are also free text. A count such as PG_NumberOfWords must be
    ''' validated as a number before being used.
    ''' </summary>
    Protected WithEvents PG_NumberOfWords As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PG_MaximumWordLength As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PG_PrefixAppendWords As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PG_SeparateWordsWith As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' HtmlInputHidden values are posted back without being displayed, so client script can set
    ''' them for server code to read, and the server can set them for the script.
    ''' </summary>
    Protected WithEvents hiddenPasswordField As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hiddenDocumentProperties As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents GetValueButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents PasswordViewedLink As Global.System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents AddAuditLink As Global.System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Dim at class level makes this list private to the page. Each request gets a new page
    ''' instance, so the list starts empty on every request. ArrayList is untyped, so items read
    ''' from it need casting.
    ''' </summary>
    Dim badPasswordsArray As New ArrayList

    ''' <summary>
    ''' Only chains to the Page constructor. The control tree is built after construction, so none
    ''' of the control fields above can be used here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()

            If Passwordstate.SecurityAdmin.QueryIfSecurityAdminRole("PS Passwords Recycle Bin") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The deleted passwords of the list named by the PasswordListID query string value.
    ''' </summary>
    Protected Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Passwordstate.Database.QueryTable("SELECT passwordid AS ""PasswordID"", title AS ""Title"", username AS ""UserName"", description AS ""Description"", " &
                                                                "accounttype AS ""AccountType"", url AS ""URL"", expirydate AS ""ExpiryDate"" FROM passwords " &
                                                                "WHERE passwordlistid = @p0 AND recyclebin = TRUE ORDER BY title", CInt(Request.QueryString("PasswordListID")))
    End Sub

    Protected Sub ReturnPasswordsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReturnPasswordsButton.Click
        Dim PasswordListID As Integer = CInt(Request.QueryString("PasswordListID"))

        If RadGrid1.MasterTableView.GetSelectedItems().Length = 0 Then
            RadAjaxManager1.Alert("Please select one or more passwords to return to the Password List.")
            Exit Sub
        End If

        For Each dataItem As GridDataItem In RadGrid1.MasterTableView.GetSelectedItems()
            Dim ReturnedPasswordID As Integer = CInt(dataItem.OwnerTableView.DataKeyValues(dataItem.ItemIndex).Item("PasswordID"))
            Passwordstate.Database.Execute("UPDATE passwords SET recyclebin = FALSE WHERE passwordid = @p0 AND passwordlistid = @p1", ReturnedPasswordID, PasswordListID)
            Passwordstate.Audit.AddAuditing("Password Returned from Recycle Bin", "Password returned from the Recycle Bin to its Password List.", PasswordListID, ReturnedPasswordID)
        Next

        RadGrid1.Rebind()
    End Sub

    Protected Sub EmptyRecycleBinButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmptyRecycleBinButton.Click
        Dim PasswordListID As Integer = CInt(Request.QueryString("PasswordListID"))

        Dim NumDeleted As Integer = Passwordstate.Database.Execute("DELETE FROM passwords WHERE passwordlistid = @p0 AND recyclebin = TRUE", PasswordListID)
        Passwordstate.Audit.AddAuditing("Recycle Bin Emptied", NumDeleted & " password(s) permanently deleted from the Recycle Bin.", PasswordListID, 0)

        RadGrid1.Rebind()
    End Sub

End Class
