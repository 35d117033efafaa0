Imports System.IO
Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The trimming rules of clsMailMessage, through the program's own path: a mail in the profile,
''' Quick Print from the Explorer's ribbon, the PDF read back.
''' </summary>
Public Class TrimmingTests

    Private Const Explanation As String = "printed just the latest"

    ''' <summary>Latest message, then <paramref name="tail"/> ("|" parts lines), then the earlier text.</summary>
    Private Shared Function Body(marker As String, tail As String) As String
        Return "Latest " & marker & " line." & vbCrLf & "Regards, Sam" & vbCrLf & vbCrLf &
               tail.Replace("|", vbCrLf) & vbCrLf & "EARLIERTEXT that is left out." & vbCrLf
    End Function

    Private Shared Function AsHtml(text As String) As String
        Return "<html><head><style>p {margin:0}</style></head><body>" &
               String.Concat(text.Split({vbCrLf}, StringSplitOptions.None).Select(Function(l) If(l.StartsWith("_____"), "<hr>", "<p>" & Net.WebUtility.HtmlEncode(l) & "</p>"))) &
               "</body></html>"
    End Function

    ''' <summary>Quick-prints the mail of the current folder marked <paramref name="marker"/>, returns the PDF's text.</summary>
    Private Shared Function QuickPrint(host As AddinHost, marker As String) As String
        Dim printed As New Printed()
        host.SelectMails("Trim " & marker)
        host.ClickRibbon(host.Explorer, "Quick Print (CTRL+Q)")
        Dim pdfs = printed.WaitFor(marker)
        Assert.Single(pdfs)
        Return Printed.Text(pdfs(0))
    End Function

    ''' <summary>Each separator kind, plain and HTML, the default disclaimer discard point, and nothing to trim.</summary>
    <Theory>
    <InlineData("OrigMsg", "-----Original Message-----|Maria had written this earlier.", False)>
    <InlineData("Header", "From: Maria Lopez <maria.lopez@example.com>|Sent: Monday, March 9, 2026 10:00|Subject: Plans", False)>
    <InlineData("Wrote", "On Mon, 9 Mar 2026 at 10:00, Maria Lopez <maria.lopez@example.com> wrote:", False)>
    <InlineData("Underscores", "________________________________|Von: Maria Lopez|Gesendet: Montag", False)>
    <InlineData("RuleHtml", "________________________________|Von: Maria Lopez|Gesendet: Montag", True)>
    <InlineData("Disclaimer", "Disclaimer: this email and its attachments are for the addressee only.", False)>
    <InlineData("Nothing", "Nothing here starts an earlier message.", False)>
    Public Sub Separators_CutAtTheEarlierMessage_FooterExplains(kind As String, tail As String, html As Boolean)
        Ui.Run(Sub()
                   Service.Start()
                   Dim marker = "TRIM" & kind.ToUpper()
                   Using host As New AddinHost()
                       Dim text = Body(marker, tail)
                       host.AddMail("Inbox", "Trim " & marker, text, html:=If(html, AsHtml(text), Nothing))
                       host.Start()
                       Dim pdf = QuickPrint(host, marker)
                       Dim trimmed = kind <> "Nothing"
                       Assert.NotEqual(trimmed, pdf.Contains("EARLIERTEXT"))
                       Assert.Equal(trimmed, pdf.Contains(Explanation))
                       ' The Inbox original shows the whole text again afterwards.
                       Assert.Contains("EARLIERTEXT", host.Inbox().Items.Item(1).Body)
                   End Using
               End Sub)
    End Sub

    ''' <summary>The footer: the company's own (registry), or none when the option is off.</summary>
    <Theory>
    <InlineData("Company")>
    <InlineData("Off")>
    Public Sub Footer_CompanyFooterOrNone(kind As String)
        Ui.Run(Sub()
                   Service.Start()
                   Dim marker = "FOOT" & kind.ToUpper()
                   Using host As New AddinHost()
                       If kind = "Company" Then
                           Using key = Registry.CurrentUser.CreateSubKey(AddinHost.RegistryKey)
                               key.SetValue("EnforcedCompanyFooter", "Trimmed under the Acme print policy")
                           End Using
                       End If
                       host.AddMail("Inbox", "Trim " & marker, Body(marker, "-----Original Message-----"))
                       host.Start()
                       If kind = "Off" Then PrintJust1.My.Settings.PrintPP1FooterOnTruncatedEmails = False
                       Dim pdf = QuickPrint(host, marker)
                       Assert.DoesNotContain("EARLIERTEXT", pdf)
                       Assert.DoesNotContain(Explanation, pdf)
                       Assert.Equal(kind = "Company", pdf.ToLower().Contains("acme print policy"))
                   End Using
                   Registry.CurrentUser.DeleteSubKeyTree(AddinHost.RegistryKey, False)
               End Sub)
    End Sub

    ''' <summary>
    ''' A read-only folder (Sent Items): the trimmed text goes on a copy; the original .eml is
    ''' unchanged and no copy is left behind.
    ''' </summary>
    <Fact>
    Public Sub ReadOnlyFolder_PrintsTrimmed_OriginalUnchanged_NoCopyLeft()
        Ui.Run(Sub()
                   Service.Start()
                   Dim marker = "RDONLYSENT"
                   Using host As New AddinHost()
                       Dim eml = host.AddMail("Sent Items", "Trim " & marker, Body(marker, "-----Original Message-----"))
                       Dim before = File.ReadAllBytes(eml)
                       host.Start()
                       ' The user goes to Sent Items: the folder switch decides read-only.
                       host.Explorer.CurrentFolder = host.OutlookFolder(Outlook.OlDefaultFolders.olFolderSentMail)
                       Ui.Pump(300)
                       Dim original = host.Explorer.CurrentFolder.Items.Item(1)
                       Dim pdf = QuickPrint(host, marker)
                       Assert.DoesNotContain("EARLIERTEXT", pdf)
                       Ui.Pump(500)
                       Assert.Equal(before, File.ReadAllBytes(eml))
                       Assert.Equal({eml}, Directory.GetFiles(Path.GetDirectoryName(eml)))
                       Assert.Equal(1, host.Explorer.CurrentFolder.Items.Count)
                       ' Never written, not even in memory.
                       Assert.True(original.Saved)
                       Assert.Contains("EARLIERTEXT", original.Body)
                   End Using
               End Sub)
    End Sub

End Class
