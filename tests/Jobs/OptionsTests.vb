Imports System.IO
Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>J7 Options, J8 discard points, J21 company options and printer change, J22 folder switch, J23 quit and a broken user.config.</summary>
Public Class OptionsTests

    ''' <summary>
    ''' Shorthand for Dialogs.Find on the Options form's controls.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return Dialogs.Find(Of T)(f, name)
    End Function

    <Fact>
    Public Sub J7_Options_EveryTabLoads_ChangesSaved_AppliedAfterClosing()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Options J7", "Body J7OPT")
                       host.Start()
                       ' Stored choices that the user leaves as they are in the form.
                       PrintJust1.My.Settings.CustomizedFooter = "Printed by J7 Footer"
                       PrintJust1.My.Settings.CalculateSavings = True
                       PrintJust1.My.Settings.DoubleSidedPrinting = True
                       Dim tabs As String() = Nothing
                       host.Dialogs.On("OptionsRadForm", Sub(f)
                                                             ' Records the tab names in order for the assertion
                                                             ' after the form closes.
                                                             tabs = Ctl(Of TabControl)(f, "TabControlAdv1").TabPages.Cast(Of TabPage).Select(Function(p) p.Name).ToArray()
                                                             ' Loaded from the settings: the defaults of a new user.
                                                             Assert.Equal("1", Ctl(Of ComboBox)(f, "ComboBox1").Text)
                                                             Assert.Equal("Q", Ctl(Of ComboBox)(f, "ComboBoxQ").Text)
                                                             Assert.Equal("Print Just 1 showing its dialogue box", Ctl(Of ComboBox)(f, "ComboBoxP").Text)
                                                             Assert.False(Ctl(Of CheckBox)(f, "chkInterceptOutlookPrintCommands").Checked)
                                                             Assert.True(Ctl(Of CheckBox)(f, "chkExplanationOnPrintout").Checked)
                                                             ' The user's changes: Ctrl+1 becomes T, Q loses its
                                                             ' shortcut, and Outlook print commands are
                                                             ' intercepted. Read-only and print on send are
                                                             ' turned on.
                                                             Ctl(Of ComboBox)(f, "ComboBox1").Text = "T"
                                                             Ctl(Of ComboBox)(f, "ComboBoxQ").Text = "none"
                                                             Ctl(Of CheckBox)(f, "chkInterceptOutlookPrintCommands").Checked = True
                                                             Ctl(Of CheckBox)(f, "chkTreatAllEmailsAsReadOnly").Checked = True
                                                             Ctl(Of CheckBox)(f, "chkPrintOnSend").Checked = True
                                                             Dialogs.ClickButton(f, "btnSaveAndClose")
                                                         End Sub, 1)
                       ' The handler runs while Options is open, and the assertions below depend
                       ' on its captures and on the saved settings.
                       host.ClickRibbon(host.Explorer, "Options")
                       Assert.Equal({"tabKeyboardShortCuts", "tabOutlookCommands", "tabCalculateSavings", "tabDiscardPoints", "tabExplanationOnPrintout",
                                     "tabPrintPages", "tabTreatAllMailsAsReadOnly", "TabOtherOptions"}, tabs)
                       ' Reload re-reads the stored file, so the values checked are what
                       ' btnSaveAndClose wrote, not only what is in memory.
                       PrintJust1.My.Settings.Reload()
                       Assert.Equal("T", PrintJust1.My.Settings.ShortCutKeyForPP1)
                       Assert.True(PrintJust1.My.Settings.PrintOnSend)
                       Assert.Equal("Printed by J7 Footer", PrintJust1.My.Settings.CustomizedFooter)
                       Assert.True(PrintJust1.My.Settings.CalculateSavings, "calculate savings")
                       Assert.True(PrintJust1.My.Settings.DoubleSidedPrinting, "double-sided")
                       ' Applied: captions, shortcuts, interception, read-only rule.
                       Assert.NotNull(host.Addin.FindRibbonItem(host.Explorer, "PJ1 Dialog (CTRL+T)"))
                       ' With Q set to none, the Quick Print button is found under its plain
                       ' caption.
                       Assert.NotNull(host.Addin.FindRibbonItem(host.Explorer, "Quick Print"))
                       Assert.True(PrintJust1.Module1.folderIsReadOnly, "read-only")
                       host.SelectMails("Options J7")
                       Dim printed As New Printed()
                       ' Ctrl+Q has no binding now and Ctrl+1 was replaced by T. Neither may open
                       ' the print dialog, which the Empty check confirms.
                       host.Outlook.PressShortcut("Ctrl+Q")
                       host.Outlook.PressShortcut("Ctrl+1")
                       Assert.Empty(host.Dialogs.Seen.Where(Function(s) s.Contains("PrintDialogueRadForm")))
                       ' From here on, each print dialog that opens is cancelled, so nothing is
                       ' printed.
                       host.Dialogs.Click("PrintDialogueRadForm", "RadButtonCancel")
                       host.Outlook.PressShortcut("Ctrl+T")
                       Assert.True(Ui.PumpUntil(Function() host.Dialogs.SeenText("PrintDialogueRadForm"), 15), "Ctrl+T")
                       ' With interception on, Outlook's own FilePrint command opens the add-in's
                       ' dialog as well: the second one counted.
                       host.Outlook.ExecuteCommand("FilePrint")
                       Assert.True(Ui.PumpUntil(Function() host.Dialogs.Seen.Where(Function(s) s.Contains("PrintDialogueRadForm")).Count = 2, 15), "FilePrint")
                       ' Both dialogs were cancelled, and the two unbound shortcuts printed
                       ' nothing.
                       Assert.True(printed.NothingPrinted("J7OPT"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub J8_DiscardPoint_AddedInGrid_SavedToXml_ReadBack_CutsQuickPrint()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       ' The "Sent from my J8 phone" line is where the new discard point should
                       ' cut, dropping J8GONE.
                       host.AddMail("Inbox", "Discard J8", "Keep J8KEEP" & vbCrLf & vbCrLf & "Sent from my J8 phone" & vbCrLf & "J8GONE")
                       host.Start()
                       Dim texts As String() = Nothing, gridWidth As Integer
                       host.Dialogs.On("OptionsRadForm", Sub(f)
                                                             ' Reads the rows the form loaded, before the new one
                                                             ' is added, to count the defaults.
                                                             texts = CType(f, PrintJust1.OptionsRadForm).DiscardPoints1._DiscardPoints.Cast(Of PrintJust1.DiscardPoints.DiscardPointsRow).Select(Function(r) r.Text).ToArray()
                                                             ' The grid spans its tab once shown; the user types a discard point into the new row, where
                                                             ' the grid stands and has begun a row of its binding source (moving its current cell hangs here).
                                                             Dim tab = Ctl(Of TabControl)(f, "TabControlAdv1"), grid = Ctl(Of DataGridView)(f, "DiscardPointsDataGridView")
                                                             tab.SelectedTab = tab.TabPages("tabDiscardPoints")
                                                             ' Grid width as a whole-number percentage of the
                                                             ' tab's client width. For example, 570 px in a 600
                                                             ' px tab gives 570*100\600 = 95, which lies within
                                                             ' 90 to 100.
                                                             gridWidth = grid.Width * 100 \ tab.SelectedTab.ClientSize.Width
                                                             ' The second cell of the new row takes the discard
                                                             ' point's text.
                                                             grid.CurrentRow.Cells(1).Value = "Sent from my J8"
                                                             Dialogs.ClickButton(f, "btnSaveAndClose")
                                                         End Sub, 1)
                       Dim xml = Path.Combine(AddinHost.DataFolder, "PrintPage1DiscardPoints.xml")
                       ' No file exists before saving, so the form showed the built-in defaults.
                       Assert.False(File.Exists(xml))
                       host.ClickRibbon(host.Explorer, "Options")
                       Assert.Contains("Sent from my J8", File.ReadAllText(xml))
                       Assert.InRange(gridWidth, 90, 100)
                       ' No file: the ten defaults were shown.
                       Assert.Equal(10, texts.Length)
                       Assert.Contains("Disclaimer:", texts)
                       Dim printed As New Printed()
                       host.SelectMails("Discard J8")
                       host.Outlook.PressShortcut("Ctrl+Q")
                       ' Read back from the file by trimming: the added discard point cuts the mail.
                       Dim text = Printed.Text(printed.WaitFor("J8KEEP").Single())
                       Assert.DoesNotContain("J8GONE", text)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Asks CUPS for the default printer. "lpstat -d" prints a line such as "system default
    ''' destination: PDF1", and the text after the last colon, trimmed, gives "PDF1"; output without
    ''' a colon comes back whole.
    ''' </summary>
    Private Shared Function CupsDefault() As String
        Using p = Process.Start(New ProcessStartInfo("lpstat", "-d") With {.RedirectStandardOutput = True, .UseShellExecute = False})
            Return p.StandardOutput.ReadToEnd().Split(":"c).Last().Trim()
        End Using
    End Function

    <Fact>
    Public Sub J21_CompanyOptionsFromRegistry_LockedInOptions_PrinterChangeConfirmedAndRestored()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       ' Company values are written before Start, so they are in place when the
                       ' add-in reads its options at start-up.
                       Using key = Registry.CurrentUser.CreateSubKey(AddinHost.RegistryKey)
                           For Each name In {"BlockPrintOnArrival", "EnforceTreatAllMessagesAsReadOnly",
                                             "RequireUserToConfirmChangeOfPrinterFromDefault", "RequireUserToConfirmChangeOfPrinterBackToDefault"}
                               key.SetValue(name, "True")
                           Next
                           key.SetValue("EnforceCtrlP", "pj1q")
                       End Using
                       host.AddMail("Inbox", "Company J21", "Body J21CO")
                       host.Start()
                       Dim locked As Boolean() = Nothing
                       host.Dialogs.On("OptionsRadForm", Sub(f)
                                                             Dim arrival = Ctl(Of CheckBox)(f, "chkPrintOnArrival")
                                                             Dim readOnlyBox = Ctl(Of CheckBox)(f, "chkTreatAllEmailsAsReadOnly"), ctrlP = Ctl(Of ComboBox)(f, "ComboBoxP")
                                                             ' Each entry should be True: print on arrival off
                                                             ' and disabled, read-only on and disabled, and
                                                             ' Ctrl+P fixed to quick print and disabled.
                                                             locked = {Not arrival.Checked, Not arrival.Enabled, readOnlyBox.Checked, Not readOnlyBox.Enabled,
                                                                       ctrlP.Text = "Print Just 1's Quick Print method", Not ctrlP.Enabled}
                                                             Dialogs.ClickButton(f, "btnSaveAndClose")
                                                         End Sub, 1)
                       host.ClickRibbon(host.Explorer, "Options")
                       Assert.Equal(Enumerable.Repeat(True, 6), locked)
                       Assert.True(PrintJust1.Module1.folderIsReadOnly)
                       ' Ctrl+P quick-prints, as the company set it.
                       Dim quick As New Printed()
                       host.SelectMails("Company J21")
                       ' With EnforceCtrlP set to "pj1q", Ctrl+P quick-prints one file without
                       ' showing the print dialog.
                       host.Outlook.PressShortcut("Ctrl+P")
                       Assert.Single(quick.WaitFor("J21CO"))
                       Assert.False(host.Dialogs.SeenText("PrintDialogueRadForm"))
                       ' A print to PDF2 chosen in the print dialog: the default changes (confirmed) and is changed back (confirmed).
                       Dim before = CupsDefault(), during As String = Nothing
                       host.Dialogs.On("PrintDialogueRadForm", Sub(f)
                                                                   ' Picks whichever of PDF1 and PDF2 is not the
                                                                   ' current default, so the print always needs a
                                                                   ' change of default.
                                                                   Ctl(Of ComboBox)(f, "cboPrinters").Text = If(before = "PDF2", "PDF1", "PDF2")
                                                                   Dialogs.ClickButton(f, "RadButtonPrint")
                                                               End Sub, 1)
                       ' Confirms the change away from the default.
                       host.Dialogs.Click("Change printer from", "Yes", 1)
                       host.Dialogs.On("Change printer back", Sub(f)
                                                                  ' Records the default while the "change back"
                                                                  ' question is showing, which is the printer in
                                                                  ' effect for the print.
                                                                  during = CupsDefault()
                                                                  Dialogs.ClickButton(f, "Yes")
                                                              End Sub, 1)
                       Dim printed As New Printed()
                       host.Outlook.PressShortcut("Ctrl+1")
                       Assert.Single(printed.WaitFor("J21CO"))
                       Assert.True(Ui.PumpUntil(Function() during IsNot Nothing, 15))
                       Assert.Equal(If(before = "PDF2", "PDF1", "PDF2"), during)
                       ' After the second confirmation, the default is the one from before the
                       ' print.
                       Assert.Equal(before, CupsDefault())
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("Inbox", False, False)>
    <InlineData("Sent Items", False, True)>
    <InlineData("Inbox", True, True)>
    Public Sub J22_FolderSwitch_InboxWritable_OtherFoldersAndTreatAllReadOnly(folder As String, treatAllAsReadOnly As Boolean, expected As Boolean)
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       ' Both settings are set together; the read-only rule for all mail takes
                       ' effect only when the option counts as changed.
                       PrintJust1.My.Settings.TreatAllMessagesAsReadOnlyDuringEvaluation = treatAllAsReadOnly
                       PrintJust1.My.Settings.TreatAllMessagesOptionHasBeenChanged = treatAllAsReadOnly
                       Dim kinds As New Dictionary(Of String, Outlook.OlDefaultFolders) From {
                           {"Inbox", Outlook.OlDefaultFolders.olFolderInbox}, {"Sent Items", Outlook.OlDefaultFolders.olFolderSentMail}}
                       ' Away and back, so the switch to the folder is a switch.
                       host.Explorer.CurrentFolder = host.OutlookFolder(Outlook.OlDefaultFolders.olFolderDrafts)
                       ' Starts the flag at the opposite of the expected value, so only the folder
                       ' switch can make the assertion pass.
                       PrintJust1.Module1.folderIsReadOnly = Not expected
                       host.Explorer.CurrentFolder = host.OutlookFolder(kinds(folder))
                       Ui.Pump(200)
                       Assert.Equal(expected, PrintJust1.Module1.folderIsReadOnly)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub J23_ClosingOutlook_SavesSettings_DisconnectsItemsEvents_SurvivesRestart()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.Start()
                       ' Changed in memory only (as the add-in's own code does), then Outlook is closed.
                       PrintJust1.My.Settings.ShortCutKeyForPP1 = "T"
                       PrintJust1.My.Settings.PrintOnArrival = True
                       ' Keeps the application object, since the Explorer is about to close.
                       Dim outlookBefore = host.Outlook
                       host.Explorer.Form.Close()
                       Ui.Pump(500)
                       ' A mail arriving after shutdown is not printed on arrival.
                       File.WriteAllText(Path.Combine(host.Profile, "Incoming", "late.eml"), "From: a@example.com" & vbCrLf & "Subject: Late J23" & vbCrLf & vbCrLf & "J23LATE" & vbCrLf)
                       Dim printed As New Printed()
                       ' Runs Send/Receive on the old application object after shutdown; the late
                       ' mail must not print even though PrintOnArrival was set.
                       outlookBefore.GetNamespace("MAPI").SendAndReceive(False)
                       Assert.True(printed.NothingPrinted("J23LATE"), "printed after shutdown")
                       ' A new start of Outlook reads the saved settings.
                       PrintJust1.My.Settings.Reload()
                       Assert.Equal("T", PrintJust1.My.Settings.ShortCutKeyForPP1)
                       ' A second Start on the same host, as a restart, which must apply the saved
                       ' T shortcut to the caption.
                       host.Start()
                       Assert.NotNull(host.Addin.FindRibbonItem(host.Explorer, "PJ1 Dialog (CTRL+T)"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub J23_BrokenUserConfig_IsDeleted_WithRestartMessage_OutlookQuits()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       PrintJust1.My.Settings.PrintOnSend = True
                       PrintJust1.My.Settings.Save()
                       ' Finds this test process's user.config under LocalApplicationData. Single
                       ' fails on zero files or on more than one.
                       Dim config = Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories).Single(Function(f) f.Contains("PrintJust1.Tests"))
                       ' Unclosed XML makes the file unreadable at the next start.
                       File.WriteAllText(config, "<garbage")
                       Dim deleted As Boolean
                       host.Dialogs.On("There was a problem with your user settings file", Sub(f)
                                                                                             ' Checked while the message is still open, so the
                                                                                             ' file must already be gone by the time the message
                                                                                             ' shows.
                                                                                             deleted = Not File.Exists(config)
                                                                                             Dialogs.ClickButton(f, "OK")
                                                                                         End Sub)
                       Try
                           host.Start()
                           Assert.True(deleted, String.Join(";", host.Dialogs.Seen))
                           ' Outlook has quit during start-up, as the add-in asks (its settings saved again): no Explorer is left to run.
                           Assert.Null(host.Explorer)
                       Finally
                           ' Clears the restart flag in Finally, so later tests in the same
                           ' process start without it even if an assertion fails.
                           PrintJust1.Module1.blnRestartNeeded = False
                       End Try
                   End Using
               End Sub)
    End Sub

End Class
