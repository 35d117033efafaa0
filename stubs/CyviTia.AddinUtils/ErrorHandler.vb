' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (ErrorHandler): logs an error,
' writes the log and tells the user; deals with a broken user.config file.
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace CyviTia.AddinUtils

    Public NotInheritable Class ErrorHandler

        Private Sub New()
        End Sub

        ''' <summary>The mail being worked on, named in the log when an error happens meanwhile.</summary>
        Public Shared Property MailItem As Outlook.MailItem

        ''' <summary>Logs the error (where it happened and any details), writes the log file and shows the user a message.</summary>
        Public Shared Sub Handle(ByVal ex As Exception, Optional ByVal context As String = "", Optional ByVal details As String = "")
            If MailItem IsNot Nothing Then
                Try
                    details = String.Concat(details, If(String.IsNullOrEmpty(details), "", "; "), "Mail: ", MailItem.Subject)
                Catch
                End Try
            End If
            Try
                Log.Error(ex, context, details)
            Catch
            End Try

            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Sorry, " & Info.ProductName & " met a problem" & If(String.IsNullOrEmpty(context.Trim), ".", " (" & context.Trim & ")."))
            sb.AppendLine()
            sb.AppendLine(ex.Message)
            sb.AppendLine()
            sb.AppendLine("The details have been written to the log file:")
            sb.AppendLine(Log.FilePath)
            MessageBox.Show(sb.ToString, Info.ProductName & " error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>The path of the user.config file named by a configuration error, or empty when none is named.</summary>
        Public Shared Function UserConfigPathFromErrorMessage(ByVal ex As System.Configuration.ConfigurationException) As String
            Dim e As Exception = ex
            While e IsNot Nothing
                Dim configException = TryCast(e, System.Configuration.ConfigurationException)
                If configException IsNot Nothing AndAlso Not String.IsNullOrEmpty(configException.Filename) Then
                    Return configException.Filename
                End If
                ' The message ends with "(<path> line <n>)" when the file could not be read.
                Dim found = System.Text.RegularExpressions.Regex.Match(e.Message, "\((?<path>[^()]*user\.config) line \d+\)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If found.Success Then Return found.Groups("path").Value
                e = e.InnerException
            End While
            Return String.Empty
        End Function

        ''' <summary>
        ''' Deletes the broken user.config named by the error and asks the user to restart Outlook; returns True when
        ''' that was done, so a restart is needed. Otherwise the error is handled as any other and False returned.
        ''' </summary>
        Public Shared Function HandlingConfigErrorRequiresRestart(ByVal ex As System.Configuration.ConfigurationException) As Boolean
            Dim configFilePath As String = UserConfigPathFromErrorMessage(ex)
            If String.IsNullOrEmpty(configFilePath) OrElse Not IO.File.Exists(configFilePath) Then
                Handle(ex, "Reading user settings")
                Return False
            End If
            Log.Error(ex, "Broken user settings file", configFilePath)
            IO.File.Delete(configFilePath)
            Log.Record("Deleted " & configFilePath)
            Log.WriteToFile()
            MessageBox.Show("Your " & Info.ProductName & " settings file was damaged and has been deleted, so your options are back to their defaults." &
                            vbNewLine & vbNewLine & "Please restart Outlook.", Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End Function

    End Class

End Namespace
