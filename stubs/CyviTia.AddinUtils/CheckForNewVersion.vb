' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (CheckForNewVersion): whether
' the machine is on a network, and the one-time alert about a newer version published on the web.

Namespace CyviTia.AddinUtils

    Public NotInheritable Class CheckForNewVersion

        Private Sub New()
        End Sub

        ' The last newer version the user was told about, kept with the product's registry values.
        Private Const LastNewVersionReportedValueName As String = "LastNewVersionNumberReportedFromWeb"

        ''' <summary>True when a network connection is up.</summary>
        Public Shared Function HasInternetConnection() As Boolean
            Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        End Function

        ''' <summary>
        ''' When the version published on the web is newer than this product's and the user has not been told
        ''' about it before, tells the user and returns True if they choose to view the download page.
        ''' </summary>
        Public Shared Function UserChoosesToViewDownloadPageHavingBeenAlertedToNewVersion(ByVal webVersion As String) As Boolean
            Dim newVersion As Version = Nothing
            If Not Version.TryParse(webVersion, newVersion) Then
                Log.Record("Version from the web not understood: " & webVersion)
                Return False
            End If
            Log.Record("Version on the web: " & newVersion.ToString & ", this version: " & Info.ProductVersion.ToString)
            If newVersion <= Info.ProductVersion Then Return False
            If RegManager.Read(LastNewVersionReportedValueName) = newVersion.ToString Then Return False

            RegManager.Write(LastNewVersionReportedValueName, newVersion.ToString)
            Dim message As String = String.Format("Version {0} of {1} is available (you have version {2}).{3}{3}Would you like to view the download page?",
                                                  newVersion, Info.ProductName, Info.ProductVersion, vbNewLine)
            Return System.Windows.Forms.MessageBox.Show(message, Info.ProductName & " - new version",
                                                        System.Windows.Forms.MessageBoxButtons.YesNo,
                                                        System.Windows.Forms.MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes
        End Function

    End Class

End Namespace
