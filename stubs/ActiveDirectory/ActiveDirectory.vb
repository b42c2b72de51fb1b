' Stand-in for the Active Directory password check, a sign-in service that is not here: the
' directory password is the one held for the user in the local database (users.adpassword).
Namespace ActiveDirectory

    Public Module DirectoryAuthentication

        Public Function ValidateUser(ByVal userID As String, ByVal password As String) As Boolean
            Return Passwordstate.Database.QueryTable("SELECT 1 FROM users WHERE userid = @p0 AND adpassword = @p1", userID, password).Rows.Count > 0
        End Function

    End Module

End Namespace
