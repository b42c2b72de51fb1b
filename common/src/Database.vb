' Runs the site's SQL against its PostgreSQL database, named PasswordstateConnectionString in
' web.config. Values go in as parameters @p0, @p1 ... in the order given; Nothing goes in as NULL.
' On a database error the message is kept in Session("SQLException") and the visitor is sent to
' the database error page; that page itself gets empty results instead, so it cannot loop.
Namespace Passwordstate

    Public Module Database

        Public Function QueryTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Run(sql, values, Function(command) New Npgsql.NpgsqlDataAdapter(command).Fill(dt))
            Return dt
        End Function

        Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Return Run(sql, values, Function(command) command.ExecuteNonQuery())
        End Function

        Private Function Run(ByVal sql As String, ByVal values() As Object, ByVal work As Func(Of Npgsql.NpgsqlCommand, Integer)) As Integer
            Try
                Using connection As New Npgsql.NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString),
                      command As New Npgsql.NpgsqlCommand(sql, connection)
                    For i As Integer = 0 To values.Length - 1
                        command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                    Next
                    connection.Open()
                    Return work(command)
                End Using
            Catch ex As Npgsql.NpgsqlException
                Dim context As System.Web.HttpContext = System.Web.HttpContext.Current
                context.Session("SQLException") = ex.Message
                If Not context.Request.Path.EndsWith("/error/dbconnectivityerror3.aspx", StringComparison.OrdinalIgnoreCase) Then
                    context.Response.Redirect("/error/dbconnectivityerror3.aspx", True)
                End If
                Return 0
            End Try
        End Function

    End Module

End Namespace
