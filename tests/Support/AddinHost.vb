Imports System.IO
Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Does the host's part for one test, as host/ does: a temporary mail profile, the user's
''' settings, registry values and data files back at their first-run state, the Outlook
''' stand-in over the profile, PrintJust1.AddinModule loaded through the Add-in Express
''' stand-in and Outlook started. Dialogs are answered through <see cref="Dialogs"/>.
''' </summary>
Public Class AddinHost
    Implements IDisposable

    Public Shared ReadOnly Property RepoRoot As String
        Get
            Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not System.IO.File.Exists(Path.Combine(dir.FullName, "PrintJust1.sln"))
                dir = dir.Parent
            End While
            Return dir.FullName
        End Get
    End Property

    Public ReadOnly Profile As String = Path.Combine(Path.GetTempPath(), "pj1-profile-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Dialogs As New Dialogs()
    Public Outlook As Outlook.Application
    Public Addin As PrintJust1.AddinModule

    Public Const UserAddress As String = "sam.taylor@example.org"

    ''' <summary>The add-in's data folder (AddinUtils' AppDataFolderPath).</summary>
    Public Shared ReadOnly Property DataFolder As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "CyviTia", "Print Just 1")
        End Get
    End Property

    Public Const RegistryKey As String = "Software\CyviTia\pj1"

    ''' <summary>A new user: a profile with no mail, settings, registry and data files cleared;
    ''' the first-run choice answered with the button <paramref name="firstRunChoice"/>.</summary>
    Public Sub New(Optional firstRunChoice As String = "Evaluate")
        For Each folder In {"Inbox", "Sent Items", "Drafts", "Incoming"}
            Directory.CreateDirectory(Path.Combine(Profile, folder))
        Next
        System.IO.File.WriteAllText(Path.Combine(Profile, "profile.txt"), "Name=Sam Taylor" & vbLf & "Address=" & UserAddress & vbLf)
        Registry.CurrentUser.DeleteSubKeyTree(RegistryKey, False)
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        ' The user's settings file (Mono keeps it under ~/.local/share/<company>/<program>_...).
        Dim settingsRoot = Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)).FullName
        For Each config In Directory.GetDirectories(settingsRoot).SelectMany(Function(d) Directory.GetDirectories(d, "PrintJust1.Tests*"))
            Directory.Delete(config, True)
        Next
        PrintJust1.My.Settings.Properties("PrintJust1_PP1WebService_PP1Service").DefaultValue = Service.Url
        PrintJust1.My.Settings.Reload()
        Browser.Clear()
        ' A new Outlook process: the add-in's once-a-session version check not yet made.
        GetType(PrintJust1.AddinModule).Assembly.GetType("PrintJust1.VersionChecking") _
            .GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static) _
            .Single(Function(f) f.Name.EndsWith("$alreadyChecked")).SetValue(Nothing, False)
        Dialogs.Click("GetLicenceOrEvaluateRadForm", firstRunChoice, 1)
    End Sub

    ''' <summary>Writes a mail into a folder of the profile; returns its file.</summary>
    Public Function AddMail(folder As String, subject As String, body As String,
                            Optional html As String = Nothing, Optional unread As Boolean = False,
                            Optional from As String = "Maria Lopez <maria.lopez@example.com>",
                            Optional attachments As IEnumerable(Of String) = Nothing) As String
        Dim msg As New MimeKit.MimeMessage()
        msg.From.Add(MimeKit.MailboxAddress.Parse(from))
        msg.To.Add(MimeKit.MailboxAddress.Parse("Sam Taylor <" & UserAddress & ">"))
        msg.Subject = subject
        msg.Date = New DateTimeOffset(2026, 3, 10, 9, 15, 0, TimeSpan.Zero)
        If unread Then msg.Headers.Add("X-Unread", "1")
        Dim builder As New MimeKit.BodyBuilder With {.TextBody = body, .HtmlBody = html}
        For Each file In If(attachments, Enumerable.Empty(Of String)())
            builder.Attachments.Add(file)
        Next
        msg.Body = builder.ToMessageBody()
        Dim emlPath = Path.Combine(Profile, folder, Guid.NewGuid().ToString("N") & ".eml")
        msg.WriteTo(emlPath)
        Return emlPath
    End Function

    ''' <summary>Starts Outlook with the add-in, as a user does, and waits for the first Explorer activation.</summary>
    Public Function Start() As AddinHost
        Outlook = New Outlook.Application(Profile)
        Addin = New PrintJust1.AddinModule()
        Addin.LoadInto(Outlook)
        Outlook.Start()
        Ui.Pump(1500)
        Return Me
    End Function

    Public ReadOnly Property Explorer As Outlook.Explorer
        Get
            Return Outlook.ActiveExplorer
        End Get
    End Property

    ''' <summary>The mails of a folder of the profile, as Outlook holds them.</summary>
    Public Function OutlookFolder(kind As Outlook.OlDefaultFolders) As Outlook.MAPIFolder
        Return Outlook.GetNamespace("MAPI").GetDefaultFolder(kind)
    End Function

    Public Function Inbox() As Outlook.MAPIFolder
        Return OutlookFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
    End Function

    ''' <summary>Selects the Inbox mails whose subject is given, in the Explorer.</summary>
    Public Sub SelectMails(ParamArray subjects As String())
        Explorer.ClearSelection()
        For Each subject In subjects
            Dim items = Explorer.CurrentFolder.Items
            For i = 1 To items.Count
                If items.Item(i).Subject = subject Then Explorer.AddToSelection(items.Item(i))
            Next
        Next
        Ui.Pump(200)
    End Sub

    ''' <summary>Clicks a ribbon button (caption or Id) of the add-in in a window, as a user does.</summary>
    Public Sub ClickRibbon(window As Object, captionOrId As String)
        Dim item = Addin.FindRibbonItem(window, captionOrId)
        If item Is Nothing Then Throw New InvalidOperationException("No ribbon item " & captionOrId)
        item.PerformClick()
        Ui.Pump(500)
    End Sub

    ''' <summary>The add-in's log of this session.</summary>
    Public Shared Function LogText() As String
        Dim logFile = Path.Combine(DataFolder, "Print Just 1Log.txt")
        Return If(System.IO.File.Exists(logFile), System.IO.File.ReadAllText(logFile), String.Empty)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Outlook IsNot Nothing AndAlso Outlook.ActiveExplorer IsNot Nothing Then
                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot Outlook.ActiveExplorer.Form).ToList()
                    f.Close()
                Next
                Outlook.ActiveExplorer.Form.Close()
                Ui.Pump(300)
            End If
        Finally
            Dialogs.Dispose()
            Try
                Directory.Delete(Profile, True)
            Catch ex As IOException
            End Try
        End Try
    End Sub
End Class

''' <summary>The licence and version service stand-in (stubs/PP1Service) on 127.0.0.1, as a run starts it.</summary>
Public Module Service
    ''' <summary>8731, or $PP1_PORT where several runs share the machine.</summary>
    Public ReadOnly Port As Integer = CInt(If(Environment.GetEnvironmentVariable("PP1_PORT"), "8731"))
    Public ReadOnly Url As String = "http://127.0.0.1:" & Port & "/WebServices/PP1WebService.asmx"
    Private server As System.Diagnostics.Process
    Private serverVersion As String
    Private ReadOnly said As New Text.StringBuilder()

    ''' <summary>What the service has written: a line per call it answered.</summary>
    Public Function Output() As String
        SyncLock said
            Return said.ToString()
        End SyncLock
    End Function

    ''' <summary>Runs the service answering <paramref name="version"/> as the current version.</summary>
    Public Sub Start(Optional version As String = "3.0.0.0")
        If server IsNot Nothing AndAlso Not server.HasExited AndAlso serverVersion = version Then Return
        [Stop]()
        Dim exe = Path.Combine(AddinHost.RepoRoot, "stubs", "PP1Service", "bin", "Debug", "net48", "PP1Service.exe")
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & Port & " " & version) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim listening As New Threading.ManualResetEventSlim()
        AddHandler server.OutputDataReceived, Sub(sender, e)
                                                  SyncLock said
                                                      said.AppendLine(e.Data)
                                                  End SyncLock
                                                  listening.Set()   ' "listening ..."
                                              End Sub
        server.BeginOutputReadLine()
        listening.Wait(10000)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() [Stop]()
        serverVersion = version
    End Sub

    Public Sub [Stop]()
        If server IsNot Nothing AndAlso Not server.HasExited Then
            server.Kill()
            server.WaitForExit()
        End If
        server = Nothing
    End Sub
End Module

''' <summary>The browser stand-in (stubs/xdg-open) first on PATH; the addresses it was asked to open.</summary>
Public Module Browser
    Private ReadOnly logFile As String = Path.Combine(Path.GetTempPath(), "pj1-xdg-open-" & System.Diagnostics.Process.GetCurrentProcess().Id & ".log")

    Sub New()
        Environment.SetEnvironmentVariable("PATH", Path.Combine(AddinHost.RepoRoot, "stubs", "xdg-open") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", logFile)
    End Sub

    Public Sub Clear()
        System.IO.File.Delete(logFile)
    End Sub

    Public Function Opened() As String
        Return If(System.IO.File.Exists(logFile), System.IO.File.ReadAllText(logFile), String.Empty)
    End Function
End Module
