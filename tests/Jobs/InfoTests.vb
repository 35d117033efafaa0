Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>J14 About, J15 Feedback, J16 Help: the Info buttons of the Explorer and the Inspector.</summary>
Public Class InfoTests

    <Fact>
    Public Sub InfoAbout_ShowsProductEnvironmentAndEvaluationCount()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       ' Set just before the click, so the About text must reflect the current
                       ' value: "used 7 times".
                       PrintJust1.My.Settings.EvalsUsed = 7
                       Dim title As String = Nothing, info As String = Nothing
                       ' The handler captures the title and the system-info label, then closes the
                       ' form with OK.
                       host.Dialogs.On("frmAbout", Sub(f)
                                                       title = f.Text
                                                       info = Dialogs.Find(Of Label)(f, "lblSysInfo").Text
                                                       Dialogs.ClickButton(f, "OK")
                                                   End Sub)
                       host.ClickRibbon(host.Explorer, "About")
                       ' Waits until the handler has read the label before asserting on it.
                       Ui.PumpUntil(Function() info IsNot Nothing, 5)
                       Assert.Equal("Print Just 1", title)
                       Assert.Contains("Unlicenced copy used 7 times.", info)
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Feedback_DisplaysMailToSupportWithLog(fromExplorer As Boolean)
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       ' The mail is added before Start, so it is already in the Inbox when the
                       ' add-in loads.
                       host.AddMail("Inbox", "Feedback J15", "A mail to read.")
                       host.Start()
                       Dim window As Object = host.Explorer
                       If Not fromExplorer Then
                           ' Opening the mail gives an Inspector, whose ribbon then carries the
                           ' Feedback button.
                           host.Inbox().Items.Item(1).Display()
                           Ui.Pump(300)
                           window = host.Outlook.ActiveInspector
                       End If
                       host.ClickRibbon(window, "Feedback")
                       Assert.True(host.Dialogs.SeenText("Email ready"))
                       ' After Feedback, the active Inspector is the new feedback mail rather than
                       ' the opened one.
                       Dim mail = CType(host.Outlook.ActiveInspector.CurrentItem, Outlook.MailItem)
                       Assert.Equal("support@printaddin.example", mail.To)
                       Assert.Equal("Feedback about Print Just 1", mail.Subject)
                       Assert.Equal(1, mail.Attachments.Count)
                       ' The single attachment is saved into the profile so its text can be read.
                       ' It must contain the user options section of the log.
                       Dim saved = IO.Path.Combine(host.Profile, "log.txt")
                       mail.Attachments.Item(1).SaveAsFile(saved)
                       Assert.Contains("*** User options ***", IO.File.ReadAllText(saved))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpInExplorerAndInspector_OpensDocumentation()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Help J16", "A mail to read.")
                       host.Start()
                       host.ClickRibbon(host.Explorer, "Help")
                       host.Inbox().Items.Item(1).Display()
                       Ui.Pump(300)
                       host.ClickRibbon(host.Outlook.ActiveInspector, "Help")
                       ' Each opened page is recorded with a trailing line feed, so two pages
                       ' split on Lf into three parts; more than two parts means both clicks
                       ' opened a page.
                       Ui.PumpUntil(Function() Browser.Opened().Split(ControlChars.Lf).Length > 2, 5)
                       Assert.Equal("https://support.example/" & vbLf & "https://support.example/" & vbLf, Browser.Opened())
                   End Using
               End Sub)
    End Sub

End Class
