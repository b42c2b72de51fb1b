' Sign-in alerts. There is no mail server here, so a failed sign-in alert is written to the
' failedloginalerts table for the administrators to read.
Namespace Passwordstate

    Public Module Authenticate

        Public Sub SendFailedLoginAttemptAlert(ByVal userID As String, ByVal authenticationMethod As String)
            Execute("INSERT INTO failedloginalerts (userid, authenticationmethod, ipaddress) VALUES (@p0, @p1, @p2)",
                    If(userID, ""), authenticationMethod, GetIPAddress())
        End Sub

    End Module

End Namespace
