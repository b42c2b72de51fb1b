' System settings the pages need in the session.
Namespace Passwordstate

    Public Module SystemSetting

        ''' <summary>
        ''' Puts the remote session gateway's host name, port and recordings folder into
        ''' Session("GatewayHostName"), Session("GatewayPort") and Session("RecordingsFolder").
        ''' </summary>
        Public Sub QueryRemoteSessionLauncherGatewaySettings()
            Dim session As System.Web.SessionState.HttpSessionState = System.Web.HttpContext.Current.Session
            For Each row As DataRow In QueryTable("SELECT gatewayhostname, gatewayport, recordingsfolder FROM settings").Rows
                session("GatewayHostName") = row("gatewayhostname").ToString
                session("GatewayPort") = row("gatewayport").ToString
                session("RecordingsFolder") = row("recordingsfolder").ToString
            Next
        End Sub

    End Module

End Namespace
