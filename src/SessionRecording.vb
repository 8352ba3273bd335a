Namespace Passwordstate

    Public Module SessionRecording

        Public Sub EndAllInProgressSessionRecordingsForUser()
            ' Closes only this user's recordings that still lack an EndTime, stamping local time
            ' as text; other users' recordings stay open.
            ExecuteData("UPDATE SessionRecordings SET EndTime = @EndTime WHERE UserID = @UserID AND EndTime IS NULL",
                        "@EndTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), "@UserID", HttpContext.Current.Session("UserID"))
        End Sub

    End Module

End Namespace
