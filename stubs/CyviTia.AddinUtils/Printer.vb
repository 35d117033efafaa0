' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (Printer): the default printer,
' which on these machines is CUPS's. It is changed with "lpoptions -d NAME" and changed back
' afterwards. Mono's System.Drawing.Printing keeps the default it read first; reading
' PrinterSettings.InstalledPrinters makes it read CUPS again, so every New PrinterSettings in
' this process then has the current default.
Imports System.Drawing.Printing

Namespace CyviTia.AddinUtils

    Public NotInheritable Class Printer

        Private Sub New()
        End Sub

        ' A company (network manager) may set this to "true" to keep users on their default printer.
        Private Const BlockChangeOfPrinterValueName As String = "BlockChangeOfPrinter"

        ' The default printer before SetWindowsDefaultPrinter changed it; Nothing when it is unchanged.
        Private Shared m_PreviousDefaultPrinter As String

        ''' <summary>How long ResetPrinterToPreviousWindowsDefault waits first, so printing can finish on the chosen printer.</summary>
        Public Shared Property MilliSecondsBeforeResettingPrinter As Integer

        ''' <summary>The default printer now (CUPS's default destination).</summary>
        Public Shared ReadOnly Property CurrentWindowsDefaultPrinterName As String
            Get
                Dim count As Integer = PrinterSettings.InstalledPrinters.Count
                Return New PrinterSettings().PrinterName
            End Get
        End Property

        ''' <summary>The default printer before it was changed; the current one when it has not been changed.</summary>
        Public Shared ReadOnly Property PreviousWindowsDefaultPrinter As String
            Get
                If m_PreviousDefaultPrinter Is Nothing Then Return CurrentWindowsDefaultPrinterName
                Return m_PreviousDefaultPrinter
            End Get
        End Property

        ''' <summary>False when the company has blocked changing the printer.</summary>
        Public Shared ReadOnly Property UserAllowedToChangePrinter As Boolean
            Get
                Return Not RegManager.BooleanFromRegValue(BlockChangeOfPrinterValueName)
            End Get
        End Property

        ''' <summary>Makes the printer the default one, remembering the default it replaces.</summary>
        Public Shared Sub SetWindowsDefaultPrinter(ByVal printerName As String)
            Dim current As String = CurrentWindowsDefaultPrinterName
            If String.IsNullOrEmpty(printerName) OrElse printerName = current Then Exit Sub
            If m_PreviousDefaultPrinter Is Nothing Then m_PreviousDefaultPrinter = current
            Log.Record("Changing default printer from " & current & " to " & printerName)
            SetCupsDefault(printerName)
        End Sub

        ''' <summary>After MilliSecondsBeforeResettingPrinter, makes the printer that was the default before the change the default again.</summary>
        Public Shared Sub ResetPrinterToPreviousWindowsDefault()
            If m_PreviousDefaultPrinter Is Nothing Then Exit Sub
            If MilliSecondsBeforeResettingPrinter > 0 Then Threading.Thread.Sleep(MilliSecondsBeforeResettingPrinter)
            Dim previous As String = m_PreviousDefaultPrinter
            m_PreviousDefaultPrinter = Nothing
            If previous <> CurrentWindowsDefaultPrinterName Then
                Log.Record("Resetting default printer to " & previous)
                SetCupsDefault(previous)
            End If
        End Sub

        ''' <summary>Opens the printer's page of CUPS's web interface, where its options are set.</summary>
        Public Shared Sub ShowPrinterProperties(ByVal printerName As String)
            Process.Start("http://127.0.0.1:631/printers/" & Uri.EscapeDataString(printerName))
        End Sub

        Private Shared Sub SetCupsDefault(ByVal printerName As String)
            Dim startInfo As New ProcessStartInfo("lpoptions", "-d " & printerName) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .CreateNoWindow = True}
            Using lpoptions = Process.Start(startInfo)
                lpoptions.StandardOutput.ReadToEnd()
                Dim errors As String = lpoptions.StandardError.ReadToEnd()
                lpoptions.WaitForExit()
                If lpoptions.ExitCode <> 0 Then
                    Throw New InvalidOperationException("Could not make " & printerName & " the default printer: " & errors.Trim)
                End If
            End Using
            Dim count As Integer = PrinterSettings.InstalledPrinters.Count
        End Sub

    End Class

End Namespace
