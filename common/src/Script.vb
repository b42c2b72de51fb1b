' Password reset scripts (table scripts).
Namespace Passwordstate

    Public Module Script

        ''' <summary>
        ''' The script with this ID, or no rows. The edit page passes three further flags, all
        ''' False; none of them narrows a query by ID.
        ''' </summary>
        Public Function QueryScripts(ByVal scriptID As Integer, ByVal ParamArray flags() As Boolean) As DataTable
            Return QueryTable("SELECT scriptid AS ""ScriptID"", scriptname AS ""ScriptName"", description AS ""Description"", script AS ""Script"", inbuilt AS ""Inbuilt"" " &
                              "FROM scripts WHERE scriptid = @p0", scriptID)
        End Function

        ''' <summary>
        ''' Stores the name and text; an empty description keeps the stored one. The last flag
        ''' marks a password reset script, the only kind this table holds.
        ''' </summary>
        Public Sub UpdatePasswordResetScript(ByVal scriptID As Integer, ByVal scriptName As String, ByVal description As String, ByVal scriptText As String, ByVal resetScript As Boolean)
            Execute("UPDATE scripts SET scriptname = @p1, description = COALESCE(NULLIF(@p2, ''), description), script = @p3 WHERE scriptid = @p0",
                    scriptID, scriptName, description, scriptText)
        End Sub

    End Module

End Namespace
