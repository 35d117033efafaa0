' Builds an options dialog for an Outlook add-in from stored user settings, and writes the user's
' choices back when Save and Close is clicked. The Load handler fixes which tabs appear, then
' calls one Prepare method per tab. Each Prepare method reads My.Settings and the company-enforced
' settings, fills the controls, and disables any control that a company option has locked.
' btnSaveAndClose_Click copies the controls back to My.Settings, saves them, commits the
' discard-points grid and saves its XML, then hides the form. The blnLoaded flag, set only after
' every Prepare call, lets the read-only checkbox handler tell a user's change from the initial
' fill.
Imports CyviTia.AddinUtils

Public Class OptionsRadForm

    ''' <summary>
    ''' Stays False while the Load handler fills the controls. It becomes True only after the last
    ''' Prepare call, so changes made during setup are not recorded as user changes.
    ''' </summary>
    Private blnLoaded As Boolean

    ''' <summary>
    ''' Rebuilds the tab collection in a fixed order and then fills every tab. PrepareResetTab runs
    ''' even when tabReset is not added, so its controls still match the licence state.
    ''' </summary>
    Private Sub OptionsRadForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        'set the width to the screen width if necessary since this this a high resolution screen that does not get this right.
        If Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        End If

        Me.Text = Info.ProductName & " Options"

        With TabControlAdv1.TabPages
            ' Clearing first removes whatever tabs the form started with, so only the tabs added
            ' below are shown, in this order.
            .Clear()
            .Add(tabKeyboardShortCuts)
            .Add(tabOutlookCommands)
            .Add(tabCalculateSavings)
            .Add(tabDiscardPoints)
            .Add(tabExplanationOnPrintout)
            .Add(tabPrintPages)
            .Add(tabTreatAllMailsAsReadOnly)
            If oLicence.Licenced Then
                .Add(tabReset)
            End If

            .Add(TabOtherOptions)
        End With

        PrepareKeyBoardShortcutsTab()
        PrepareOutlookCommandsTab()
        PrepareCalutateSavingsTab()
        PrepareDiscardPointsTab()
        PrepareExplanationOnPrintoutTab()
        PreparePrintPagesTab()
        PrepareOtherOptionsTab()
        PrepareTreatAllAsReadOnlyTab()
        PrepareResetTab()
        ' Set last because every Checked assignment above has already raised its CheckedChanged
        ' handler while the flag was still False.
        blnLoaded = True
    End Sub


    Private Sub PrepareKeyBoardShortcutsTab()
        lblKS.Text = "You can start " & Info.ProductName &
            " by clicking on the buttons on the toolbar or ribbon." & vbCrLf & vbCrLf &
            "However, there are a number of other ways which may help you use PJ1 more efficiently."

        lblKsDialogueBox.Text = "to print the selected email with " & Info.ProductName & "'s dialogue box."
        lblKsQuickPrint.Text = "to print the selected email with " & Info.ProductName &
            "'s quick print method."

        ' The company name only changes the wording here; whether this label is shown is decided
        ' in SetupOptionsForCtrlP.
        If String.IsNullOrEmpty(My.Settings.CustomerCompanyName) Then
            lblKeyboardShortcutsCompany.Text = "Your company has locked the CTRL+P option."
        Else
            lblKeyboardShortcutsCompany.Text = "Company option: " & My.Settings.CustomerCompanyName & " has locked the CTRL+P option for all users."
        End If


        SetupOptionsForCtrlP()
        SetUpComboboxForDialogueboxShortcut()
        SetupOptionsForQuickPrintShortcut()
    End Sub

    ''' <summary>
    ''' Chooses what CTRL+P does in one of three cases. If Outlook's print commands are intercepted
    ''' by company option, the dialogue-box action is forced and the company label is shown.
    ''' Otherwise, an enforced CTRL+P shows the stored action read-only. Otherwise, the three
    ''' actions are listed and the stored one is selected.
    ''' </summary>
    Private Sub SetupOptionsForCtrlP()
        If My.Settings.CompanyOptionEnforceInterceptOutlookPrintCommands Then
            ' btnSaveAndClose_Click saves ComboBoxP.Text, so this forced value is also what ends
            ' up stored in ShortcutPAction.
            ComboBoxP.Text = strKeyboardShortcutPActionPP1
            ComboBoxP.Enabled = False
            lblKeyboardShortcutsCompany.Visible = True
        Else
            If My.Settings.CompanyOptionEnforceCtrlP Then
                ComboBoxP.Text = My.Settings.ShortcutPAction
                ComboBoxP.Enabled = False
            Else


                ComboBoxP.Enabled = True
                With ComboBoxP.Items
                    .Clear()
                    .Add(strKeyboardShortcutPActionPP1)
                    .Add(strKeyboardShortcutPActionPP1Quick)
                    .Add(strKeyboardShortcutActionOutlook)
                End With
                ' With no stored action, the first item added above is selected, so a first run
                ' starts on the dialogue-box action.
                If String.IsNullOrEmpty(My.Settings.ShortcutPAction) Then
                    ComboBoxP.Text = ComboBoxP.Items(0)
                Else
                    ComboBoxP.Text = My.Settings.ShortcutPAction
                End If
                lblKeyboardShortcutsCompany.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Offers 1, T or none as the dialogue-box shortcut key. An empty setting selects 1, and the
    ''' chosen text is saved back as ShortCutKeyForPP1.
    ''' </summary>
    Private Sub SetUpComboboxForDialogueboxShortcut()
        With ComboBox1.Items
            .Clear()
            .Add("1")
            .Add("T")
            .Add("none")
        End With
        If String.IsNullOrEmpty(My.Settings.ShortCutKeyForPP1) Then
            ComboBox1.Text = ComboBox1.Items(0)
        Else
            ComboBox1.Text = My.Settings.ShortCutKeyForPP1
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the quick-print key, using Q or none. An empty setting selects Q.
    ''' </summary>
    Private Sub SetupOptionsForQuickPrintShortcut()
        With ComboBoxQ.Items
            .Clear()
            .Add("Q")
            .Add("none")
        End With
        If String.IsNullOrEmpty(My.Settings.ShortCutKeyForPP1Q) Then
            ComboBoxQ.Text = ComboBoxQ.Items(0)
        Else
            ComboBoxQ.Text = My.Settings.ShortCutKeyForPP1Q
        End If
    End Sub

    Private Sub PrepareOutlookCommandsTab()
        lblIntercept.Text = Info.ProductName & " can intercept Outlook's standard print commands" &
            " and use its own print mechanism instead.  These include the print command on the context menu" &
            " that appears when you right click an email, the print buttons on Outlook 2003's toolbars, and the print commands" &
            " on the file menu in versions before Outlook 2010." & vbCrLf & vbCrLf &
            "This can be helpful it ensuring you get the maximum benefit and savings from " &
            Info.ProductName &
            " by making it harder to use Outlook's standard commands simply out of habit." & vbCrLf & vbCrLf &
            "NB In Outlook 2010 it is not possible to intercept the Print Command on the File page."


        Me.chkInterceptOutlookPrintCommands.Text = String.Format("Use {0} instead of Outlook's standard print command", Info.ProductName)
        ' While enforced, the stored InterceptBuiltInPrintCommands is not shown. Saving still
        ' writes True, because btnSaveAndClose_Click reads the locked, checked box.
        If My.Settings.CompanyOptionEnforceInterceptOutlookPrintCommands Then
            chkInterceptOutlookPrintCommands.Checked = True
            chkInterceptOutlookPrintCommands.Enabled = False
            lblCompanyInterceptOutlookPrintCommands.Visible = True
            lblCompanyInterceptOutlookPrintCommands.Text = String.Format("Company option: {0} has set this option for all users.", Info.ProductName)
        Else
            chkInterceptOutlookPrintCommands.Checked = My.Settings.InterceptBuiltInPrintCommands
            chkInterceptOutlookPrintCommands.Enabled = True
            lblCompanyInterceptOutlookPrintCommands.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Settles whether the savings count can be offered, then makes the double-sided option depend
    ''' on that result.
    ''' </summary>
    Private Sub PrepareCalutateSavingsTab()
        lblCalculateSavings.Text = "If you turn this feature on " & Info.ProductName & " will count the" &
            " number of pages the email will take if printed in full, and the number if trimmed of appended" &
            " messages and other discard-able text." & vbCrLf & vbCrLf &
            "It will cause a small delay in printing and this will increase with the size of the email. " &
            " If you print with the PJ1 dialogue box the delay is before the box appears.  " & vbCrLf & vbCrLf &
            "It requires that Word 2007 or later is installed along with its document conversion utility."

        ' Major version 12 is Outlook 2007, matching the label text. Any older version disables
        ' and unchecks the feature whatever the company or user settings are.
        If Info.OutlookMajorVersion < 12 Then
            lblCalculateSavingsTitle.Text = "Calculate Savings not available in " & Info.OutlookVersionName
            chkCalculateSavings.Checked = False
            chkCalculateSavings.Enabled = False
            lblCalculateSavings.Visible = True
            lblCompanyCountPages.Visible = True
            lblCompanyCountPages.Text = "This feature is only available on Outlook 2007 and later."
        Else
            ' The feature needs Word, so a company block on Word turns it off and locks it.
            If My.Settings.CompanyOptionBlockUseOfWord Then
                chkCalculateSavings.Enabled = False
                chkCalculateSavings.Checked = False
                chkCalculateSavings.Text = "The Calculate Savings option has been turned off by your company."
            Else
                chkCalculateSavings.Checked = My.Settings.CalculateSavings
            End If
        End If
        If My.Settings.CompanyOptionEnforceDoubleSidePrinting Then
            chkDoubleSidedPrinting.Checked = True
            chkDoubleSidedPrinting.Enabled = False
            lblCompanyDoubleSidedPrinting.Visible = True
            lblCompanyDoubleSidedPrinting.Text = "Company option: " & Info.ProductName & " has indicated that all printers print on both sides of the paper."
        Else
            ' Unless a company forces double-sided printing, this option follows
            ' chkCalculateSavings.Enabled, so this block must run after the one above. Example:
            ' with major version 11 and no enforcement, both boxes end up disabled and unchecked,
            ' and saving stores False for both.
            If chkCalculateSavings.Enabled = False Then
                chkDoubleSidedPrinting.Enabled = False
                chkDoubleSidedPrinting.Checked = False
            Else
                chkDoubleSidedPrinting.Enabled = True
                chkDoubleSidedPrinting.Checked = My.Settings.DoubleSidedPrinting
            End If
        End If
    End Sub

    Private Sub PrepareDiscardPointsTab()
        lblDiscardPts.Text = "As well as discarding previous email messages " & Info.ProductName &
            " can discard unwanted text such as disclaimers and confidentiality notices." &
            "It does this by searching for any of the text items below and then discarding it and any text that comes after it." & vbCrLf & vbCrLf &
            "You can add items by scrolling to the bottom of the grid " &
            "and clicking in the bottom row that has a star in the left hand margin.  You do not have to" &
            " enter the whole of the text to be discarded, just enough of it to be recognised." & vbCrLf & vbCrLf &
            "If you need more space click the maximise button at the top right of the form."
        ' Loads the stored discard points into DiscardPoints1. btnSaveAndClose_Click writes them
        ' back with SaveXML after ending the grid's edit.
        Me.DiscardPoints1.LoadXML()
    End Sub
    Private Sub PrepareExplanationOnPrintoutTab()
        lblPrintoutFooter.Text = "When " & Info.ProductName & " discards text from an email it adds a short statement to " &
            "the bottom of the printout to explain what has happened." & vbCrLf & vbCrLf &
            "If you think this is unnecessary you can turn it off to increase savings."
        ' A company block shows the explanation as off and locked, and saving then stores False in
        ' PrintPP1FooterOnTruncatedEmails.
        If My.Settings.CompanyOptionBlockExplanationOnPrintOuts Then
            chkExplanationOnPrintout.Checked = False
            chkExplanationOnPrintout.Enabled = False
            lblCompanyExplanationOnPrintout.Visible = True
        Else
            lblCompanyExplanationOnPrintout.Visible = False
            chkExplanationOnPrintout.Enabled = True
            chkExplanationOnPrintout.Checked = My.Settings.PrintPP1FooterOnTruncatedEmails
        End If
        ' The footer text is filled even when enforced. Enforcement only locks the box, so saving
        ' writes the same text back.
        txtCustomFooter.Text = My.Settings.CustomizedFooter
        If My.Settings.CompanyOptionEnforceCustomizedFooter Then
            txtCustomFooter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same version and Word checks as the savings tab.
    ''' </summary>
    Private Sub PreparePrintPagesTab()
        If Info.OutlookMajorVersion < 12 Then
            chkAllowPrintPages.Enabled = False
            chkAllowPrintPages.Checked = False
            chkAllowPrintPages.Text = "This option is not available with " & Info.OutlookVersionName
        Else
            If My.Settings.CompanyOptionBlockUseOfWord Then
                chkAllowPrintPages.Enabled = False
                chkAllowPrintPages.Checked = False
                chkAllowPrintPages.Text = "The Print Pages option has been turned off by your company."
            Else
                chkAllowPrintPages.Enabled = True
                chkAllowPrintPages.Checked = My.Settings.PrintPagesOptionAvailable
                ' A default-on setting checks the allow box too, so the default is never shown as
                ' on while the option itself is off.
                If My.Settings.PrintPagesOnByDefault Then
                    chkAllowPrintPages.Checked = True
                    chkPrintPagesIsDefault.Checked = True
                End If
            End If
        End If
    End Sub

    Private Sub PrepareOtherOptionsTab()
        lblPrintOnA.Text = String.Format(
            "If you turn this feature on {0} will print each email as it arrives, sending one copy to the default printer after trimming off all discardable text.",
            Info.ProductName)
        ' A company block turns print-on-arrival off and locks it. The keep-unread option below is
        ' still filled from its own setting either way.
        If My.Settings.CompanyOptionBlockPrintOnArrival Then
            lblPrintOnArrivalCompany.Text = "Your company has turned off this option."
            chkPrintOnArrival.Checked = False
            chkPrintOnArrival.Enabled = False
            lblPrintOnArrivalCompany.Visible = True
        Else
            chkPrintOnArrival.Enabled = True
            chkPrintOnArrival.Checked = My.Settings.PrintOnArrival
            lblPrintOnArrivalCompany.Visible = False
        End If
        chkKeepMailUnRead.Checked = My.Settings.KeepUnReadAfterPrintOnArrival

        ' Print-on-send follows its setting with no company check.
        chkPrintOnSend.Checked = My.Settings.PrintOnSend
        chkPromptBeforePrintOnSend.Checked = My.Settings.PromptBeforePrintOnSend
        ' When enforced, the prompt box is locked but still shows the user's stored value, and
        ' that value is what gets saved.
        chkPromptBeforePrintOnSend.Enabled = Not My.Settings.CompanyOptionEnforcePromptBeforePrintOnSend

        chkMultipleLocationsForData.Checked = My.Settings.SearchForAlternativeFileLocations
    End Sub

    ''' <summary>
    ''' Offers licence deletion only for a licenced copy. Otherwise the button is hidden and the
    ''' label states that no licence exists yet.
    ''' </summary>
    Private Sub PrepareResetTab()

        If oLicence.Licenced Then
            btnDeleteLicence.Visible = True
            lblLicence.Text = "If your licence details were checked over the internet web service they will have been stored in the computer's " &
            "Registry." & vbCrLf & vbCrLf &
            "There may be some circumstances when it is useful to delete the Registry entries and lose the licencing information. " & vbCrLf & vbCrLf &
            "You can then click the request licence button to recheck your licence details using the web licencing service."
        Else
            btnDeleteLicence.Visible = False
            lblLicence.Text = "Not yet licenced"
        End If
    End Sub

    ''' <summary>
    ''' Licenced and evaluation copies keep separate read-only settings. btnSaveAndClose_Click
    ''' writes to whichever one the same licence check selects.
    ''' </summary>
    Private Sub PrepareTreatAllAsReadOnlyTab()
        If My.Settings.CompanyOptionEnforceTreatAllMessagesAsReadOnly Then
            chkTreatAllEmailsAsReadOnly.Checked = True
            chkTreatAllEmailsAsReadOnly.Enabled = False
            ' When enforced, the checkbox text itself carries the company message; the other
            ' branch restores the normal wording.
            chkTreatAllEmailsAsReadOnly.Text = "Your company has enforced this option."
        Else
            chkTreatAllEmailsAsReadOnly.Enabled = True
            chkTreatAllEmailsAsReadOnly.Text = "Treat all emails as read-only."
            If oLicence.Licenced Then
                chkTreatAllEmailsAsReadOnly.Checked = My.Settings.TreatAllMessagesAsReadOnly
            Else
                chkTreatAllEmailsAsReadOnly.Checked = My.Settings.TreatAllMessagesAsReadOnlyDuringEvaluation
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, removes the licence file and the registry entries, tells the user,
    ''' asks for the web licence to be deleted, then updates the tab. A failure deleting the file is
    ''' reported on its own and the remaining steps still run. Any other failure goes to the outer
    ''' handler and stops the steps after it.
    ''' </summary>
    Private Sub btnDeleteLicence_Click(sender As Object, e As EventArgs) Handles btnDeleteLicence.Click
        Try

            Dim dlgResult As DialogResult = MessageBox.Show(
                "Are you sure you want to delete your registration for " & Info.ProductName & "?" & vbCrLf &
                vbCrLf &
                "Typically might do this if there was a problem with your current registration and you wanted to get a" &
                " new one.or you were no longer using " & Info.ProductName & " and wanted to make the licence" &
                " available for someone else from your company." & vbCrLf &
                vbCrLf &
                "Click Yes to delete it",
                "Delete licence?", MessageBoxButtons.YesNo)

            ' The box offers only Yes and No, so any result other than No goes ahead with the
            ' deletion.
            If dlgResult = DialogResult.No Then Exit Sub

            ' The licence file sits directly in the user's Documents folder under a fixed name,
            ' and it is only deleted if it exists.
            Dim strFilename As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\pj1.lic"
            If IO.File.Exists(strFilename) Then
                Try
                    IO.File.Delete(strFilename)
                Catch ex As Exception
                    ErrorHandler.Handle(ex, "Trying to delete", strFilename)
                End Try
            End If


            oLicence.DeleteRegistryEntries()

            Dim strMessage As String = "The stored registration details have been deleted from this machine."
            MessageBox.Show(strMessage, Info.ProductName)
            ' The web deletion runs after the success message. If this call throws, the user has
            ' already been told the local details are gone, and the label and button are left
            ' unchanged.
            oLicence.DeleteLicenceOnWeb()
            lblLicence.Text = "You are no longer registered to use " & Info.ProductName & " on this machine."
            btnDeleteLicence.Visible = False
        Catch ex As Exception
            ErrorHandler.Handle(ex, "", "")
        End Try
    End Sub

    Private Sub DiscardPointsDataGridView_DataError(sender As Object, e As Windows.Forms.DataGridViewDataErrorEventArgs)

    End Sub

    ''' <summary>
    ''' Writes the controls back, including disabled ones, so values locked or forced by company
    ''' options are saved exactly as shown.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(sender As Object, e As EventArgs) Handles btnSaveAndClose.Click
        With My.Settings
            .ShortCutKeyForPP1 = ComboBox1.Text
            .ShortCutKeyForPP1Q = ComboBoxQ.Text
            .ShortcutPAction = ComboBoxP.Text
            .InterceptBuiltInPrintCommands = chkInterceptOutlookPrintCommands.Checked
            .PrintOnArrival = chkPrintOnArrival.Checked
            .KeepUnReadAfterPrintOnArrival = chkKeepMailUnRead.Checked
            .PrintOnSend = chkPrintOnSend.Checked
            .PromptBeforePrintOnSend = chkPromptBeforePrintOnSend.Checked
            .DoubleSidedPrinting = chkDoubleSidedPrinting.Checked
            .PrintPP1FooterOnTruncatedEmails = chkExplanationOnPrintout.Checked
            .CustomizedFooter = txtCustomFooter.Text

            .CalculateSavings = chkCalculateSavings.Checked
            .PrintPagesOptionAvailable = chkAllowPrintPages.Checked
            .PrintPagesOnByDefault = chkPrintPagesIsDefault.Checked
            .SearchForAlternativeFileLocations = chkMultipleLocationsForData.Checked


            ' Uses the same licence check as PrepareTreatAllAsReadOnlyTab, so the value goes back
            ' to the setting it was read from.
            If oLicence.Licenced Then
                .TreatAllMessagesAsReadOnly = chkTreatAllEmailsAsReadOnly.Checked
            Else
                .TreatAllMessagesAsReadOnlyDuringEvaluation = chkTreatAllEmailsAsReadOnly.Checked
            End If

            ' A single Save persists all the assignments above together. The discard points are
            ' stored separately afterwards through SaveXML.
            .Save()
        End With
        ' A row typed into the grid's new row reaches the discard points once its edit is ended; a
        ' new row left without text is not a discard point and stays out.
        Try
            DiscardPointsBindingSource1.EndEdit()
        Catch ex As NoNullAllowedException
        End Try
        ' Runs after EndEdit so that a row just typed into the grid is included in the saved XML.
        DiscardPoints1.SaveXML()
        ' Hides the form rather than closing it, so the form instance stays alive.
        Me.Hide()
    End Sub

    Private Sub ChkTreatAllEmailsAsReadOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkTreatAllEmailsAsReadOnly.CheckedChanged
        ' This also fires when PrepareTreatAllAsReadOnlyTab sets Checked on load, which is no
        ' change by the user. Nothing here resets the flag.
        If blnLoaded Then My.Settings.TreatAllMessagesOptionHasBeenChanged = True
    End Sub
End Class
