Option Explicit On
Option Strict On

Imports CyviTia.AddinUtils

''' <summary>
''' Modal print dialog. The caller sets the write-only properties, shows the form, then reads
''' PrinterUsed, Copies and PrintFullText once the user clicks Print. Clicking Print or Cancel hides
''' the form rather than closing it.
''' </summary>
Public Class PrintDialogueRadForm

    Private m_PrinterUsed As String, m_Licenced As Boolean, m_PrintFullText As Boolean
    Private m_From As String, m_Subject As String, m_Copies As Integer
    Private m_blnTextDiscarded As Boolean
    Private m_blnOtlPrintCommandIntercepted As Boolean
    ''' <summary>
    ''' ShowSavingsMessage shows this text as is. The page-count handler replaces the phrase "the
    ''' whole of page 1" inside it, so that phrase must stay word for word.
    ''' </summary>
    Private Const strOriginalPrintPage1Message As String = "You have chosen to print the whole of page 1 even though grater savings could be made by trimming the text."
    ''' <summary>
    ''' Set only at the end of Load. Printer selection events that fire while the combo is being
    ''' filled are logged as the initial printer, not as a user choice.
    ''' </summary>
    Dim formIsLoaded As Boolean
    ''' <summary>
    ''' Subject, From, TextDiscarded and PrintingAllowed are read during Load, so they must be set
    ''' before the form is shown.
    ''' </summary>
    Public WriteOnly Property Subject() As String
        Set(ByVal value As String)
            m_Subject = value
        End Set
    End Property

    Public WriteOnly Property From() As String
        Set(ByVal value As String)
            m_From = value
        End Set
    End Property

    Public WriteOnly Property TextDiscarded() As Boolean
        Set(ByVal value As Boolean)
            m_blnTextDiscarded = value
        End Set
    End Property

    Public WriteOnly Property PrintingAllowed As Boolean
        Set(ByVal value As Boolean)
            m_Licenced = value
        End Set
    End Property

    Public WriteOnly Property PrintCommandIntercepted As Boolean
        Set(value As Boolean)
            m_blnOtlPrintCommandIntercepted = value
        End Set
    End Property

    ''' <summary>
    ''' PrinterUsed, Copies and PrintFullText are filled only by SavePrintInfo. After Cancel they
    ''' keep their defaults: Nothing, 0 and False.
    ''' </summary>
    Public ReadOnly Property PrinterUsed As String
        Get
            Return m_PrinterUsed
        End Get
    End Property

    Public ReadOnly Property Copies As Integer
        Get
            Return m_Copies
        End Get
    End Property

    Public ReadOnly Property PrintFullText As Boolean
        Get
            Return m_PrintFullText
        End Get
    End Property

    Private Sub PrintDialogueRadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            If My.Settings.PrintPagesOptionAvailable = True Or My.Settings.PrintPagesOnByDefault = True Then

                ' Handle renders of this form that do not run the CalculateSavingsEtc
                ' procedure, meaning values are never allocated to intPagesInEmail or
                ' intPagesAfterTrimming.

                If intPagesAfterTrimming = 0 Then intPagesAfterTrimming = 1

                ' Maximum is set before Minimum and Value. The designer leaves Maximum at 0, and
                ' Value throws if it is assigned outside the range. If intPagesInEmail is 0,
                ' Maximum stays 0; raising Minimum to 1 then lifts Maximum to 1, so Value = 1
                ' still fits.
                NumberOfPagesToPrintUpDown.Maximum = intPagesInEmail
                NumberOfPagesToPrintUpDown.Minimum = intPagesAfterTrimming
                ' Changing Value here raises ValueChanged during Load, before the radio buttons
                ' and visibility flags are set.
                NumberOfPagesToPrintUpDown.Value = intPagesAfterTrimming

            End If

            If Printer.UserAllowedToChangePrinter Then
                ' When the user may pick a printer, the combo is filled here. This can fire
                ' SelectedIndexChanged while formIsLoaded is still False.
                SetupPrinterCombo(cboPrinters)
            Else
                RestrictUseOfComboBox()
            End If

            SetBasicText()

            ShowAndHideRelevantElements()
            ShowSavingsMessage()

            'Show attachments checkbox 
            Try
                ' When the company blocks remembering this choice, the checkbox keeps its designer
                ' default of unchecked. SaveSettings still writes its value back.
                If My.Settings.CompanyOptionBlockRememberPrintAttachments = False Then chkPrintAttachments.Checked = My.Settings.PrintAttachments
            Catch ex As Exception
                ErrorHandler.Handle(ex, "Setting chkPrintAttachments", "")
            End Try

            ' This must run after ShowAndHideRelevantElements and ShowSavingsMessage. FormHeight
            ' adds up only the visible group boxes and scales their current heights.
            Me.Height = FormHeight()

            formIsLoaded = True

            RadButtonPrint.Focus()

        Catch ex As Exception

            ErrorHandler.Handle(ex, "", "")

        End Try

    End Sub

    Private Sub RestrictUseOfComboBox()

        ' With the combo disabled, PrinterUsed and the saved printer name are the Windows default
        ' printer.
        cboPrinters.Text = Printer.CurrentWindowsDefaultPrinterName
        cboPrinters.Enabled = False
        Dim infoText As String = "To change printer, change the Windows default printer at Windows Settings/Devices/ Printers" & vbNewLine & vbNewLine &
            "Your ability to change the printer here has been restricted by your network manager to avoid problems."
        ToolTip1.SetToolTip(grpPrinter, infoText)

    End Sub

    Private Sub ShowAndHideRelevantElements()

        ' This sets PrintPagesFlowLayoutPanel visibility first. The block below then overrides it
        ' whenever either print-pages setting is on.
        SetVisibiltyOfGroupBoxes()

        ' Show Print Pages option if:
        ' CompanyOption says it should - important to use My.Settings, 'cos the initial value may be either True or False.
        ' CompanyOption says it should default ON - sets true in OnLoad

        If My.Settings.PrintPagesOptionAvailable = True Or My.Settings.PrintPagesOnByDefault = True Then
            ' Show NumberOfPagesLabel ' If (email is more than one page (ie print pages is doing something) OR Outlook is 2010 or above), then show it. If neither condition is met, then don't show it.
            If Info.OutlookMajorVersion > 14 Then
                ' The print-pages row is shown for any major version above 14. Otherwise it is
                ' shown only when the email spans more than one page.
                PrintPagesFlowLayoutPanel.Visible = True
            ElseIf intPagesInEmail > 1 Then
                PrintPagesFlowLayoutPanel.Visible = True
            Else
                PrintPagesFlowLayoutPanel.Visible = False
            End If

            ' This is the only place that checks optPrintPages automatically. The block below
            ' checks optJustCurrentMessage only when this default is off, so the two never
            ' compete.
            If My.Settings.PrintPagesOnByDefault = True Then
                optPrintPages.Checked = True
                NumberOfPagesToPrintUpDown.Enabled = True
            End If

        Else : PrintPagesFlowLayoutPanel.Visible = False
        End If

        ' Activate radio button for Just Current Message if appropriate

        If m_blnTextDiscarded = True _
                And My.Settings.PrintPagesOnByDefault = False Then

            ' Activate Current Message button
            optJustCurrentMessage.Checked = True
            ' Figures are filled here only for the trimmed-message default. The other options fill
            ' them when the user clicks a radio button.
            If My.Settings.CalculateSavings = True Then
                ShowCalculationValues()
            End If
        End If

    End Sub

    Private Sub SetVisibiltyOfGroupBoxes()

        If m_blnTextDiscarded = True Then
            ' The plain message box and the statistics/savings boxes are exclusive, switched by
            ' the same CalculateSavings setting.
            grpMessage.Visible = Not My.Settings.CalculateSavings
            grpSavingsGreen.Visible = My.Settings.CalculateSavings
            grpStatisitics.Visible = My.Settings.CalculateSavings
            DoubleSidedSheetsPanel.Visible = My.Settings.DoubleSidedPrinting

            PrintPagesFlowLayoutPanel.Visible = My.Settings.PrintPagesOptionAvailable

            grpNoPreviewWarning.Visible = folderIsReadOnly

            ' When email was launched by clicking email in Word MM
            ' look at signs that this was the case and set visibility
            ' of grpNoPreviewWarning accordingly
            If String.IsNullOrEmpty(olMail.EntryID) Then
                ' An empty EntryID forces the warning on, whatever folderIsReadOnly says, and
                ' replaces its text.
                grpNoPreviewWarning.Visible = True
                lblNoPreview.Text = "This email was sent as an attachment. The email will be trimmed when printed but changes will not show in the email on-screen."
            End If
        Else

            grpMessage.Visible = True
            grpSavingsGreen.Visible = False
            grpStatisitics.Visible = False
            ' With nothing discarded the options are hidden. None of the radio buttons is checked
            ' unless PrintPagesOnByDefault checked optPrintPages.
            grpOptions.Visible = False
            grpNoPreviewWarning.Visible = False

        End If

        ' Display rules are:
        ' If CompanyOptionBlockPrintAttachments is True, make grpAttachments visible. - not allowed to print the option.
        ' Otherwise, if HideAttachmentsOption = True, hide the option from the user - group box not visible.
        ' Otherwise, the value of intAttachmentsInEmail will decide if group box is visible or not.

        ' Preferred text and value for Registry setting is "HideAttachmentsOption"
        ' Find and use that setting if Registry setting already exists.
        ' intAttachmentsInEmail is only called upon if the email's HasAttachments property is true.
        ' Used to set the value of blnEmailsHasAttachements, which is used by the form.
        ' So there is no need to call intAttachmentsInEmail if there's no need.

        If My.Settings.CompanyOptionBlockPrintAttachments Then
            ' In this branch the setting is True, so the group box is always hidden.
            grpAttachments.Visible = Not My.Settings.CompanyOptionBlockPrintAttachments
        ElseIf RegManager.Read("HideAttachmentsOption").ToLower = "true" Then
            grpAttachments.Visible = False
        Else
            grpAttachments.Visible = blnEmailsHasAttachements
        End If

    End Sub

    Private Sub ShowSavingsMessage()
        ' 3/8/2010. Moved from immediately beneath code declaring variables.

        If oMailMessage.HasBeenTrimmed Then

            ' When CalculateSavings is on, the statistics labels carry this information instead,
            ' so lblMiscText is left alone.
            If My.Settings.CalculateSavings = False Then

                ' No text was discarded, user cannot choose Print only 1 text, so no-one is told this isn't an option. No grpMessage required.
                ' But User needs to know when text is trimmed.

                Select Case True
                    ' The first checked radio button wins. If none is checked, lblMiscText keeps
                    ' its previous text.
                    Case optJustCurrentMessage.Checked
                        Dim sbMiscText As System.Text.StringBuilder = New System.Text.StringBuilder
                        If folderIsReadOnly = True Or String.IsNullOrEmpty(olMail.EntryID) Then
                            sbMiscText.AppendLine("Text was found that can be trimmed.")
                        Else
                            sbMiscText.AppendLine("Text was found that can be trimmed, as shown on screen.")
                        End If

                        ' The Calculate savings option affects the text shown here.
                        If My.Settings.CalculateSavings = False Then
                            sbMiscText.AppendLine("To see the number of pages that can be trimmed turn on Calculate savings. (Click the Options button on the Toolbar.)")
                        End If
                        lblMiscText.Text = sbMiscText.ToString
                        lblMiscText.BackColor = System.Drawing.Color.Chartreuse
                    Case optPrintPages.Checked
                        If folderIsReadOnly = True Or String.IsNullOrEmpty(olMail.EntryID) Then
                            lblMiscText.Text = strOriginalPrintPage1Message
                        Else
                            lblMiscText.Text = "You have chosen to print the whole of page 1 even though greater savings could be made by printing only the trimmed text, as shown on screen."
                        End If
                        lblMiscText.BackColor = System.Drawing.Color.Orange
                    Case optFullText.Checked
                        ' Windows Nuance Power PDF redirects file but replaces its own file into the folder, NuancePowerPDFDoc1, before redirecting.
                        ' On eof the files in THAT folder is then dragged into the Drafts folder.
                        ' Hence this folder is not Read Only. But Trimming in drafts folder is not possible because the email is temporary and will disappear if shut down.
                        ' Therefore, test for EntryID above. 25/5/2010
                        If folderIsReadOnly = True Or String.IsNullOrEmpty(olMail.EntryID) Then
                            lblMiscText.Text = "You have chosen to print the whole of the email even though savings could be made by trimming the text."
                        Else
                            lblMiscText.Text = "You have chosen to print the whole of the email even though savings could be made by trimming the text, as shown on screen."
                        End If
                        lblMiscText.BackColor = System.Drawing.Color.OrangeRed
                End Select
                ' These fixed heights are later multiplied by the screen magnification in
                ' FormHeight.
                grpMessage.Height = 100
                lblMiscText.Height = 50

            End If

        Else

            ' This is the same text the designer sets, so it restores the default after an earlier
            ' trimmed message.
            lblMiscText.Text = "No text was found to discard.  No savings can be made."

        End If

    End Sub

    Private Sub ShowCalculationValues()

        lblPagesInEmail.Text = CStr(intPagesInEmail)
        lblSheetsInEmail.Text = CStr(intSheetsNeeded)
        ' This format gives thousands separators and shows "0" for zero. For example, 12345 shows
        ' as "12,345".
        lblCharsInEmail.Text = String.Format("{0:#,###,##0}", intCharactersInEmail)

        Try

            Select Case True
                Case optJustCurrentMessage.Checked ' Just print the message as trimmed

                    ' Total characters in the email is qualifying text + any attached text.
                    ' Since Just Current Message is selected, trimmed text is printed out, 

                    ChangeBackColorForCalcuationArea(Color.Chartreuse)
                    lblColumn2.Text = "After trimming"
                    lblPagesAfterTrimming.Text = CStr(intPagesAfterTrimming)
                    lblCharsAfterTrimming.Text = String.Format("{0:#,###,##0}", intCharactersAfterTrimming)
                    lblSheetsAfterTrimming.Text = CStr(intSheetsNeededToPrintTrimmedEmail)
                    ' The % format multiplies by 100, so a fraction of 0.42 shows as "42%".
                    lblInkSaving.Text = String.Format("{0:##0%}", InkSaved)
                    lblPaperSaved.Text = String.Format("{0:##0%}", PaperSaved)

                Case optPrintPages.Checked    'Show savings if the status of optPrintPages.Checked is True, ie User wants to print one page only using this option

                    If NumberOfPagesToPrintUpDown.Value > 1 Then
                        lblColumn2.Text = "Just " & NumberOfPagesToPrintUpDown.Value.ToString & " pages"
                    Else
                        lblColumn2.Text = "Just " & NumberOfPagesToPrintUpDown.Value.ToString & " page"
                    End If

                    ' The / gives a fractional result that CInt rounds. For example, 5000
                    ' characters over 3 pages gives 1667. A zero page count makes this line throw;
                    ' the Catch below reports it and leaves the remaining labels as they were.
                    Dim charsPerPageInEmail As Integer = CInt(intCharactersInEmail / intPagesInEmail)
                    lblPagesAfterTrimming.Text = CStr(NumberOfPagesToPrintUpDown.Value) ' This will be page count value set by User but not more than the trimmed page count.

                    lblSheetsAfterTrimming.Text = CStr(SheetsNeeded(CInt(NumberOfPagesToPrintUpDown.Value)))
                    If NumberOfPagesToPrintUpDown.Value = intPagesInEmail Then
                        lblCharsAfterTrimming.Text = String.Format("{0:#,###,##0}", intCharactersInEmail)
                    Else : lblCharsAfterTrimming.Text = String.Format("{0:#,###,##0}", charsPerPageInEmail * NumberOfPagesToPrintUpDown.Value)
                    End If

                    ' LITERALLY PRINTING PAGE 1:
                    ' Calcs based on printing the whole page. BUT do not use intCharactersInPage1.
                    ' This is less than the number on page 1 when page 1 is printed on one side only, because that page 1 will be showng in Midway page, meaning no white space is created on it.
                    ' Therefore, change calculation to "all other pages" / "chars in email".

                    ChangeBackColorForCalcuationArea(Color.Orange)

                    ' For one page, the precomputed InkSavedPrintingPage1 is used with the same
                    ' paper figure as the trimmed option.
                    If NumberOfPagesToPrintUpDown.Value = 1 Then

                        lblInkSaving.Text = String.Format("{0:##0%}", InkSavedPrintingPage1)
                        lblPaperSaved.Text = String.Format("{0:##0%}", PaperSaved)
                    Else

                        ' Ink saved is the characters outside the first n page-1-sized blocks. For
                        ' example, 6000 characters with 1500 on page 1 and n = 2 gives (6000 -
                        ' 3000) / 6000 = 50%.
                        lblInkSaving.Text = String.Format("{0:##0%}", (intCharactersInEmail - (intCharactersOnPage1 * NumberOfPagesToPrintUpDown.Value)) / intCharactersInEmail)
                        ' For example, printing 2 of 4 pages gives (4 - 2) / 4 = 50% paper saved.
                        lblPaperSaved.Text = String.Format("{0:##0%}", (intPagesInEmail - NumberOfPagesToPrintUpDown.Value) / intPagesInEmail)

                    End If

                Case optFullText.Checked ' Print full text.

                    ChangeBackColorForCalcuationArea(Color.OrangeRed)
                    lblColumn2.Text = "No trimming"
                    lblPagesAfterTrimming.Text = CStr(intPagesInEmail)
                    lblSheetsAfterTrimming.Text = CStr(intSheetsNeeded)
                    lblCharsAfterTrimming.Text = String.Format("{0:#,###,##0}", intCharactersInEmail)

                    lblInkSaving.Text = String.Format("{0:##0%}", 0)
                    lblPaperSaved.Text = String.Format("{0:##0%}", 0)


            End Select

        Catch ex As Exception
            ErrorHandler.Handle(ex, "Calculating ink saving", "")
        End Try

        ' The sheet labels are only ever hidden here. This runs after the Catch, so it happens
        ' even when a calculation above failed.
        If My.Settings.DoubleSidedPrinting = False Then
            lblSheets.Visible = False
            lblSheetsAfterTrimming.Visible = False
            lblSheetsInEmail.Visible = False
        End If

    End Sub

    Private Sub ChangeBackColorForCalcuationArea(ByVal c As Color)

        lblPaperSaved.BackColor = c
        lblPaperSavingLabel.BackColor = c

        lblInkSaving.BackColor = c
        lblInkSavingLabel.BackColor = c

        ' lblMiscText is recoloured too, so its colour follows the selected option.
        lblMiscText.BackColor = c

    End Sub

    Private Sub SetBasicText()

        ' Set the title strips of the form.
        ' Form title is shown on the title bar
        ' lblTitle.Text is shown at the top of the form under the window and ribbon toolbars.
        ' lblSender.Text and lblSubject.Text are next to the boxes.

        Try

            Me.Text = Info.StrapLine()
            lblTitle.Text = Info.ProductName
            lblSender.Text = m_From
            lblSubject.Text = m_Subject

        Catch ex As Exception

            ErrorHandler.Handle(ex, "", "")

        End Try

    End Sub

    Private Function FormHeight() As Integer

        Dim i As Integer
        Dim Magnification As Double
        ' Heights are multiplied in place. A second call on the same form instance would scale
        ' them again.
        Magnification = ScreenMagnification(Me)

        ' Resize items on screen based on magnification level
        ' Height of form itself
        i = 0

        ' Height of lblTitle
        ' If text is wrapped over two or more lines it grows in height.
        ' This allows for that.
        '
        ' If text is cut off at the end, check the text box width at design
        ' It may need to be increased.

        i = i + 25

        ' Each element's height is scaled first and then added to the running total i.
        lblTitle.Height = CInt(lblTitle.Height * Magnification)
        i = i + lblTitle.Height

        ' 'grpCurrentMessage' etc.
        ' All code around this line previously used blender.Height, 
        ' even though the group boxes were not based on a blender control.
        ' This led to problems when the form magnification 
        '
        ' Not sure why I differentiated grpMessage, grpSavingsGreen, grpStatisitics, and grpOptions,
        ' so left that coding structure in place.

        panSender.Height = CInt(panSender.Height * Magnification)
        grpCurrentMessage.Height = CInt(grpCurrentMessage.Height * Magnification)

        i = i + grpCurrentMessage.Height

        RadLabelMessageFrom.Width = CInt(RadLabelMessageFrom.Width * Magnification)
        RadLabelMessageSubject.Width = CInt(RadLabelMessageSubject.Width * Magnification)

        If grpMessage.Visible = True Then
            grpMessage.Height = CInt(grpMessage.Height * Magnification)
            i = i + grpMessage.Height
        End If

        ' Double Sided Calculations

        If grpStatisitics.Visible = True Then
            If DoubleSidedSheetsPanel.Visible = False Then
                ' Docked panels inside the group do not shrink it when they are hidden, so the
                ' hidden row's height is taken off by hand.
                grpStatisitics.Height -= DoubleSidedSheetsPanel.Height
            End If
            grpStatisitics.Height = CInt(grpStatisitics.Height * Magnification)
            i = i + grpStatisitics.Height
        End If

        If grpSavingsGreen.Visible = True Then
            grpSavingsGreen.Height = CInt(grpSavingsGreen.Height * Magnification)
        End If

        If grpOptions.Visible = True Then
            If PrintPagesFlowLayoutPanel.Visible = False Then
                ' The hidden row is removed before scaling, so the subtraction is also magnified.
                grpOptions.Height -= PrintPagesFlowLayoutPanel.Height
            End If

            grpOptions.Height = CInt(grpOptions.Height * Magnification)

            i = i + grpOptions.Height
        End If

        If grpAttachments.Visible = True Then
            grpAttachments.Height = CInt(grpAttachments.Height * Magnification)
            i = i + grpAttachments.Height
        End If

        grpPrinter.Height = CInt(grpPrinter.Height * Magnification)
        i = i + grpPrinter.Height

        grpCopies.Height = CInt(grpCopies.Height * Magnification)
        i = i + grpCopies.Height

        If grpNoPreviewWarning.Visible = True Then
            grpNoPreviewWarning.Height = CInt(grpNoPreviewWarning.Height * Magnification)
            i = i + grpNoPreviewWarning.Height
        End If

        i = i + ButtonsPanel.Height

        Return i

    End Function

    ''' <summary>
    ''' The three radio buttons sit in separate FlowLayoutPanels. Windows Forms only unchecks radio
    ''' buttons that share a container, so the others are cleared here by hand. The sender is found
    ''' by its caption, so the three captions must stay distinct.
    ''' </summary>
    Private Sub PrintOption_Click(sender As Object, e As EventArgs) Handles optJustCurrentMessage.Click, optPrintPages.Click, optFullText.Click

        ' When changes to radio or numeric values are made, the message box is altered or ink savings values are caluclated and displayed
        ' Changes in radio button values are reflected by changes in the calculations.
        Dim strCaption As String = CType(sender, RadioButton).Text

        ' Enable and disable NumberOfPagesToPrintUpDown so that it is only available when
        ' optPrintPages is checked
        If strCaption = optJustCurrentMessage.Text Then
            optPrintPages.Checked = False
            optFullText.Checked = False
            NumberOfPagesToPrintUpDown.Enabled = False
            Log.Record("User changed optJustCurrentMessage to " & optJustCurrentMessage.Checked.ToString)
        ElseIf strCaption = optPrintPages.Text Then
            optJustCurrentMessage.Checked = False
            optFullText.Checked = False
            NumberOfPagesToPrintUpDown.Enabled = True
            Log.Record("User changed optPrintPages to " & optPrintPages.Checked.ToString)
        ElseIf strCaption = optFullText.Text Then
            optJustCurrentMessage.Checked = False
            optPrintPages.Checked = False
            NumberOfPagesToPrintUpDown.Enabled = False
            Log.Record("User changed optFullText to " & optFullText.Checked.ToString)
        End If

        If My.Settings.CalculateSavings Then
            ShowCalculationValues()
        Else
            ShowSavingsMessage()
        End If

    End Sub

    Private Sub NumberOfPagesToPrintUpDown_ValueChanged(sender As Object, e As EventArgs) Handles NumberOfPagesToPrintUpDown.ValueChanged

        Try

            Log.Record("User changed NumberOfPagesToPrintUpDown to " & NumberOfPagesToPrintUpDown.Value.ToString)

            ' The header switches between "page" and "pages" by count. lblPage gets the same text
            ' in both branches.
            If NumberOfPagesToPrintUpDown.Value > 1 Then

                lblColumn2.Text = "Just " & NumberOfPagesToPrintUpDown.Value.ToString & " pages"
                If intPagesAfterTrimming > 1 Then
                    lblPage.Text = "pages (" & intPagesAfterTrimming.ToString & " are needed to print the first message.)"
                Else
                    lblPage.Text = "pages"
                End If

            Else ' NumberOfPagesToPrintUpDown.Value = 1
                lblColumn2.Text = "Just " & NumberOfPagesToPrintUpDown.Value.ToString & " page"
                If intPagesAfterTrimming > 1 Then
                    lblPage.Text = "pages (" & intPagesAfterTrimming.ToString & " are needed to print the first message.)"
                Else
                    lblPage.Text = "pages"
                End If

            End If

            ' PRINTING PAGE 1:
            ' When Value is set to 1, the message states that savings can be made
            ' if just page 1 is printed. True for 1 and more than 1.
            ' Reset column heading to state that value is back to 1.

            If strOriginalPrintPage1Message <> Nothing Then lblMiscText.Text = strOriginalPrintPage1Message

            ' For example, a value of 3 turns the message into "...print pages 1 to 3 even
            ' though...".
            If NumberOfPagesToPrintUpDown.Value > 1 Then
                ' Visible reads False whenever a parent is hidden, so the text is not rewritten
                ' while grpMessage is hidden or before the form is shown.
                If lblMiscText.Visible = True Then
                    lblMiscText.Text = strOriginalPrintPage1Message.Replace("the whole of page 1", "pages 1 to " & NumberOfPagesToPrintUpDown.Value.ToString)
                End If
            End If

            ' Do we need calculations?
            If My.Settings.CalculateSavings Then ShowCalculationValues()

        Catch ex As Exception
            ErrorHandler.Handle(ex, "", "")
        End Try
    End Sub

    Private Sub CboPrinters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrinters.SelectedIndexChanged

        ' This tells user choices apart from the selection made while the combo is first filled.
        If formIsLoaded Then
            Log.RecordAsSeparateParagraph("User selected printer: " & cboPrinters.Text)
        Else
            Log.Record("Initial printer in dialog box: " & cboPrinters.Text)
        End If

    End Sub

    Private Sub btnPrinterProperties_Click(sender As Object, e As EventArgs) Handles btnPrinterProperties.Click
        Printer.ShowPrinterProperties(cboPrinters.Text)
    End Sub

    Private Sub RadButtonPrint_Click(sender As Object, e As EventArgs) Handles RadButtonPrint.Click
        ' Settings are saved before DialogResult is set, so they are written before the caller
        ' resumes.
        SavePrintInfo()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub SavePrintInfo()
        ' Record details of the print process then hide the form.
        ' Form isn't closed because that prevents the Log form being accessed later - switched to Hide 3/8/2010.

        If m_Licenced = True Then
            ' When optPrintPages is checked, neither case matches, so m_PrintFullText keeps its
            ' earlier value, False on first use.
            Select Case True
                Case optFullText.Checked = True
                    m_PrintFullText = True
                Case optJustCurrentMessage.Checked = True
                    m_PrintFullText = False
            End Select
        Else
            ' PJ is only on text option. Always print full text.
            m_PrintFullText = True
        End If

        m_Copies = CInt(NumberOfCopiesUpDown.Value)
        m_PrinterUsed = cboPrinters.Text

        SaveSettings()
    End Sub


    Private Sub SaveSettings()

        ' Called from both Print and Cancel, so the printer and attachment choices persist even
        ' when the user cancels.
        My.Settings.SelectedPrinterName = cboPrinters.Text
        My.Settings.PrintAttachments = chkPrintAttachments.Checked
        My.Settings.Save()

    End Sub

    Private Sub RadButtonCancel_Click(sender As Object, e As EventArgs) Handles RadButtonCancel.Click
        Log.Record("User clicked Cancel button")

        ' Saved before hiding, matching the Print path.
        SaveSettings()

        ' Set exit condition then close this form
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()

    End Sub

End Class
