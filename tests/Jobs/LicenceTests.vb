Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' J17 Register / Request licence, J18 a licence email arriving, J19 evaluation, J20 the
''' new-version check; then the rules they rest on. Everything runs unlicensed: no test makes a
''' licence, key, licence file or registry value that licenses the add-in.
''' </summary>
Public Class LicenceTests

    ''' <summary>When frmWebService shows the licence service's response (its button turns to OK): records it and clicks OK.</summary>
    Private Shared Function AnswerOf(answers As List(Of String)) As Action(Of Form)
        Return Sub(f)
                   Dim button = Dialogs.Find(Of Button)(f, "Button1")
                   Dim answer = Sub()
                                    If button.Text <> "OK" Then Return
                                    answers.Add(Dialogs.Find(Of Label)(f, "lblText").Text)
                                    f.BeginInvoke(New Action(AddressOf button.PerformClick))
                                End Sub
                   AddHandler button.TextChanged, Sub() answer()
                   answer()
               End Sub
    End Function

    Private Shared Sub SetEvalsUsed(count As Integer)
        PrintJust1.My.Settings.EvalsUsed = count
        PrintJust1.My.Settings.Save()
    End Sub

    ''' <summary>J17: Register shows the service's refusal; with the service down it offers the licence request email, which is sent.</summary>
    <Fact>
    Public Sub Register_ShowsServiceRefusal_ServiceDown_SendsLicenceRequestEmail()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       Dim answers As New List(Of String)
                       host.Dialogs.On("frmWebService", AnswerOf(answers))
                       host.ClickRibbon(host.Explorer, "Register")
                       Assert.Contains("is not registered and is running in evaluation mode", answers.Single())
                       Assert.False(host.Dialogs.SeenText("request a licence instead"))

                       Service.Stop()
                       host.Dialogs.Click("request a licence instead", "Yes", 1)
                       host.ClickRibbon(host.Explorer, "Register")
                       Assert.True(host.Dialogs.SeenText("Licence request for PrintPage1 email has been sent"))
                       Dim sent = host.OutlookFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items
                       Assert.Equal("Licence request for PrintPage1", sent.Item(1).Subject)
                       Assert.True(CType(host.Addin.FindRibbonItem(host.Explorer, "Register"), Control).Visible)
                   End Using
               End Sub)
    End Sub

    ''' <summary>J18: an unread "Licence for Print Just 1" without an attachment arrives by Send/Receive: its warning.</summary>
    <Fact>
    Public Sub LicenceEmailWithoutAttachmentArrives_Warns()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.AddMail("Incoming", "Licence for Print Just 1", "Your licence.", unread:=True)
                       host.Start()
                       host.Outlook.Session.SendAndReceive(False)
                       Assert.True(Ui.PumpUntil(Function() host.Dialogs.SeenText("does not appear to have any attachments"), 10))
                       Assert.True(CType(host.Addin.FindRibbonItem(host.Explorer, "Register"), Control).Visible)
                   End Using
               End Sub)
    End Sub

    ''' <summary>J19: the first-run choice "Get licence" goes to the licence service, not to evaluation.</summary>
    <Fact>
    Public Sub FirstRun_GetLicence_ContactsLicenceService()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost(firstRunChoice:="Get licence")
                       Dim answers As New List(Of String)
                       host.Dialogs.On("frmWebService", AnswerOf(answers))
                       host.Start()
                       Assert.Contains("is not registered and is running in evaluation mode", answers.Single())
                       Assert.False(PrintJust1.My.Settings.UserChoseToEvaluate)
                       Assert.False(PrintJust1.My.Settings.FirstRun)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' J19: each PJ1 print counts; the print that reaches the limit is still made, the next is
    ''' refused with "registration needed" and Outlook's standard print (untrimmed) instead.
    ''' </summary>
    <Fact>
    Public Sub Evaluation_PrintsCount_PastTheLimitRegistrationNeededAndOutlookPrints()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Eval limit licE", "Latest EVL-licE." & vbCrLf & vbCrLf & "-----Original Message-----" & vbCrLf & "Older part EVL-licE.")
                       host.Start()
                       SetEvalsUsed(9)
                       host.SelectMails("Eval limit licE")
                       Dim printed As New Printed()
                       host.Outlook.PressShortcut("Ctrl+Q")
                       Dim pdf = printed.WaitFor("Latest EVL-licE").Single()
                       Assert.DoesNotContain("Older part", Printed.Text(pdf))
                       Assert.Equal(10, PrintJust1.My.Settings.EvalsUsed)
                       Assert.False(host.Dialogs.SeenText("registration needed"))

                       printed = New Printed()
                       host.Outlook.PressShortcut("Ctrl+Q")
                       Assert.True(host.Dialogs.SeenText("Print Just 1 registration needed"))
                       Assert.Contains("Older part", Printed.Text(printed.WaitFor("Latest EVL-licE").Single()))
                       Assert.Equal(10, PrintJust1.My.Settings.EvalsUsed)
                   End Using
               End Sub)
    End Sub

    ''' <summary>J19: at start-up the nag for 5, 10 and 15 evaluation prints shows once, recorded in the registry.</summary>
    <Theory>
    <InlineData(5, "Nag5HasBeenShown", "false", True)>
    <InlineData(10, "Nag10HasBeenShown", "false", True)>
    <InlineData(15, "Nag15HasBeenShown", "false", True)>
    <InlineData(5, "Nag5HasBeenShown", "true", False)>
    <InlineData(6, "Nag5HasBeenShown", "false", False)>
    Public Sub Evaluation_NagAtItsCount_ShownOnce(count As Integer, flag As String, flagBefore As String, shown As Boolean)
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       SetEvalsUsed(count)
                       Registry.CurrentUser.CreateSubKey(AddinHost.RegistryKey).SetValue(flag, flagBefore)
                       host.Start()
                       Assert.Equal(shown, host.Dialogs.SeenText("Print Just 1 in evaluation mode | You have printed " & count & " emails"))
                       Assert.Equal(If(shown, "true", flagBefore), Registry.CurrentUser.OpenSubKey(AddinHost.RegistryKey).GetValue(flag))
                   End Using
               End Sub)
    End Sub

    ''' <summary>J20: a newer version on the web is offered at start-up, Yes opens the download page.</summary>
    <Fact>
    Public Sub StartUp_NewerVersion_Offered_YesOpensDownloadPage()
        Ui.Run(Sub()
                   Service.Start("9.9.9.9")
                   Using host As New AddinHost()
                       host.Dialogs.Click("Would you like to view the download page", "Yes")
                       host.Start()
                       Assert.True(Ui.PumpUntil(Function() host.Dialogs.SeenText("Version 9.9.9.9 of Print Just 1 is available"), 10))
                       Assert.True(Ui.PumpUntil(Function() Browser.Opened() = "https://www.downloads.example/Home/Download" & vbLf, 5), Browser.Opened())
                   End Using
               End Sub)
    End Sub

    ''' <summary>J20: the service asked and reporting the add-in's own version: silence.</summary>
    <Fact>
    Public Sub StartUp_SameVersion_Silent()
        Ui.Run(Sub()
                   Service.Start("3.0.0.0")
                   Dim before = Service.Output().Length
                   Using host As New AddinHost()
                       host.Start()
                       Assert.True(Ui.PumpUntil(Function() Service.Output().Substring(before).Contains("CurrentVersion(ProductCode=pj1) -> 3.0.0.0"), 10))
                       Ui.Pump(500)
                       Assert.False(host.Dialogs.SeenText("download page"))
                       Assert.Equal("", Browser.Opened())
                   End Using
               End Sub)
    End Sub

End Class
