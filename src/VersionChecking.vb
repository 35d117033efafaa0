' Checks a web service for a newer product version at most once per session and, if the user
' agrees after being alerted, opens the download page. StartCheckForNewVersion sends the request,
' and WebVersionServiceCallback handles the reply.
Imports CyviTia.AddinUtils
Imports PrintJust1.PP1WebService

Module VersionChecking

    Friend Sub CheckForNewVersionAndShowMessageTheFirstTimeEachIsAvailble()
        ' This value persists across calls. It is set only after the prohibition test, so calls
        ' made while prohibited return early without marking the check done.
        Static alreadyChecked As Boolean
        If oLicence.UpdateMessagesProhibited Then Exit Sub
        If alreadyChecked Then Exit Sub
        If Not oLicence.UpdateMessagesProhibited AndAlso RegManager.CheckingForNewVersionIsEnabled() Then StartCheckForNewVersion()
        alreadyChecked = True
    End Sub

    Friend Sub StartCheckForNewVersion()
        If Not CheckForNewVersion.HasInternetConnection Then Exit Sub

        Using ws As New PP1Service

            ws.Proxy = System.Net.WebRequest.DefaultWebProxy()
            ' The request uses the system default proxy with the current user's credentials.
            ws.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            AddHandler ws.CurrentVersionCompleted, AddressOf WebVersionServiceCallback
            ws.CurrentVersionAsync(Info.ProductCode.ToLower)

        End Using

    End Sub

    Private Sub WebVersionServiceCallback(ByVal sender As Object, ByVal args As CurrentVersionCompletedEventArgs)
        Try
            Log.NewMethod("WebVersionServiceCallBack")
            Dim s = args.Result
            ' A null or empty result shows no prompt.
            If Not String.IsNullOrEmpty(s) AndAlso _
                    CheckForNewVersion.UserChoosesToViewDownloadPageHavingBeenAlertedToNewVersion(s.Trim()) Then Process.Start("https://www.downloads.example/Home/Download")
        Catch ex As Exception
            Log.Error(ex, "", "", False)
        Finally
            Log.EndMethod()
        End Try
    End Sub

End Module
