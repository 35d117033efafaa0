' Stand-in for the Windows shell's part of System.Diagnostics.Process.Start (ShellExecute), which
' these machines lack: Debian's Mono 6.8 fails in Process.Start whenever UseShellExecute is on (an
' address, a document, a verb) before it runs the desktop's opener. This global-namespace Process
' is found before the imported one, like the global Marshal, so the project's own calls stay as
' written. An address or a document goes to xdg-open; the "printto" verb prints the file on the
' printer named in Arguments with CUPS (lp -d), as the file type's handler would; a start without
' the shell goes to System.Diagnostics.Process.Start unchanged.
Public NotInheritable Class Process

    Private Sub New()
    End Sub

    Public Shared Function Start(fileName As String) As System.Diagnostics.Process
        Return Start(New ProcessStartInfo(fileName))
    End Function

    Public Shared Function Start(startInfo As ProcessStartInfo) As System.Diagnostics.Process
        If Not startInfo.UseShellExecute Then Return System.Diagnostics.Process.Start(startInfo)
        Dim file As String = """" & startInfo.FileName & """"
        If String.Equals(startInfo.Verb, "printto", StringComparison.OrdinalIgnoreCase) Then
            Return System.Diagnostics.Process.Start(New ProcessStartInfo("lp", "-d " & startInfo.Arguments & " " & file) With {.UseShellExecute = False})
        End If
        Return System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", file) With {.UseShellExecute = False})
    End Function

End Class
