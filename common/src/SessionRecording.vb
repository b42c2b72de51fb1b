' Recorded remote sessions (table sessionrecordings); each row names its file in the recordings
' folder of the gateway settings.
Namespace Passwordstate

    Public Module SessionRecording

        ''' <summary>
        ''' Recordings whose host name or user ID contains the filter text, newest first; "" gives
        ''' every recording.
        ''' </summary>
        Public Function QuerySessionRecordings(ByVal filter As String) As DataTable
            Return QueryTable("SELECT sessionrecordingid AS ""SessionRecordingID"", hostname AS ""HostName"", userid AS ""UserID"", starttime AS ""StartTime"", " &
                              "recordingfile AS ""RecordingFile"", complete AS ""Complete"" FROM sessionrecordings " &
                              "WHERE @p0 = '' OR strpos(lower(hostname || ' ' || userid), lower(@p0)) > 0 ORDER BY starttime DESC", If(filter, ""))
        End Function

        Public Sub MarkSessionRecordingComplete(ByVal sessionRecordingID As Integer)
            Execute("UPDATE sessionrecordings SET complete = TRUE WHERE sessionrecordingid = @p0", sessionRecordingID)
        End Sub

        ''' <summary>
        ''' Deletes the recording's file and then its row, and answers True. With no such row or no
        ''' such file it changes nothing and answers False. A file in use throws, for the caller.
        ''' </summary>
        Public Function DeleteSessionRecording(ByVal sessionRecordingID As Integer) As Boolean
            Dim dt As DataTable = QueryTable("SELECT s.recordingfile, g.recordingsfolder FROM sessionrecordings s CROSS JOIN settings g WHERE s.sessionrecordingid = @p0", sessionRecordingID)
            If dt.Rows.Count = 0 Then Return False
            Dim file As String = IO.Path.Combine(dt.Rows(0)("recordingsfolder").ToString, dt.Rows(0)("recordingfile").ToString)
            If dt.Rows(0)("recordingfile").ToString = "" OrElse Not IO.File.Exists(file) Then Return False
            IO.File.Delete(file)
            Execute("DELETE FROM sessionrecordings WHERE sessionrecordingid = @p0", sessionRecordingID)
            Return True
        End Function

    End Module

End Namespace
