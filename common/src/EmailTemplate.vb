' Email notification groups (table emailnotificationgroups).
Namespace Passwordstate

    Public Module EmailTemplate

        ''' <summary>
        ''' Groups whose name contains the filter text, by name; "" gives every group.
        ''' </summary>
        Public Function QueryEmailNotificationGroups(ByVal filter As String) As DataTable
            Return QueryTable("SELECT emailnotificationgroupid AS ""EmailNotificationGroupID"", groupname AS ""GroupName"", description AS ""Description"" " &
                              "FROM emailnotificationgroups WHERE strpos(lower(groupname), lower(@p0)) > 0 OR @p0 = '' ORDER BY groupname", If(filter, ""))
        End Function

        Public Sub DeleteEmailNotificationGroup(ByVal emailNotificationGroupID As Integer)
            Execute("DELETE FROM emailnotificationgroups WHERE emailnotificationgroupid = @p0", emailNotificationGroupID)
        End Sub

    End Module

End Namespace
