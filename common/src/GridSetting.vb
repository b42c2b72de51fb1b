' The signed-in user's page size per grid and screen resolution (table gridsettings); a stored
' size of 0 means paging is off.
Namespace Passwordstate

    Public Module GridSetting

        ''' <summary>
        ''' Looks up the session user's page size for this grid and screen resolution, and sets it
        ''' on the grid. A Nothing resolution is looked up as "", the same value the save stores. If
        ''' no row exists, the grid keeps its own paging. The ON CONFLICT key of the save means at
        ''' most one row can match.
        ''' </summary>
        Public Sub LoadGridSettings(ByVal gridName As String, ByVal screenResolution As String, ByVal grid As Telerik.Web.UI.RadGrid)
            For Each row As DataRow In QueryTable("SELECT pagesize FROM gridsettings WHERE userid = @p0 AND gridname = @p1 AND screenresolution = @p2",
                                                  UserID(), gridName, If(screenResolution, "")).Rows
                If CInt(row("pagesize")) = 0 Then
                    grid.AllowPaging = False
                Else
                    grid.AllowPaging = True
                    grid.PageSize = CInt(row("pagesize"))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Upserts one row per user, grid and resolution. Saving 25 and then 0 for the same key
        ''' leaves 0, which turns paging off on the next load. The grid argument is not read here.
        ''' </summary>
        Public Sub SaveGridSettings(ByVal gridName As String, ByVal screenResolution As String, ByVal grid As Telerik.Web.UI.RadGrid, ByVal pageSize As Integer)
            Execute("INSERT INTO gridsettings (userid, gridname, screenresolution, pagesize) VALUES (@p0, @p1, @p2, @p3) " &
                    "ON CONFLICT (userid, gridname, screenresolution) DO UPDATE SET pagesize = EXCLUDED.pagesize",
                    UserID(), gridName, If(screenResolution, ""), pageSize)
        End Sub

        ''' <summary>
        ''' With no signed-in user the session value is missing and this gives "".
        ''' </summary>
        Private Function UserID() As String
            Return Convert.ToString(System.Web.HttpContext.Current.Session("UserID"))
        End Function

    End Module

End Namespace
