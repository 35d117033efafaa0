Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>J1: start-up in Outlook, as a new user starts it.</summary>
Public Class StartupTests

    <Fact>
    Public Sub NewUserStartsOutlook_ChoosesEvaluate_RibbonShowsShortcutCaptions()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Hello", "Just one line.")
                       host.Start()
                       ' On a first start the licence-or-evaluate form must have been shown.
                       Assert.True(host.Dialogs.SeenText("GetLicenceOrEvaluateRadForm"))
                       ' After that first start, FirstRun is cleared and the evaluate choice is
                       ' recorded.
                       Assert.False(PrintJust1.My.Settings.FirstRun)
                       Assert.True(PrintJust1.My.Settings.UserChoseToEvaluate)
                       Dim explorer = host.Explorer
                       ' The ribbon captions include the shortcut keys.
                       Assert.NotNull(host.Addin.FindRibbonItem(explorer, "PJ1 Dialog (CTRL+1)"))
                       Assert.NotNull(host.Addin.FindRibbonItem(explorer, "Quick Print (CTRL+Q)"))
                       Dim log = AddinHost.LogText()
                       ' The log must hold the user-options section by the time start-up is over.
                       Assert.Contains("*** User options ***", log)
                       ' Not licensed (the licence service stand-in refuses): the Register button is shown.
                       Assert.True(CType(host.Addin.FindRibbonItem(explorer, "Register"), Control).Visible)
                   End Using
               End Sub)
    End Sub

End Class
