' Security administrator roles of the signed-in user (table securityadminroles).
Namespace Passwordstate

    Public Module SecurityAdmin

        ''' <summary>
        ''' True when a row pairs the session's user with the role name. With no signed-in user the
        ''' user ID sent is "".
        ''' </summary>
        Public Function QueryIfSecurityAdminRole(ByVal roleName As String) As Boolean
            Return QueryTable("SELECT 1 FROM securityadminroles WHERE userid = @p0 AND rolename = @p1",
                              Convert.ToString(System.Web.HttpContext.Current.Session("UserID")), roleName).Rows.Count > 0
        End Function

    End Module

End Namespace
