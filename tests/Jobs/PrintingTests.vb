Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>J2-J6: printing from the host: PJ1 Dialog, Quick Print, Ctrl+P, Outlook's own print commands, non-mail items.</summary>
Public Class PrintingTests

    ''' <summary>
    ''' Trimmed prints must contain this text (AssertTrimmed) and whole prints must not
    ''' (AssertWhole), so it tells the two kinds apart.
    ''' </summary>
    Private Const Footer As String = "printed just the latest message"

    ''' <summary>A reply with an earlier message appended below it; the marker is in the latest message.</summary>
    Private Shared Function Reply(marker As String) As String
        ' The marker is only in the latest part and EARLIERTEXT only in the quoted part. Whether
        ' EARLIERTEXT appears shows if the earlier message was printed.
        Return "Latest reply " & marker & " about the meeting." & vbCrLf & vbCrLf &
               "-----Original Message-----" & vbCrLf & "From: Sam Taylor" & vbCrLf & "Sent: Monday, 9 March 2026 10:00" & vbCrLf &
               "Subject: Meeting" & vbCrLf & vbCrLf & "Earlier message EARLIERTEXT that is not wanted." & vbCrLf
    End Function

    ''' <summary>Starts Outlook over an Inbox holding a reply per subject, the first one selected.</summary>
    Private Shared Function StartWith(host As AddinHost, ParamArray subjects As String()) As AddinHost
        ' Each subject becomes its own mail whose body uses the subject as marker, so a test can
        ' wait on the subject text.
        For Each subject In subjects
            host.AddMail("Inbox", subject, Reply(subject))
        Next
        host.Start()
        ' Needs at least one subject, or subjects(0) is out of range. Only the first mail is
        ' selected; tests with several mails select them again.
        host.SelectMails(subjects(0))
        Return host
    End Function

    ''' <summary>Sets options in the Options dialog (the Explorer's Options button) and saves them, as a user does.</summary>
    Private Shared Sub SetInOptions(host As AddinHost, fill As Action(Of Form))
        ' Registered before the Options click, so the form is filled and saved as soon as it
        ' opens.
        host.Dialogs.On("OptionsRadForm", Sub(f)
                                              fill(f)
                                              Dialogs.ClickButton(f, "btnSaveAndClose")
                                          End Sub, 1)
        host.ClickRibbon(host.Explorer, "Options")
    End Sub

    ''' <summary>The one PDF holding <paramref name="marker"/>: just the latest message, with the footer when trimmed.</summary>
    Private Shared Sub AssertTrimmed(printed As Printed, marker As String)
        ' The reply must appear in exactly one PDF, with the footer and without the earlier
        ' message.
        Dim pdfs = printed.WaitFor(marker)
        Assert.Single(pdfs)
        Dim text = Printed.Text(pdfs(0))
        Assert.Contains("Latest reply " & marker, text)
        Assert.Contains(Footer, text)
        Assert.DoesNotContain("EARLIERTEXT", text)
    End Sub

    ''' <summary>The one PDF holding <paramref name="marker"/>: Outlook's memo print of the whole mail.</summary>
    Private Shared Sub AssertWhole(printed As Printed, marker As String)
        ' Whole print: the earlier message is present and the footer is absent.
        Dim pdfs = printed.WaitFor(marker)
        Assert.Single(pdfs)
        Dim text = Printed.Text(pdfs(0))
        Assert.Contains("EARLIERTEXT", text)
        Assert.DoesNotContain(Footer, text)
    End Sub

    <Fact>
    Public Sub J2_DialogButton_PrintsTrimmedMessageWithFooter()
        Ui.Run(Sub()
                   Service.Start()
                   Using host = StartWith(New AddinHost(), "J2dialog")
                       ' Registered before the click, so the dialog is answered with Print when it
                       ' opens.
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonPrint")
                       Dim printed As New Printed()
                       host.ClickRibbon(host.Explorer, "PJ1 Dialog (CTRL+1)")
                       AssertTrimmed(printed, "J2dialog")
                       Assert.True(host.Dialogs.SeenText("PrintDialogueRadForm"))
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("button")>
    <InlineData("Ctrl+Q")>
    Public Sub J3_QuickPrint_PrintsTrimmedWithoutDialog(how As String)
        Ui.Run(Sub()
                   Service.Start()
                   Using host = StartWith(New AddinHost(), "J3quick" & how)
                       Dim printed As New Printed()
                       ' Both rows use the same mail setup; only the trigger differs: the ribbon
                       ' button or the Ctrl+Q keystroke.
                       If how = "button" Then host.ClickRibbon(host.Explorer, "Quick Print (CTRL+Q)") Else host.Outlook.PressShortcut(how)
                       AssertTrimmed(printed, "J3quick" & how)
                       ' Quick Print must never open the dialog.
                       Assert.False(host.Dialogs.SeenText("PrintDialogueRadForm"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>Ctrl+P does what is chosen for it in the Options dialog.</summary>
    <Theory>
    <InlineData("Outlook's standard print method")>
    <InlineData("Print Just 1 showing its dialogue box")>
    <InlineData("Print Just 1's Quick Print method")>
    Public Sub J4_CtrlP_DoesWhatOptionsSet(action As String)
        Ui.Run(Sub()
                   Service.Start()
                   ' The action's length keeps the three markers apart: 31, 37 and 33 characters
                   ' give J4ctrlP31, J4ctrlP37 and J4ctrlP33.
                   Dim marker = "J4ctrlP" & action.Length
                   Using host = StartWith(New AddinHost(), marker)
                       SetInOptions(host, Sub(f) Dialogs.Find(Of ComboBox)(f, "ComboBoxP").Text = action)
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonPrint")
                       Dim printed As New Printed()
                       host.Outlook.PressShortcut("Ctrl+P")
                       ' Only Outlook's standard method prints the whole mail without the footer.
                       ' Both PJ1 choices print trimmed.
                       If action.StartsWith("Outlook") Then AssertWhole(printed, marker) Else AssertTrimmed(printed, marker)
                       Assert.Equal(action.Contains("dialogue"), host.Dialogs.SeenText("PrintDialogueRadForm"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>Outlook's File > Print / Quick Print: PJ1 prints trimmed when the option is on (off, Outlook prints: J4's first row).</summary>
    <Theory>
    <InlineData("FilePrint")>
    <InlineData("FilePrintQuick")>
    Public Sub J5_OutlooksPrintCommands_InterceptedWhenOptionOn(command As String)
        Ui.Run(Sub()
                   Service.Start()
                   Dim marker = "J5" & command
                   Using host = StartWith(New AddinHost(), marker)
                       SetInOptions(host, Sub(f) Dialogs.Find(Of CheckBox)(f, "chkInterceptOutlookPrintCommands").Checked = True)
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonPrint")
                       Dim printed As New Printed()
                       host.Outlook.ExecuteCommand(command)
                       AssertTrimmed(printed, marker)
                       ' File > Print goes through the dialog; the Quick Print command does not.
                       Assert.Equal(command = "FilePrint", host.Dialogs.SeenText("PrintDialogueRadForm"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>J6: a delivery report (not a mail) goes to Outlook's standard print, with a message saying so.</summary>
    <Fact>
    Public Sub J6_NonMailItem_PrintedByOutlookWithMessage()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       ' Builds a delivery report, not a plain mail: a multipart/report of type
                       ' delivery-status with a readable text part and a status part.
                       Dim report As New MimeKit.MimeMessage()
                       report.From.Add(MimeKit.MailboxAddress.Parse("Mail Delivery <postmaster@example.com>"))
                       report.To.Add(MimeKit.MailboxAddress.Parse(AddinHost.UserAddress))
                       report.Subject = "J6report undeliverable"
                       Dim body As New MimeKit.MultipartReport("delivery-status")
                       ' The marker J6recipient is in the text part that Outlook's print is
                       ' expected to show.
                       body.Add(New MimeKit.TextPart("plain") With {.Text = "Delivery to J6recipient failed."})
                       body.Add(New MimeKit.MimePart("message", "delivery-status") With {.Content = New MimeKit.MimeContent(New IO.MemoryStream(Text.Encoding.ASCII.GetBytes("Action: failed" & vbCrLf)))})
                       report.Body = body
                       ' Written as an .eml into the profile's Inbox folder before Start, so it is
                       ' in the Inbox when Outlook opens.
                       report.WriteTo(IO.Path.Combine(host.Profile, "Inbox", "report.eml"))
                       host.Start()
                       host.SelectMails("J6report undeliverable")
                       Dim printed As New Printed()
                       host.ClickRibbon(host.Explorer, "Quick Print (CTRL+Q)")
                       Assert.Single(printed.WaitFor("J6recipient"))
                       ' The message about a non-mail item must have been shown.
                       Assert.True(host.Dialogs.SeenText("not a standard email message"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>Several mails selected: the dialog is shown once, each mail is printed trimmed.</summary>
    <Fact>
    Public Sub SeveralSelected_DialogOnce_EachPrinted()
        Ui.Run(Sub()
                   Service.Start()
                   Using host = StartWith(New AddinHost(), "J2multiA", "J2multiB")
                       ' StartWith selected only the first mail, so both are selected here.
                       host.SelectMails("J2multiA", "J2multiB")
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonPrint")
                       Dim printed As New Printed()
                       host.ClickRibbon(host.Explorer, "PJ1 Dialog (CTRL+1)")
                       AssertTrimmed(printed, "J2multiA")
                       AssertTrimmed(printed, "J2multiB")
                       ' Counts the dialog's entries in Seen: one dialog serves both mails.
                       Assert.Equal(1, host.Dialogs.Seen.Where(Function(s) s.Contains("PrintDialogueRadForm")).Count())
                   End Using
               End Sub)
    End Sub

    ''' <summary>Several mails selected and the dialog cancelled: none is printed, the dialog is not shown again.</summary>
    <Fact>
    Public Sub SeveralSelected_DialogCancelled_NothingPrinted()
        Ui.Run(Sub()
                   Service.Start()
                   Using host = StartWith(New AddinHost(), "J2cancelA", "J2cancelB")
                       host.SelectMails("J2cancelA", "J2cancelB")
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonCancel")
                       Dim printed As New Printed()
                       host.ClickRibbon(host.Explorer, "PJ1 Dialog (CTRL+1)")
                       ' The prefix covers both mails' markers (J2cancelA and J2cancelB).
                       Assert.True(printed.NothingPrinted("J2cancel"))
                       Assert.Equal(1, host.Dialogs.Seen.Where(Function(s) s.Contains("PrintDialogueRadForm")).Count())
                   End Using
               End Sub)
    End Sub

    ''' <summary>The PJ1 Dialog button of a mail opened in its own window (Inspector).</summary>
    <Fact>
    Public Sub Inspector_DialogButton_PrintsTrimmed()
        Ui.Run(Sub()
                   Service.Start()
                   Using host = StartWith(New AddinHost(), "J2inspector")
                       ' The mail StartWith selected, opened in its own Inspector window.
                       Dim mail = CType(host.Explorer.Selection.Item(1), Outlook.MailItem)
                       mail.Display()
                       ' Gives the Inspector 500 to open before its ribbon is searched.
                       Ui.Pump(500)
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonPrint")
                       Dim printed As New Printed()
                       host.ClickRibbon(mail.GetInspector, "PJ1 Dialog (CTRL+1)")
                       AssertTrimmed(printed, "J2inspector")
                       Assert.True(host.Dialogs.SeenText("PrintDialogueRadForm"))
                   End Using
               End Sub)
    End Sub

End Class
