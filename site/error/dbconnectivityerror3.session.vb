' The page shows Session("SQLException"), so its handler needs the session.
Partial Class error_dbconnectivityerror3
    Implements System.Web.SessionState.IRequiresSessionState
End Class
