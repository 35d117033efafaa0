Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>J12 print on arrival, J13 print on send, as Outlook's Send/Receive and Send reach the add-in.</summary>
Public Class AutomaticPrintingTests

    ' Outlook's Send/Receive, as the user chooses it in the Explorer's menu.
    Private Shared Sub SendReceive(host As AddinHost)
        ' Clicks the Send/Receive item of the Explorer's main menu, so arrival runs from a menu
        ' click; tests that put mail into "Incoming" need this step to bring it into the Inbox.
        host.Explorer.Form.MainMenuStrip.Items("Send/Receive").PerformClick()
    End Sub

    ' Answers the copies prompt of print on send: a number, or Nothing for Cancel.
    Private Shared Sub AnswerCopies(f As Form, answer As String)
        ' A Nothing answer stands for the user cancelling the prompt; the theory below passes it
        ' in through one of its InlineData rows.
        If answer Is Nothing Then
            Dialogs.ClickButton(f, "Cancel")
        Else
            ' The first TextBox anywhere in the prompt's control tree, found through AllControls,
            ' takes the number of copies before OK is clicked.
            AllControls(f).OfType(Of TextBox)().First().Text = answer
            Dialogs.ClickButton(f, "OK")
        End If
    End Sub

    ''' <summary>
    ''' Flattens a control tree depth-first: each child comes before its own descendants, and the
    ''' root itself is left out. For a form holding one panel with two text boxes, the sequence is
    ''' panel, box 1, box 2.
    ''' </summary>
    Private Shared Function AllControls(root As Control) As IEnumerable(Of Control)
        Return root.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Builds an unsent mail through the host's Outlook object with a fixed recipient, the given
    ''' subject and a body made from it. Callers send it at once with Send, without a compose
    ''' window.
    ''' </summary>
    Private Shared Function NewMail(host As AddinHost, subject As String) As Outlook.MailItem
        Dim mail = CType(host.Outlook.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
        mail.To = "Maria Lopez <maria.lopez@example.com>"
        mail.Subject = subject
        mail.Body = "Body of " & subject
        Return mail
    End Function

    ''' <summary>Two mails arriving in one Send/Receive (HTML and plain text): each printed once, trimmed; the Inbox holds just them, whole.</summary>
    <Fact>
    Public Sub MailsArriveTogether_EachPrintedOnceOnArrival_InboxHoldsJustThem()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       ' The settings change after Start, so print on arrival has to read them
                       ' when Send/Receive runs.
                       PrintJust1.My.Settings.PrintOnArrival = True
                       PrintJust1.My.Settings.KeepUnReadAfterPrintOnArrival = True
                       ' ARRGONE sits only in the quoted part: after the "wrote:" line in the
                       ' plain body, and inside the blockquote in the HTML. It must be cut from
                       ' the printout yet stay in the stored mail.
                       Dim html = "Latest ARRHTML." & vbCrLf & "On Mon, 9 Mar 2026, Sam Taylor wrote:" & vbCrLf & "Older ARRGONE."
                       host.AddMail("Incoming", "Arrival J12 html", html, html:="<html><body><p>Latest ARRHTML.</p><p>On Mon, 9 Mar 2026, Sam Taylor wrote:</p><blockquote>Older ARRGONE.</blockquote></body></html>")
                       ' Here the "-----Original Message-----" line marks where the older part
                       ' begins.
                       host.AddMail("Incoming", "Arrival J12 plain", "Latest ARRPLAIN." & vbCrLf & vbCrLf & "-----Original Message-----" & vbCrLf & "Older ARRGONE.")
                       ' Created right before the triggering action, as in each test here, so its
                       ' checks concern what that action printed.
                       Dim printed As New Printed()
                       SendReceive(host)
                       printed.WaitFor("ARRHTML")
                       printed.WaitFor("ARRPLAIN")
                       Assert.True(printed.NothingPrinted("ARRGONE"))
                       ' One file per marker: a mail printed twice during the same Send/Receive
                       ' fails Assert.Single.
                       Assert.Single(printed.NewFiles("ARRHTML"))
                       Assert.Single(printed.NewFiles("ARRPLAIN"))
                       ' The Inbox holds exactly the two mails, each still with its quoted part.
                       ' The profile's Inbox directory holds two files, so printing neither adds
                       ' nor trims stored mail.
                       Assert.Equal(2, host.Inbox().Items.Count)
                       Assert.All(host.Inbox().Items.Cast(Of Outlook.MailItem), Sub(m) Assert.Contains("ARRGONE", m.Body))
                       Assert.Equal(2, IO.Directory.GetFiles(IO.Path.Combine(host.Profile, "Inbox")).Length)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintOnArrivalOff_NothingPrinted()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       PrintJust1.My.Settings.PrintOnArrival = False
                       host.AddMail("Incoming", "Arrival off J12 marker", "Not printed.")
                       Dim printed As New Printed()
                       SendReceive(host)
                       ' Waits for the mail to reach the Inbox first. Otherwise NothingPrinted
                       ' could pass simply because arrival had not happened yet.
                       Assert.True(Ui.PumpUntil(Function() host.Inbox().Items.Count = 1, 5))
                       Assert.True(printed.NothingPrinted("Arrival off J12 marker"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportArrives_NotPrintedOnArrival()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       PrintJust1.My.Settings.PrintOnArrival = True
                       ' A multipart/report of type delivery-status, written as an .eml into the
                       ' profile's Incoming folder, where Send/Receive picks it up.
                       Dim report As New MimeKit.MimeMessage()
                       report.From.Add(MimeKit.MailboxAddress.Parse("postmaster@example.com"))
                       report.To.Add(MimeKit.MailboxAddress.Parse(AddinHost.UserAddress))
                       report.Subject = "Report J12 marker"
                       Dim body As New MimeKit.MultipartReport("delivery-status")
                       body.Add(New MimeKit.TextPart("plain") With {.Text = "Report J12 marker: not delivered."})
                       report.Body = body
                       report.WriteTo(IO.Path.Combine(host.Profile, "Incoming", "report.eml"))
                       Dim printed As New Printed()
                       SendReceive(host)
                       Ui.PumpUntil(Function() host.Inbox().Items.Count = 1)
                       ' Items is 1-based. The only item must be a ReportItem, so the report
                       ' arrived as a report and not as a mail.
                       Assert.IsType(Of Outlook.ReportItem)(host.Inbox().Items.Item(1))
                       Assert.True(printed.NothingPrinted("Report J12 marker"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub NewEmailSent_PrintedOnSend_CopiesAsAnswered()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       PrintJust1.My.Settings.PrintOnSend = True
                       PrintJust1.My.Settings.PromptBeforePrintOnSend = True
                       ' The handler joins the prompt's label texts with spaces before answering,
                       ' so the subject it showed can be checked after it has closed.
                       Dim prompt As String = Nothing
                       host.Dialogs.On("Print before Send", Sub(f)
                                                                prompt = String.Join(" ", AllControls(f).OfType(Of Label)().Select(Function(l) l.Text))
                                                                AnswerCopies(f, "2")
                                                            End Sub)
                       host.Explorer.Form.MainMenuStrip.Items("New Email").PerformClick()
                       ' Gives the compose window time to open before ActiveInspector is read.
                       Ui.Pump(300)
                       ' The compose window's boxes: To, Cc, Subject, then the body.
                       Dim form = host.Outlook.ActiveInspector.Form
                       Dim boxes = AllControls(form).OfType(Of TextBox)().ToList()
                       ' Among single-line boxes the first is To and the last is Subject; Cc
                       ' between them stays empty. The first multi-line box is the body.
                       boxes.First(Function(b) Not b.Multiline).Text = "maria.lopez@example.com"
                       boxes.Where(Function(b) Not b.Multiline).Last().Text = "Send J13 marker"
                       boxes.First(Function(b) b.Multiline).Text = "Printed as it is sent."
                       Dim printed As New Printed()
                       Dialogs.ClickButton(form, "Send")
                       ' The prompt was answered "2", so two files for the marker are awaited and
                       ' counted.
                       Dim pdfs = printed.WaitFor("Send J13 marker", 2)
                       Assert.Equal(2, pdfs.Count)
                       ' pdfs(1) is the second copy, which must also carry the body text.
                       Assert.Contains("Printed as it is sent.", Printed.Text(pdfs(1)))
                       Assert.Contains("Subject: Send J13 marker", prompt)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Three ways print on send yields nothing: off, where the prompt never shows and the answer
    ''' "1" goes unused; zero copies; and Cancel. In every case the mail is still sent.
    ''' </summary>
    <Theory>
    <InlineData(False, "1")>
    <InlineData(True, "0")>
    <InlineData(True, Nothing)>
    Public Sub PrintOnSend_OffZeroOrCancel_PrintsNothing(printOnSend As Boolean, answer As String)
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       PrintJust1.My.Settings.PrintOnSend = printOnSend
                       PrintJust1.My.Settings.PromptBeforePrintOnSend = True
                       host.Dialogs.On("Print before Send", Sub(f) AnswerCopies(f, answer))
                       ' Makes a distinct subject per row. For example, True with Nothing gives
                       ' "Send branch TrueCancel", and False with "1" gives "Send branch False1".
                       Dim marker = "Send branch " & printOnSend & If(answer, "Cancel")
                       Dim printed As New Printed()
                       NewMail(host, marker).Send()
                       Assert.True(printed.NothingPrinted(marker))
                       ' The prompt appears exactly when print on send is on; answering zero or
                       ' cancelling still means it was shown.
                       Assert.Equal(printOnSend, host.Dialogs.SeenText("Print before Send"))
                       ' Printing nothing must not stop the send: Sent Items holds the one mail.
                       Assert.Equal(1, host.OutlookFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items.Count)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' A second send started while the first mail's copies prompt is still open must be refused,
    ''' with a message naming its subject.
    ''' </summary>
    <Fact>
    Public Sub SecondSendDuringPrintOnSend_Refused()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       PrintJust1.My.Settings.PrintOnSend = True
                       PrintJust1.My.Settings.PromptBeforePrintOnSend = True
                       Dim prompt As Form = Nothing
                       ' While the first mail's copies prompt is open, a second mail is sent.
                       host.Dialogs.On("Print before Send", Sub(f)
                                                                prompt = f
                                                                ' Sent from inside the first prompt's handler, so
                                                                ' the first print on send is still in progress.
                                                                NewMail(host, "Second J13 marker").Send()
                                                            End Sub, 1)
                       host.Dialogs.On("tried to print", Sub(f)
                                                             ' The refusal is dismissed first, and only then is
                                                             ' the still-open first prompt answered with one
                                                             ' copy. The first print therefore completes after
                                                             ' the second send has been turned away.
                                                             Dialogs.ClickButton(f, "OK")
                                                             AnswerCopies(prompt, "1")
                                                         End Sub)
                       Dim printed As New Printed()
                       NewMail(host, "First J13 marker").Send()
                       ' Exactly one file for the first mail, and none for the second.
                       Assert.Single(printed.WaitFor("First J13 marker"))
                       Assert.True(host.Dialogs.SeenText("Subject: Second J13 marker"))
                       Assert.True(printed.NothingPrinted("Second J13 marker"))
                   End Using
               End Sub)
    End Sub

End Class
