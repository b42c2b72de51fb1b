' The audit log (table auditing): each row holds the activity, its text, the session's user, the
' visitor's address and the password list and password it concerns (0 for none).
Namespace Passwordstate

    Public Module Audit

        Public Sub AddAuditing(ByVal activityType As String, ByVal description As String, ByVal passwordListID As Integer, ByVal passwordID As Integer)
            Execute("INSERT INTO auditing (activitytype, description, userid, ipaddress, passwordlistid, passwordid) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                    activityType, description, Convert.ToString(System.Web.HttpContext.Current.Session("UserID")), GetIPAddress(), passwordListID, passwordID)
        End Sub

    End Module

End Namespace
